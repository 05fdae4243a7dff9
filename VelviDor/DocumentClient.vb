' Connects two transports to the UI of the main form: a SignalR hub manager and a TCP client.
' Their events are marshalled to the UI thread with BeginInvoke, or with Invoke where the caller
' must wait. On the UI thread they update status bar panes, the tray icon, balloon tips and the
' documents report. A received document moves from a start event, which loads its header, adds a
' report record and opens a frmDocumento, to page events routed to that form by document id, and
' then to an end event that clears the reception state. File names coming from the server are
' resolved inside the documents directory before they are used. A hub disconnection re-enables
' tmrConnection so that the connection is attempted again.
Imports System.Management
Imports System.Printing
Imports System.Drawing.Printing
Imports System.Collections.Concurrent
Imports System.IO
Imports System.Linq
Imports System.Threading
Imports System.Net.Mail
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports XtremeReportControl
Imports AxXtremeCommandBars
Imports XtremeCommandBars
Imports AxXtremeSuiteControls
Imports XtremeSuiteControls.Command
Imports XtremeSuiteControls.Controls
Imports XtremeSuiteControls.TaskPanel
Imports AxXtremeReportControl
Imports AxXtremeDockingPane
Imports XtremeDockingPane
Imports VelviDor.Anteprima
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports VelviDor.SignalR
Imports VelviDor.SignalR.Models
Imports VelviDor.SignalR.Payloads
Imports VelviDor.TCP
Imports DsSettings = VelviDor.My

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class DocumentClient
    Inherits Form

#Region "Proprietà Generiche"
    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ximTB As AxXtremeCommandBars.AxImageManager
    Friend WithEvents xcbMain As AxXtremeCommandBars.AxCommandBars
    Friend WithEvents xtcView As AxXtremeSuiteControls.AxTabControl
    Friend WithEvents xrpDocumenti As AxXtremeReportControl.AxReportControl
    Friend WithEvents xrpFileHdsRemoti As AxXtremeReportControl.AxReportControl
    Friend WithEvents xdpMain As AxXtremeDockingPane.AxDockingPane
    ''' <summary>
    ''' Re-enabled by StatoConnessioneHub whenever the hub reports a disconnection or an error.
    ''' </summary>
    Friend WithEvents tmrConnection As System.Windows.Forms.Timer
    Friend WithEvents ntfIcon As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' Network activity animation. It starts when the hub accepts the user, and it follows
    ''' mDcTcp.Connesso on each TCP traffic update.
    ''' </summary>
    Friend WithEvents tmrAniRete As System.Windows.Forms.Timer
    Friend WithEvents bwCleanTemp As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrCleanTemp As System.Windows.Forms.Timer
    Friend WithEvents tmrCheckUpdate As System.Windows.Forms.Timer
#End Region

#Region "Private - Signalr"
    ''' <summary>
    ''' Every handler below passes its work to the UI thread through BeginInvoke or Invoke before it
    ''' touches controls or form state.
    ''' </summary>
    Private WithEvents mSignalRManager As SignalRManager
    Private msbpRicezione As StatusBarPane
    Private msbpMessaggi As StatusBarPane

    Private msbpKbRicevuti As StatusBarPane
    Private msbpKbInviati As StatusBarPane

    ''' <summary>
    ''' Enabled when a SignalR document starts arriving, and disabled and unchecked again when it
    ''' ends.
    ''' </summary>
    Private mcbcAnnullaRicezione As CommandBarButton
    Private mFrmDocumentoInRicezione As frmDocumento

    Private mblnConnecting As Boolean

#End Region

#Region "SignalRManager events handler"
    Private Sub mSignalRManager_FineRicezioneDocumento(sender As Object, payloadFineDocumento As PayloadFineDocumento) Handles mSignalRManager.FineRicezioneDocumento
        ' BeginInvoke queues the end-of-document handling and returns at once, so the transport is
        ' not held while the UI updates.
        BeginInvoke(New UiFineRicezioneSignalrDocumento(AddressOf FineRicezioneSignalrDocumento), payloadFineDocumento)
    End Sub

    Private Sub mSignalRManager_PaginaRicevuta(sender As Object, payloadInfoFile As PayloadInfoFile) Handles mSignalRManager.PaginaRicevuta
        Try
            ' The page is handed to the form on its thread (Invoke, so pages keep their order). A page
            ' for a document with no open form is dropped without logging.
            Dim Doc As frmDocumento = TrovaFormDocumento(payloadInfoFile.DocId)
            If Doc IsNot Nothing Then
                ' Returns Nothing when the server-supplied name resolves outside the documents
                ' directory (for example "..\x.vds"). That case is only logged and the page is not
                ' shown.
                Dim VdsFilePagina = PercorsoInDirectoryDocumenti(payloadInfoFile.DocId, payloadInfoFile.NomeFile)
                If VdsFilePagina IsNot Nothing Then
                    Invoke(New Action(Sub() Doc.NuovoFileVettoriale(VdsFilePagina)))
                Else
                    pDsLog.EventoLog("mSignalRManager_PaginaRicevuta> Percorso pagina esterno alla directory documenti", FenroDor.Log.enmTipoEvento.Warning)
                End If
            End If
        Catch ex As Exception
            pDsLog.EventoLog("mSignalRManager_PaginaRicevuta> Exception", ex)
        End Try
    End Sub

    Private Sub mSignalRManager_NotificaMessaggio(sender As Object, jsonPayload As String) Handles mSignalRManager.NotificaMessaggio
        Try
            ' The command string picks the action, and any other command is ignored. A malformed
            ' payload lands in the Catch and is only logged.
            Dim PayloadRaw = JsonConvert.DeserializeObject(Of PayloadRawCommand)(jsonPayload)
            Dim NotificaCommand As String = PayloadRaw.Command
            Select Case NotificaCommand
                Case "%$ISC_DOCUMENTOSELEZIONATO="
                    BeginInvoke(New Action(Sub()
                                               msbpMessaggi.Text = pDsLocalize.GetDescription(modCommandBar.enmStatusBarMessagesID.sbmid_DocumentoInElaborazione, PayloadRaw.Data.ToString)
                                               ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_DocumentoInElaborazione, PayloadRaw.Data.ToString), ToolTipIcon.Info)
                                           End Sub))
                Case "%$ISC_UTENTEACCETTATO"
                    ' The welcome command carries more fields than the raw envelope, so the whole
                    ' JSON text is deserialized a second time as PayloadWelcome.
                    Dim payloadWelcome As PayloadWelcome = JsonConvert.DeserializeObject(Of PayloadWelcome)(jsonPayload)
                    BeginInvoke(New UiStatoConnessioneUtenteAccettato(AddressOf StatoConnessioneUtenteAccettato), payloadWelcome)

                Case "%$ISC_MESSAGGIOISTANTANEO="
                    BeginInvoke(New Action(Sub() MostraMessaggioIstantaneoUI(PayloadRaw.Data.ToString())))
            End Select
        Catch ex As Exception
            pDsLog.EventoLog("mSignalRManager_NotificaMessaggio> Exception", ex)
        End Try
    End Sub

    Private Sub mSignalRManager_ExceptionOccurred(sender As Object, e As ErrorEventArgs) Handles mSignalRManager.ExceptionOccurred
        ' Every reported exception first switches the UI to the error state. An HTTP 401 from the
        ' hub also stops the manager and runs NotAuthorizedToLogon on the UI thread.
        Dim realException = e.GetException()

        Dim msg As String = If(realException.InnerException IsNot Nothing, realException.InnerException.Message, realException.Message)
        BeginInvoke(New UiStatoConnessioneHub(AddressOf StatoConnessioneHub), False, True)

        Dim ex = TryCast(realException, SignalRResponseException)
        If ex IsNot Nothing Then
            msg = ex.Message
            If ex.StatusCode = HttpStatusCode.Unauthorized Then
                pDsLog.EventoLog("mSignalRManager_ExceptionOccurred> Unauthorized", FenroDor.Log.enmTipoEvento.Warning)
                mSignalRManager.Disconnect()
                BeginInvoke(New Action(Sub() NotAuthorizedToLogon()))
            End If
        End If
    End Sub

    Private Sub mSignalRManager_Connesso(sender As Object, e As EventArgs) Handles mSignalRManager.Connesso
        ' With no configured user, the identity sent to the hub is the machine name and the
        ' Windows user name joined by a space.
        Dim UtenteRemoto = If(String.IsNullOrWhiteSpace(My.ApplicationSettings.DcSettings.Utente), $"{Environment.MachineName} {Environment.UserName}", My.ApplicationSettings.DcSettings.Utente)
        Dim IpLocale = LocalIp()

        ' Registration runs on the event thread before the UI shows the connected state. The MAC
        ' address is looked up for the same local IP that is reported.
        mSignalRManager.RegisterClient(New DcNetInfo With {
            .ClientGuid = My.ApplicationSettings.DcSettings.Licenza.ToString,
            .InvioDocumentoCompleto = My.ApplicationSettings.DcSettings.InviaDocumento,
            .EmulaFronteRetro = My.ApplicationSettings.DcSettings.EmulaFronteRetro,
            .VersioneClient = My.Application.Info.Version.ToString,
            .NomeMacchina = Environment.MachineName,
            .Utente = UtenteRemoto,
            .Password = UtenteRemoto,
            .IndirizzoRemoto = IpLocale,
            .MacAddressRemoto = MacAddress(IpLocale)
            })
        BeginInvoke(New UiStatoConnessioneHub(AddressOf StatoConnessioneHub), True, False)
    End Sub

    Private Sub mSignalRManager_Disconnesso(sender As Object, e As Boolean) Handles mSignalRManager.Disconnesso
        ' The Boolean argument tells an error apart from a normal disconnection, which picks the
        ' error or the disconnected icon.
        BeginInvoke(New UiStatoConnessioneHub(AddressOf StatoConnessioneHub), False, e)
    End Sub

    Private Sub mSignalRManager_InizioRicezioneDocumento(sender As Object, payloadInfoDocumento As PayloadInfoDocumento) Handles mSignalRManager.InizioRicezioneDocumento
        Try
            Dim pathFile = Path.Combine(My.ApplicationSettings.DcSettings.DirectoryDocumenti, payloadInfoDocumento.DocId)
            ' Invoke blocks until the record and the form exist. A page event raised after this
            ' one can then find the form through TrovaFormDocumento.
            Invoke(New UiInizioRicezioneSignalrDocumento(AddressOf InizioRicezioneSignalrDocumento), payloadInfoDocumento)
        Catch ex As Exception
            pDsLog.EventoLog("mSignalRManager_InizioRicezioneDocumento> Exception", ex)
        End Try
    End Sub
#End Region

#Region "SignalR Connection"
    ''' <summary>
    ''' Connesso takes priority: Errore is only read when Connesso is False.
    ''' </summary>
    Private Sub StatoConnessioneHub(Connesso As Boolean, Errore As Boolean)
        If Connesso Then
            AggiornaIconaConnessione(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Connesso)
            AggiornaMessaggio(modCommandBar.enmStatusBarMessagesID.sbmid_ConnessoAdHub)

            ' Keeps the server combo in command bar 2 in step with the URL the manager actually
            ' connected to. It is written only when the text differs.
            Dim cbc As CommandBarComboBox = CType(xcbMain(2).FindControl(XTPControlType.xtpControlComboBox, modCommandBar.enmToolsID.tid_VelviDor_Combo_DcNetServers), CommandBarComboBox)
            If cbc.Text <> mSignalRManager.PreviewServerUrl Then
                cbc.Text = mSignalRManager.PreviewServerUrl
            End If
        Else
            If Not Errore Then AggiornaIconaConnessione(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Disconnesso) Else AggiornaIconaConnessione(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Errore)
            AggiornaIconaNotifica(False)
            If Not Errore Then AggiornaMessaggio(modCommandBar.enmStatusBarMessagesID.sbmid_ErroreConnessioneHub, My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl, String.Empty) Else AggiornaMessaggio(modCommandBar.enmStatusBarMessagesID.sbmid_ErroreConnessioneHub, My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl, String.Empty)

            ' The saved settings are reloaded to check whether the URL was set by hand. If no URL
            ' is persisted, the one in use came from discovery and is cleared, so the next attempt
            ' resolves it again.
            Dim appSettingsCurrent As New DsSettings.MySettings()
            DsSettings.SettingsManager.ImportXmlSettings(appSettingsCurrent)
            If String.IsNullOrWhiteSpace(appSettingsCurrent.DsNetPreviewServerUrl) Then
                My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl = String.Empty
                pDsLog.EventoLog("StatoConnessioneHub> Svuotato URL temporaneo da Discovery per forzare nuova risoluzione.", FenroDor.Log.enmTipoEvento.Info)
            Else
                pDsLog.EventoLog("StatoConnessioneHub> Mantenuto URL statico configurato manualmente dall'utente.", FenroDor.Log.enmTipoEvento.Info)
            End If

            ' The retry timer runs only after the URL decision above, so the next attempt sees the
            ' cleared or kept value.
            tmrConnection.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after the hub accepts the registration. It uses the server name from the welcome
    ''' payload rather than the configured address.
    ''' </summary>
    Private Sub StatoConnessioneUtenteAccettato(payloadWelcome As PayloadWelcome)
        tmrAniRete.Enabled = True
        AggiornaIconaConnessione(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Connesso)
        AggiornaIconaNotifica(True)
        ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_Connesso, payloadWelcome.NomeServer), ToolTipIcon.Info)

        ' Impostiamo direttamente il nome del server,  inviatoci dallo stesso DocServer 
        xcbMain.StatusBar.FindPane(modCommandBar.enmStatusBarPanesID.sbpid_NomeServer).Text = payloadWelcome.NomeServer
        AggiornaMessaggio(modCommandBar.enmStatusBarMessagesID.sbmid_Pronto)

    End Sub

    ''' <summary>
    ''' A fresh preview document is created on each call. It is only stored if the DocId is new, so
    ''' a repeated DocId keeps the first loaded instance.
    ''' </summary>
    Private Sub InizioRicezioneSignalrDocumento(payloadInfoDocumento As PayloadInfoDocumento)
        Dim DsDocAnteprima As DsNetDocumenti.DsDocAnteprima = pDsDocumenti.NuovoDocumentoAnteprima
        mcbcAnnullaRicezione.Enabled = True

        ' The header name comes from the server, so it must resolve inside the documents directory
        ' and exist before anything is loaded or added to the report.
        Dim percorsoAssolutoIntestazione = PercorsoInDirectoryDocumenti(payloadInfoDocumento.NomeIntestazione)
        If percorsoAssolutoIntestazione Is Nothing OrElse Not IO.File.Exists(percorsoAssolutoIntestazione) Then
            ShowBaloonTip("Anteprima non valida. Intestazione non trovata", ToolTipIcon.Error)
            Return
        End If


        msbpMessaggi.Text = pDsLocalize.GetDescription(modCommandBar.enmStatusBarMessagesID.sbmid_DocumentoInRicezione)
        DsDocAnteprima.Carica(My.ApplicationSettings.DcSettings.DirectoryDocumenti, payloadInfoDocumento.NomeIntestazione)
        If mDocumenti.Contains(payloadInfoDocumento.DocId) = False Then
            mDocumenti.Add(DsDocAnteprima, payloadInfoDocumento.DocId)
        End If

        ' mHdsRecords maps DocId to its report row. A known DocId only brings the existing
        ' document into view, with no second row and no new form.
        If mHdsRecords.ContainsKey(payloadInfoDocumento.DocId) Then
            VisualizzaDocumento(payloadInfoDocumento.DocId)
        Else
            With DsDocAnteprima.Proprieta

                Dim xrrRecord As ReportRecord
                xrrRecord = xrcAddRecord(xrpDocumenti.Records, Nothing)
                ' The row Tag holds the header path, so later code working from a selected row can
                ' get back to the file.
                xrrRecord.Tag = IO.Path.Combine(My.ApplicationSettings.DcSettings.DirectoryDocumenti, payloadInfoDocumento.NomeIntestazione)
                xrcAddItemText(xrrRecord, payloadInfoDocumento.DocId, 0, payloadInfoDocumento.DocId, "%s")
                xrcAddItemText(xrrRecord, .Descrizione, 0, Nothing, "%s")
                xrcAddItemDate(xrrRecord, .Data, "%a %d/%m/%Y  %H:%M")

                mHdsRecords.Add(payloadInfoDocumento.DocId, xrrRecord)

                xrcRefresh(xrpDocumenti)
                xrcAdjustAllColumns(xrpDocumenti)

                With New frmDocumento(False) 'con il documento sul server non occorre inviare la password
                    ' Reads from mDocumenti rather than the local variable, so the form gets
                    ' whichever instance is stored under this DocId.
                    .Documento = mDocumenti.Item(payloadInfoDocumento.DocId)
                    .InRicezione = True
                    .Show()
                End With
            End With
        End If
    End Sub

    Private Sub FineRicezioneSignalrDocumento(payloadFineDocumento As PayloadFineDocumento)
        msbpMessaggi.Text = pDsLocalize.GetDescription(enmStatusBarMessagesID.sbmid_Pronto)

        ' DocumentoVuoto picks the balloon: an error naming the document description for an empty
        ' document, otherwise a plain received notice.
        If Not payloadFineDocumento.DocumentoVuoto Then
            ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_DocumentoRicevuto), ToolTipIcon.Info)
        Else
            ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_DocumentoVuoto, payloadFineDocumento.DocDescrizione), ToolTipIcon.Error)
        End If

        mcbcAnnullaRicezione.Enabled = False
        mcbcAnnullaRicezione.Checked = False

        ' If the form was closed during reception, only the status bar and the cancel button are
        ' reset.
        Dim Doc As frmDocumento = TrovaFormDocumento(payloadFineDocumento.DocId)
        If Doc IsNot Nothing Then
            Doc.InRicezione = False
        End If
    End Sub

    ''' <summary>
    ''' Joins the parts under the documents directory and returns the full path, or Nothing if it
    ''' leaves that directory. With base "C:\Docs", ("12","p1.vds") gives "C:\Docs\12\p1.vds", while
    ''' ("..\x") gives "C:\x" and is rejected. An empty setting falls back to the current directory.
    ''' </summary>
    Private Function PercorsoInDirectoryDocumenti(ParamArray parti() As String) As String
        Dim baseDir As String = My.ApplicationSettings.DcSettings.DirectoryDocumenti
        Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir))
        Dim percorso As String = Path.GetFullPath(Path.Combine(baseFull, Path.Combine(parti)))
        ' The trailing separator stops a sibling such as "C:\DocsOld" from passing as inside
        ' "C:\Docs". It also makes the directory itself fail, because the directory has no
        ' trailing separator.
        Dim prefisso As String = baseFull.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' Path.Combine drops the base when a part is rooted, so absolute paths elsewhere also fail
        ' this check.
        If Not percorso.StartsWith(prefisso, StringComparison.OrdinalIgnoreCase) Then Return Nothing
        Return percorso
    End Function

    ''' <summary>
    ''' Walks the open forms from last to first and returns the first frmDocumento whose document Id
    ''' matches, or Nothing if none matches.
    ''' </summary>
    Private Function TrovaFormDocumento(IdDocumento As String) As frmDocumento
        For i As Integer = My.Application.OpenForms.Count - 1 To 0 Step -1
            If TypeOf (My.Application.OpenForms.Item(i)) Is frmDocumento Then
                Dim Doc As frmDocumento = CType(My.Application.OpenForms.Item(i), frmDocumento)
                If Doc.Documento.Proprieta.Id = IdDocumento Then
                    Return Doc
                End If
            End If
        Next i
        Return Nothing
    End Function

#End Region

#Region "Private - TCP"
    ''' <summary>
    ''' TCP transport. Its handlers below only queue work to the UI thread with BeginInvoke.
    ''' </summary>
    Private WithEvents mDcTcp As DcTcp
#End Region

#Region "TCP events"
    Private Sub mDcTcp_AggiornamentoTraffico(ByteRicevuti As UInteger, ByteInviati As UInteger) Handles mDcTcp.AggiornamentoTraffico
        BeginInvoke(New UiAggiornamentoTraffico(AddressOf AggiornamentoTraffico), ByteRicevuti, ByteInviati)
    End Sub

    Private Sub mDcTcp_FineRicezioneDocumento(IdDocumento As String, DocumentoDuplicato As Boolean, DocumentoVuoto As Boolean) Handles mDcTcp.FineRicezioneDocumento
        BeginInvoke(New UiFineRicezioneDocumento(AddressOf FineRicezioneDocumento), IdDocumento, DocumentoDuplicato, DocumentoVuoto)
    End Sub

    Private Sub mDcTcp_InizioRicezioneDocumento(IdDocumento As String, NomeFileIntestazione As String) Handles mDcTcp.InizioRicezioneDocumento
        BeginInvoke(New UiInizioRicezioneDocumento(AddressOf InizioRicezioneDocumento), IdDocumento, NomeFileIntestazione)
    End Sub

    Private Sub mDcTcp_NotificaMessaggio(Messaggio As String, Valore As String) Handles mDcTcp.NotificaMessaggio
        BeginInvoke(New UiNotificaMessaggio(AddressOf NotificaMessaggio), Messaggio, Valore)
    End Sub

    Private Sub mDcTcp_PaginaRicevuta(IdDocumento As String, NomeFilePagina As String) Handles mDcTcp.PaginaRicevuta
        ' The page kind is chosen by the last four characters: ".vds" vector pages and ".dpg" page
        ' files go to separate handlers. Any other extension is ignored.
        If Strings.Right(NomeFilePagina, 4) = ".vds" Then
            BeginInvoke(New UiFileVettorialeRicevuto(AddressOf FileVettorialeRicevuto), IdDocumento, NomeFilePagina)
        ElseIf Strings.Right(NomeFilePagina, 4) = ".dpg" Then
            BeginInvoke(New UiFilePaginaRicevuto(AddressOf FilePaginaRicevuto), IdDocumento, NomeFilePagina)
        End If
    End Sub

    Private Sub mDcTcp_StatoConnessione(Connesso As Boolean, Errore As Boolean) Handles mDcTcp.StatoConnessione
        ' The port is passed only while connected. On disconnection an empty string is shown in
        ' its place.
        BeginInvoke(New UiStatoConnessione(AddressOf StatoConnessione), Connesso, mDcTcp.NomeServer, If(Connesso, mDcTcp.Porta, String.Empty), Errore)

        If Connesso Then
            ' On a TCP connection the route is confirmed to the discovery service with the remote
            ' IP and port. The preview URL is left empty because TCP does not use it.
            Dim dto As New ConfermaRottaDto With {
                .ClientGuid = My.ApplicationSettings.DcSettings.Licenza.ToString(),
                .NomeMacchina = Environment.MachineName,
                .PreviewServerUrl = String.Empty, ' TCP bypassa l'url path
                .AnteprimaIP = mDcTcp.IndirizzoRemoto,
                .AnteprimaPorta = mDcTcp.PortaRemota
            }

            DiscoveryService.InviaConfermaRotta(dto)
        End If
    End Sub
#End Region

    Private Sub AggiornamentoTraffico(ByteRicevuti As UInteger, ByteInviati As UInteger)
        ' Counters are shown in whole KB, truncated: 1536 bytes gives 1.5, and Int turns that into
        ' "1".
        msbpKbRicevuti.Text = Int(ByteRicevuti / 1024).ToString
        msbpKbInviati.Text = Int(ByteInviati / 1024).ToString

        tmrAniRete.Enabled = mDcTcp.Connesso
    End Sub

    ''' <summary>
    ''' The message id and its arguments are turned into localized text for the messages pane.
    ''' </summary>
    Private Sub AggiornaMessaggio(Messaggio As modCommandBar.enmStatusBarMessagesID, ParamArray arg() As String)
        msbpMessaggi.Text = pDsLocalize.GetString(Messaggio, arg)
    End Sub

End Class
