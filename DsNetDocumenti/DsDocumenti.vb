''' <summary>
''' Makes the documents of the program.
''' </summary>
Public Class DsDocumenti

    Public Function NuovoDocumentoAnteprima() As DsDocAnteprima
        Return New DsDocAnteprima
    End Function

End Class

''' <summary>
''' The creatable class of the document factory; callers hold it as DsDocumenti.
''' </summary>
Public Class DsDocumentiClass
    Inherits DsDocumenti
End Class
