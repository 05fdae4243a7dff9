' Manages the form's link to the document server, which runs either over a direct TCP connection
' (mDcTcp, started through tmrConnection) or over a SignalR hub (mSignalRManager), and keeps the
' status bar in step with whichever is active. ConnettiFenroDor chooses the transport from the
' settings, dropping the other one first so only one is live. The hub's connect and disconnect
' events post a UI update through BeginInvoke. Three seconds later they register this client with
' the hub on a background task, and a connect also confirms the route to DiscoveryService.
' CaricaHostFenroDorPreview fills the server combo from the discovery server's site list, and the
' delegates below give the signatures for handing work to the form's thread.
Imports System.Printing
Imports System.Threading
Imports System.Net.Http
Imports FenroDor.Log
Imports FenroDor.Localize

Partial Public Class DocumentClient
    Inherits System.Windows.Forms.Form

#Region "Delegati"

    ''' <summary>
    ''' Signatures for UI callbacks invoked from non-UI threads; handlers wrap a target method in
    ''' one of these and pass it to BeginInvoke, as the hub handlers below do with
    ''' UiStatoConnessioneFenroDor.
    ''' </summary>
    Public Delegate Sub UiAggiornamentoTraffico(ByVal ByteRicevuti As UInt32, ByVal ByteInviati As UInt32)
    Public Delegate Sub UiFileVettorialeRicevuto(ByVal IdDocumento As String, ByVal FilePagina As String)
    Public Delegate Sub UiFilePaginaRicevuto(ByVal IdDocumento As String, ByVal FilePagina As String)
    Public Delegate Sub UiFineRicezioneDocumento(ByVal IdDocumento As String, ByVal DocumentoDuplicato As Boolean, ByVal DocumentoVuoto As Boolean)
    Public Delegate Sub UiFineRicezioneSignalrDocumento(ByVal PayloadFineDocumento As SignalR.Payloads.PayloadFineDocumento)
    Public Delegate Sub UiInizioRicezioneDocumento(ByVal IdDocumento As String, ByVal NomeFileIntestazione As String)
    Public Delegate Sub UiInizioRicezioneSignalrDocumento(ByVal payloadInfoDocumento As SignalR.Payloads.PayloadInfoDocumento)
    Public Delegate Sub UiNotificaMessaggio(ByVal Messaggio As String, ByVal Valore As String)
    Public Delegate Sub UiStatoConnessione(ByVal Connesso As Boolean, ByVal NomeServer As String, ByVal Porta As String, ByVal Errore As Boolean)
    Public Delegate Sub UiStatoConnessioneFenroDor(ByVal FenroDorInfo As SignalR.Models.FenroDorInfo)
    Public Delegate Sub UiStatoConnessioneHub(ByVal Connesso As Boolean, ByVal Errore As Boolean)
    Public Delegate Sub UiStatoConnessioneUtenteAccettato(ByVal payloadWelcome As SignalR.Payloads.PayloadWelcome)

#End Region

#Region "Enumerazioni"

    ''' <summary>
    ''' Balloon tip kinds; a value is passed to pDsLocalize.GetDescription to get the text shown, as
    ''' NotAuthorizedToLogon does with bt_UtenteNonAccettato.
    ''' </summary>
    Private Enum enmBaloonTips
        bt_Connesso
        bt_Disconnesso
        bt_DocumentoInElaborazione
        bt_DocumentoRicevuto
        bt_UtenteNonAccettato
        bt_LicenzeInsufficienti
        bt_DocumentoVuoto
    End Enum

    ''' <summary>
    ''' Column identifiers for the documents report; the members take the values 0, 1, 2 in
    ''' declaration order, so reordering them changes the column each refers to.
    ''' </summary>
    Private Enum enmReportDocumentiColumnsID
        rcid_IdDocumento
        rcid_Descrizione
        rcid_Data
    End Enum

    ''' <summary>
    ''' Column identifiers for the remote file report, numbered from 0 in declaration order like the
    ''' enum above.
    ''' </summary>
    Private Enum enmReportFileHdsColumnsID
        rcid_File
        rcid_IdDocumento
        rcid_Utente
        rcid_Descrizione
        rcid_Data
        rcid_Sigla
        rcid_Ditta
        rcid_Suddivisione
        rcid_Lingua
        rcid_Stampante
    End Enum

    ''' <summary>
    ''' Identifiers of the two view tabs, 0 for the preview and 1 for the remote list.
    ''' </summary>
    Private Enum enmViewTabsID
        wtid_Anteprima
        wtid_RemoteHds
    End Enum

#End Region

    ''' <summary>
    ''' Runs on the hub's event thread; BeginInvoke queues the status update on the form's thread
    ''' and returns at once, so the re-registration below starts without waiting for the UI.
    ''' </summary>
    Private Sub mSignalRManager_FenroDorDisconnesso(sender As Object, e As SignalR.Models.FenroDorInfo) Handles mSignalRManager.FenroDorDisconnesso
        BeginInvoke(New UiStatoConnessioneFenroDor(AddressOf StatoConnessioneFenroDor), e)

#Disable Warning BC42358 ' Poiché questa chiamata non viene attesa, l'esecuzione del metodo corrente continuerà prima del completamento della chiamata
        ' The task is started and not awaited, so this handler returns immediately and the
        ' three-second wait and registration happen in the background.
        Task.Run(Async Function()
                     Await Task.Delay(3000)
                     ' A blank Utente setting falls back to machine and Windows user joined by a
                     ' space, e.g. machine PC01 and user operatore give "PC01 operatore".
                     Dim lNomeUtente As String = If(String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.Utente), $"{Environment.MachineName} {Environment.UserName}", My.ApplicationSettings.DcSettings.Utente)
                     Dim lIndirizzoIp = LocalIp()

                     ' The registration payload is built from the current settings at the moment
                     ' the delay ends, so settings changed during the wait are the ones sent; the
                     ' same name fills both Utente and Password, matching the Connect call in
                     ' ConnettiFenroDor.
                     Call mSignalRManager.RegisterClient(New SignalR.Models.DcNetInfo With {
                                       .ClientGuid = My.ApplicationSettings.DcSettings.Licenza.ToString,
                                       .InvioDocumentoCompleto = My.ApplicationSettings.DcSettings.InviaDocumento,
                                       .EmulaFronteRetro = My.ApplicationSettings.DcSettings.EmulaFronteRetro,
                                       .VersioneClient = My.Application.Info.Version.ToString,
                                       .NomeMacchina = Environment.MachineName,
                                       .Utente = lNomeUtente,
                                       .Password = lNomeUtente,
                                       .IndirizzoRemoto = lIndirizzoIp,
                                       .MacAddressRemoto = MacAddress(lIndirizzoIp)
                                   })
                 End Function)
#Enable Warning BC42358 ' Poiché questa chiamata non viene attesa, l'esecuzione del metodo corrente continuerà prima del completamento della chiamata
    End Sub

    ''' <summary>
    ''' Same UI update and delayed registration as the disconnect handler, followed by a route
    ''' confirmation to the discovery service.
    ''' </summary>
    Private Sub mSignalRManager_FenroDorConnesso(sender As Object, e As SignalR.Models.FenroDorInfo) Handles mSignalRManager.FenroDorConnesso
        BeginInvoke(New UiStatoConnessioneFenroDor(AddressOf StatoConnessioneFenroDor), e)

#Disable Warning BC42358 ' Poiché questa chiamata non viene attesa, l'esecuzione del metodo corrente continuerà prima del completamento della chiamata
        Task.Run(Async Function()
                     Await Task.Delay(3000)
                     Dim lNomeUtente As String = If(String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.Utente), $"{Environment.MachineName} {Environment.UserName}", My.ApplicationSettings.DcSettings.Utente)
                     Dim lIndirizzoIp = LocalIp()

                     Call mSignalRManager.RegisterClient(New SignalR.Models.DcNetInfo With {
                                       .ClientGuid = My.ApplicationSettings.DcSettings.Licenza.ToString,
                                       .InvioDocumentoCompleto = My.ApplicationSettings.DcSettings.InviaDocumento,
                                       .EmulaFronteRetro = My.ApplicationSettings.DcSettings.EmulaFronteRetro,
                                       .VersioneClient = My.Application.Info.Version.ToString,
                                       .NomeMacchina = Environment.MachineName,
                                       .Utente = lNomeUtente,
                                       .Password = lNomeUtente,
                                       .IndirizzoRemoto = lIndirizzoIp,
                                       .MacAddressRemoto = MacAddress(lIndirizzoIp)
                                   })

                     ' Sent only after RegisterClient has been called; the route is given by the
                     ' hub URL, with the TCP preview address left empty and its port 0.
                     DiscoveryService.InviaConfermaRotta(New ConfermaRottaDto With {
                                .ClientGuid = My.ApplicationSettings.DcSettings.Licenza.ToString,
                                .NomeMacchina = Environment.MachineName,
                                .PreviewServerUrl = mSignalRManager.PreviewServerUrl,
                                .AnteprimaIP = String.Empty,
                                .AnteprimaPorta = 0
                                })
                 End Function)
#Enable Warning BC42358 ' Poiché questa chiamata non viene attesa, l'esecuzione del metodo corrente continuerà prima del completamento della chiamata
    End Sub

    ''' <summary>
    ''' Async Sub, so callers cannot await it; every failure is caught and logged inside, leaving
    ''' the combo as it was.
    ''' </summary>
    Private Async Sub CaricaHostFenroDorPreview()
        Dim ldcCombo = CType(xcbMain(modCommandBar.enmCommandBars.ccb_Connetti).FindControl(XtremeCommandBars.XTPControlType.xtpControlComboBox,
                                                                                     modCommandBar.enmToolsID.tid_VelviDor_Combo_DcNetServers), XtremeCommandBars.CommandBarComboBox)

        Dim cUrl As String = My.ApplicationSettings.DcSettings.DsNetDiscoveryServerUrl.TrimEnd("/"c) & "/api/dcnet/get-sites"

        Try
            Using client As New HttpClient()
                ' A server that does not answer within 8 seconds makes GetAsync throw, which lands
                ' in the Catch below.
                client.Timeout = TimeSpan.FromSeconds(8.0)
                Dim response As HttpResponseMessage = Await client.GetAsync(cUrl)

                If response.IsSuccessStatusCode Then
                    Dim cJson As String = Await response.Content.ReadAsStringAsync()
                    ' The body must be a JSON array of strings; the result replaces the whole of
                    ' mListaServerCompleta.
                    mListaServerCompleta = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of String))(cJson)

                    ' The combo is made visible only when at least one server came back; a
                    ' non-success status or an empty list leaves it untouched and logs nothing.
                    If mListaServerCompleta.Count > 0 Then
                        For Each cServer In mListaServerCompleta
                            ldcCombo.AddItem(cServer)
                        Next
                        ldcCombo.Visible = True
                    End If
                End If
            End Using
        Catch ex As Exception
            ' Written both to the console and to pDsLog.
            Console.WriteLine("[Host FENRODORPreview] Errore nel caricamento dei server Exception: " & ex.Message)
            pDsLog.EventoLog("CaricaHostFenroDorPreview> Exception", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the transport: an empty DsNetPreviewServerUrl means TCP, anything else means the
    ''' hub.
    ''' </summary>
    Private Async Sub ConnettiFenroDor()
        ' With no remote address configured, the discovery query is awaited before any setting
        ' below is read.
        If String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.IndirizzoRemoto) Then
            Await DiscoveryService.InterrogaDiscovery()
        End If

        Dim sbpConnectionTcp = xcbMain.StatusBar.FindPane(modCommandBar.enmStatusBarPanesID.sbpid_Porta)
        Dim sbpConnectionSignalR = xcbMain.StatusBar.FindPane(modCommandBar.enmStatusBarPanesID.sbpid_NomeServer)

        If String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl) Then
            ' Leaving hub mode: the hub is disconnected first so the two transports are never both
            ' up.
            If mSignalRManager.Connected Then
                pDsLog.EventoLog("ConnettiFenroDor> Passo a connessione TCP/IP", enmTipoEvento.tev_SoloLog)

                Await mSignalRManager.Disconnect()
            End If

            sbpConnectionTcp.Text = My.ApplicationSettings.DcSettings.PortaRemota.ToString
            sbpConnectionSignalR.Text = My.ApplicationSettings.DcSettings.IndirizzoRemoto

            ' Already connected to the same address and port means there is nothing to do;
            ' connected elsewhere, the link is dropped and the method returns without enabling
            ' tmrConnection.
            If mDcTcp IsNot Nothing AndAlso mDcTcp.Connesso Then
                If mDcTcp.IndirizzoRemoto = My.ApplicationSettings.DcSettings.IndirizzoRemoto AndAlso
                        mDcTcp.PortaRemota = My.ApplicationSettings.DcSettings.PortaRemota Then
                    Return
                End If

                mDcTcp.Disconnetti()
                Return
            End If

            ' Reached only when no TCP link is up; the hub branch below disables the timer again.
            tmrConnection.Enabled = True
        Else
            ' Entering hub mode drops any live TCP link first.
            If mDcTcp IsNot Nothing AndAlso mDcTcp.Connesso Then
                mDcTcp.Disconnetti()
            End If

            Dim lPreviewServerUrl = My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl
            Dim lNomeUtente As String = If(String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.Utente), $"{Environment.MachineName} {Environment.UserName}", My.ApplicationSettings.DcSettings.Utente)

            sbpConnectionTcp.Text = "SgnlR"
            ' Both scheme prefixes are stripped for display, so the pane shows the host and
            ' whatever follows it.
            sbpConnectionSignalR.Text = My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl.Replace("https://", String.Empty).
                                                                                                Replace("http://", String.Empty)

            ' Three cases: not connected means connect to the configured URL; connected to a
            ' different URL means disconnect, then reconnect to the new one; connected to the same
            ' URL means nothing. Connect is not awaited, so the outcome arrives through the hub's
            ' events.
            If Not mSignalRManager.Connected Then
                mSignalRManager.PreviewServerUrl = lPreviewServerUrl
                mSignalRManager.Connect(lNomeUtente, lNomeUtente)
            ElseIf lPreviewServerUrl <> mSignalRManager.PreviewServerUrl Then
                pDsLog.EventoLog($"ConnettiFenroDor> Connessione a nuovo server '{lPreviewServerUrl}'", enmTipoEvento.tev_SoloLog)

                Await mSignalRManager.Disconnect()
                mSignalRManager.PreviewServerUrl = lPreviewServerUrl
                mSignalRManager.Connect(lNomeUtente, lNomeUtente)
            End If

            ' Stops tmrConnection in every hub case, including when the existing connection is
            ' kept.
            tmrConnection.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The instant message from the hub, shown like the one that arrives over TCP.
    ''' </summary>
    Private Sub MostraMessaggioIstantaneoUI(ByVal Messaggio As String)
        ' The second argument is the localized caption of the popup's button, looked up by the key
        ' "Ok".
        FenroDor.AlertPopup.AlertPopup.NewDcPopup.ShowDcPopup(Messaggio, pDsLocalize.GetUI("Ok"))
    End Sub

    ''' <summary>
    ''' The hub refused the user (401): the user is told, as for a user the TCP server rejects.
    ''' </summary>
    Private Sub NotAuthorizedToLogon()
        ' Shown with the error icon, using the localized text tied to bt_UtenteNonAccettato.
        ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_UtenteNonAccettato), ToolTipIcon.Error)
    End Sub

End Class
