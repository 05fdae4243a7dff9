' Stand-in for the document server: the preview server's SignalR hub the program's SignalRManager talks to.
Imports Microsoft.AspNetCore.SignalR

''' <summary>
''' Client to server: RegisterClient (answered with the welcome notice), AnnullaRicezioneDocumenti.
''' On connecting, the client is told the document server is there (FenroDorConnesso): this program is
''' that server.
''' </summary>
Public Class HubDcNet
    Inherits Hub

    Private mServer As ServerWeb

    Public Sub New(ByVal Server As ServerWeb)
        mServer = Server
    End Sub

    Public Overrides Async Function OnConnectedAsync() As Task
        Dim strUtente As String = ServerWeb.Utente(Context.GetHttpContext())
        mServer.Client(Context.ConnectionId) = New ClientHub With {.Id = Context.ConnectionId, .Contesto = Context, .Utente = strUtente}
        Log("hub: connesso " & strUtente)
        Await Clients.Caller.SendAsync("FenroDorConnesso", New With {.Connesso = True})
    End Function

    Public Overrides Function OnDisconnectedAsync(ByVal exception As Exception) As Task
        mServer.Client.TryRemove(Context.ConnectionId, Nothing)
        Log("hub: disconnesso")
        Return Task.CompletedTask
    End Function

    Public Async Function RegisterClient(ByVal Info As InfoClient) As Task
        mServer.Client(Context.ConnectionId).Registrato = True
        Log("hub: registrato " & Info.Utente & " " & Info.NomeMacchina & " " & Info.ClientGuid & " " & Info.VersioneClient)
        Dim strBenvenuto As String = Text.Json.JsonSerializer.Serialize(New With {
            .Command = New FenroDor.TcpUdt.DsTcpUdtComandi().ServerToClient.Informa.UtenteAccettato,
            .Data = String.Empty,
            .NomeServer = mServer.NomeServer})
        Await Clients.Caller.SendAsync("NotificaMessaggio", strBenvenuto)
    End Function

    Public Sub AnnullaRicezioneDocumenti()
        mServer.Client(Context.ConnectionId).Annullato = True
        Log("hub: richiesta di annullamento")
    End Sub
End Class

''' <summary>
''' The fields of the client's DcNetInfo the stand-in logs.
''' </summary>
Public Class InfoClient
    Public Property ClientGuid As String
    Public Property NomeMacchina As String
    Public Property Utente As String
    Public Property VersioneClient As String
End Class

Friend Class ClientHub
    Public Property Id As String
    Public Property Contesto As HubCallerContext
    Public Property Utente As String
    Public Property Registrato As Boolean
    Public Property Annullato As Boolean
End Class
