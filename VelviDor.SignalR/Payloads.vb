' What the preview server's hub sends with a notice or a document.
Namespace Payloads

    ''' <summary>
    ''' A notice (NotificaMessaggio): the command literal of the TCP protocol and its value.
    ''' </summary>
    Public Class PayloadRawCommand
        Public Property Command As String
        Public Property Data As Object
    End Class

    ''' <summary>
    ''' The notice %$ISC_UTENTEACCETTATO read in full: it names the server.
    ''' </summary>
    Public Class PayloadWelcome
        Public Property NomeServer As String
    End Class

    ''' <summary>
    ''' A page: the file NomeFile in DirectoryDocumenti\DocId.
    ''' </summary>
    Public Class PayloadInfoFile
        Public Property DocId As String
        Public Property NomeFile As String
    End Class

    ''' <summary>
    ''' A document's start: its header NomeIntestazione in DirectoryDocumenti.
    ''' </summary>
    Public Class PayloadInfoDocumento
        Public Property DocId As String
        Public Property NomeIntestazione As String
    End Class

    Public Class PayloadFineDocumento
        Public Property DocId As String
        Public Property DocumentoVuoto As Boolean
        Public Property DocDescrizione As String
    End Class

End Namespace
