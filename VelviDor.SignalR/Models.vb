' The data the program and the preview server's hub exchange about the client and the document server.
Namespace Models

    ''' <summary>
    ''' The client as it registers on the hub (RegisterClient).
    ''' </summary>
    Public Class DcNetInfo
        Public Property ClientGuid As String
        Public Property InvioDocumentoCompleto As Boolean
        Public Property EmulaFronteRetro As Boolean
        Public Property VersioneClient As String
        Public Property NomeMacchina As String
        Public Property Utente As String
        Public Property Password As String
        Public Property IndirizzoRemoto As String
        Public Property MacAddressRemoto As String
    End Class

    ''' <summary>
    ''' State of the document server behind the hub (FenroDorConnesso / FenroDorDisconnesso).
    ''' </summary>
    Public Class FenroDorInfo
        Public Property Connesso As Boolean
    End Class

End Namespace
