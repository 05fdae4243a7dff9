' Strips one trailing backslash from a path; for example "C:\dati\" becomes "C:\dati", while other
' paths are returned unchanged.
Imports System

Module modGenerale
    Public Function NormalizzaPercorso(ByVal Percorso As String) As String

        If Right(Percorso, 1) = "\" Then
            'devo correggere
            Return Percorso.Substring(0, Len(Percorso) - 1)
        Else
            Return Percorso
        End If

    End Function

End Module
