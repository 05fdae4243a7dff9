' The program's link to the preview server's SignalR hub: connects, registers the client, receives documents
' (header and pages written under DirectoryDocumenti) and notices, cancels a reception.
Imports System.Net.Http
Imports Microsoft.AspNetCore.SignalR.Client
Imports VelviDor.SignalR.Models
Imports VelviDor.SignalR.Payloads

''' <summary>
''' Hub protocol. Client to server: RegisterClient(DcNetInfo), AnnullaRicezioneDocumenti().
''' Server to client, named as the events: NotificaMessaggio(json), InizioRicezioneDocumento(
''' PayloadInfoDocumento, header bytes), PaginaRicevuta(PayloadInfoFile, page bytes),
''' FineRicezioneDocumento(PayloadFineDocumento), FenroDorConnesso / FenroDorDisconnesso(FenroDorInfo).
''' The user and password go as a Basic Authorization header; a 401 is reported as a
''' SignalRResponseException. Events may be raised on the hub client's threads.
''' </summary>
Public Class SignalRManager

    ''' <summary>
    ''' Path of the hub under the preview server's URL.
    ''' </summary>
    Public Const PercorsoHub As String = "/hub/dcnet"

    Private mConnessione As HubConnection
    Private mblnNonAutorizzato As Boolean

    Public Event Connesso As EventHandler(Of EventArgs)
    ''' <summary>
    ''' True when the link dropped on an error, False when it was closed.
    ''' </summary>
    Public Event Disconnesso As EventHandler(Of Boolean)
    Public Event ExceptionOccurred As EventHandler(Of ErrorEventArgs)
    Public Event NotificaMessaggio As EventHandler(Of String)
    Public Event InizioRicezioneDocumento As EventHandler(Of PayloadInfoDocumento)
    Public Event PaginaRicevuta As EventHandler(Of PayloadInfoFile)
    Public Event FineRicezioneDocumento As EventHandler(Of PayloadFineDocumento)
    Public Event FenroDorConnesso As EventHandler(Of FenroDorInfo)
    Public Event FenroDorDisconnesso As EventHandler(Of FenroDorInfo)

    Public Property PreviewServerUrl As String = String.Empty

    Public ReadOnly Property Connected As Boolean
        Get
            Dim conn As HubConnection = mConnessione
            Return conn IsNot Nothing AndAlso conn.State = HubConnectionState.Connected
        End Get
    End Property

    ''' <summary>
    ''' Opens the link to PreviewServerUrl; Connesso on success, ExceptionOccurred on failure.
    ''' </summary>
    Public Async Function Connect(ByVal Utente As String, ByVal Password As String) As Task
        Try
            If mConnessione IsNot Nothing Then Await mConnessione.DisposeAsync().ConfigureAwait(False)
            mblnNonAutorizzato = False
            Dim strCredenziali As String = Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(Utente & ":" & Password))
            Dim conn As HubConnection = New HubConnectionBuilder().WithUrl(PreviewServerUrl.TrimEnd("/"c) & PercorsoHub,
                Sub(o)
                    o.Headers("Authorization") = "Basic " & strCredenziali
                    o.HttpMessageHandlerFactory = Function(h) New ControlloRisposta(h, Me)
                End Sub).Build()

            conn.On(Of String)("NotificaMessaggio", Sub(json) Esegui(Sub() RaiseEvent NotificaMessaggio(Me, json)))
            conn.On(Of PayloadInfoDocumento, Byte())("InizioRicezioneDocumento", Sub(info, intestazione) Esegui(Sub() RiceviIntestazione(info, intestazione)))
            conn.On(Of PayloadInfoFile, Byte())("PaginaRicevuta", Sub(info, pagina) Esegui(Sub() RiceviPagina(info, pagina)))
            conn.On(Of PayloadFineDocumento)("FineRicezioneDocumento", Sub(info) Esegui(Sub() RaiseEvent FineRicezioneDocumento(Me, info)))
            conn.On(Of FenroDorInfo)("FenroDorConnesso", Sub(info) Esegui(Sub() RaiseEvent FenroDorConnesso(Me, info)))
            conn.On(Of FenroDorInfo)("FenroDorDisconnesso", Sub(info) Esegui(Sub() RaiseEvent FenroDorDisconnesso(Me, info)))
            AddHandler conn.Closed, Function(ex As Exception)
                                        RaiseEvent Disconnesso(Me, ex IsNot Nothing)
                                        Return Task.CompletedTask
                                    End Function

            mConnessione = conn
            Await conn.StartAsync().ConfigureAwait(False)
            RaiseEvent Connesso(Me, EventArgs.Empty)
        Catch ex As Exception
            If mblnNonAutorizzato Then ex = New SignalRResponseException(HttpStatusCode.Unauthorized, ex)
            RaiseEvent ExceptionOccurred(Me, New ErrorEventArgs(ex))
        End Try
    End Function

    Public Async Function Disconnect() As Task
        Try
            If mConnessione IsNot Nothing Then Await mConnessione.StopAsync().ConfigureAwait(False)
        Catch ex As Exception
            RaiseEvent ExceptionOccurred(Me, New ErrorEventArgs(ex))
        End Try
    End Function

    Public Async Function RegisterClient(ByVal Info As DcNetInfo) As Task
        Try
            Await mConnessione.InvokeAsync("RegisterClient", Info).ConfigureAwait(False)
        Catch ex As Exception
            RaiseEvent ExceptionOccurred(Me, New ErrorEventArgs(ex))
        End Try
    End Function

    ''' <summary>
    ''' Asks the server to stop sending the pages of the document in progress.
    ''' </summary>
    Public Async Function AnnullaRicezioneDcumenti() As Task
        Try
            If Connected Then Await mConnessione.InvokeAsync("AnnullaRicezioneDocumenti").ConfigureAwait(False)
        Catch ex As Exception
            RaiseEvent ExceptionOccurred(Me, New ErrorEventArgs(ex))
        End Try
    End Function

    ''' <summary>
    ''' The header goes into DirectoryDocumenti and the folder DocId is made for the pages before
    ''' InizioRicezioneDocumento is raised.
    ''' </summary>
    Private Sub RiceviIntestazione(ByVal Info As PayloadInfoDocumento, ByVal Intestazione As Byte())
        Dim strDocumenti As String = Global.VelviDor.My.MySettings.Default.DirectoryDocumenti
        Directory.CreateDirectory(Path.Combine(strDocumenti, Info.DocId))
        File.WriteAllBytes(Path.Combine(strDocumenti, Info.NomeIntestazione), Intestazione)
        RaiseEvent InizioRicezioneDocumento(Me, Info)
    End Sub

    Private Sub RiceviPagina(ByVal Info As PayloadInfoFile, ByVal Pagina As Byte())
        Dim strCartella As String = Path.Combine(Global.VelviDor.My.MySettings.Default.DirectoryDocumenti, Info.DocId)
        Directory.CreateDirectory(strCartella)
        File.WriteAllBytes(Path.Combine(strCartella, Info.NomeFile), Pagina)
        RaiseEvent PaginaRicevuta(Me, Info)
    End Sub

    ''' <summary>
    ''' A failure while handling a hub message is reported, not lost in the hub client.
    ''' </summary>
    Private Sub Esegui(ByVal Azione As Action)
        Try
            Azione()
        Catch ex As Exception
            RaiseEvent ExceptionOccurred(Me, New ErrorEventArgs(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Notes a 401 from the server on the link's HTTP requests (negotiation, transports).
    ''' </summary>
    Private Class ControlloRisposta
        Inherits DelegatingHandler

        Private mManager As SignalRManager

        Public Sub New(ByVal Interno As HttpMessageHandler, ByVal Manager As SignalRManager)
            MyBase.New(Interno)
            mManager = Manager
        End Sub

        Protected Overrides Async Function SendAsync(ByVal request As HttpRequestMessage, ByVal cancellationToken As Threading.CancellationToken) As Task(Of HttpResponseMessage)
            Dim risposta As HttpResponseMessage = Await MyBase.SendAsync(request, cancellationToken).ConfigureAwait(False)
            If risposta.StatusCode = HttpStatusCode.Unauthorized Then mManager.mblnNonAutorizzato = True
            Return risposta
        End Function
    End Class

End Class
