''' <summary>
''' The pages of a document, one added for each page file shown.
''' </summary>
Public Class DsDocPagine
    Inherits Collections.ObjectModel.Collection(Of DsDocPagina)

    Public Function Nuova() As DsDocPagina
        Dim objPagina As New DsDocPagina
        Add(objPagina)
        Return objPagina
    End Function

End Class

Public Class DsDocPagina
End Class
