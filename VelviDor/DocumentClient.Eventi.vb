' Runs the main tray window of the client and handles its document and connection events. On load
' it opens the log, stores the window handle in a named cache, checks how the configured PDF
' printer is set up, builds the UI and starts the server connection. A received document moves
' through three steps: InizioRicezioneDocumento loads its header, records it in mDocumenti and
' mHdsRecords, adds a report row and opens a preview form held in mFrmDocumentoInRicezione; the
' page handlers pass files to that form while it is set; FineRicezioneDocumento clears it. Closing
' reverses the load: it stops the timers, closes the previews, disconnects SignalR and TCP, and
' removes the cached handle.
Imports FenroDor
Imports FenroDor.TcpUdt
Imports System.Drawing.Imaging
Imports VelviDor.TCP
Imports System.IO
Imports System.IO.Compression
Imports MemoryMappedCache

Imports VelviDor.SignalR

Partial Public Class DocumentClient
    Inherits System.Windows.Forms.Form

#Region " Dichiarazioni Globali Modulo "

    ''' <summary>
    ''' Set only during Load, from the port of the configured PDF printer queue.
    ''' </summary>
    Private mMsPrintToPdf As Boolean = False

    ''' <summary>
    ''' Loaded documents keyed by their header Id; Collection.Add throws on a duplicate key, so
    ''' additions check Contains first.
    ''' </summary>
    Private mDocumenti As New Collection

    Private mListaServerCompleta As New List(Of String)
    Private mServerSelezionatoAttuale As String = String.Empty

    ''' <summary>
    ''' Lista documenti in ricezione via HDS
    ''' </summary>
    Private mHdsRecords As New Dictionary(Of String, XtremeReportControl.ReportRecord)

    Private _resetEvent As New System.Threading.AutoResetEvent(False)

#End Region

#Region " Costruttore "

    ''' <summary>
    ''' Creates the TCP and SignalR clients here, so they already exist when Load calls
    ''' ConnettiFenroDor and when FormClosing checks them.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        InitializeComponent()

        Me.Text = Me.Text & " - Ver. " & My.Application.Info.Version.ToString()

        Me.mDcTcp = New DcTcp

        Me.mSignalRManager = New SignalR.SignalRManager
    End Sub

#End Region

#Region " Metodi di Classe "

    Private Sub DocumentClient_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The log is created before any other step, so every later step in Load can write to it.
        pDsLog = New FenroDor.Log.DsLog(My.ApplicationSettings.DcSettings.DirectoryLog,
                                    String.Concat(enmTipoComponente.cptCDcNx))


        pDsLog.EventoLog(String.Format("{0} Inizializzato", My.Application.Info.Title))


        ' Inizializza Handle su xProcessTray
        Using lvObjCache As New Cache(My.Application.Info.AssemblyName)
            ' The handle is published under "MainWindowHandle" and removed under the same key at
            ' shutdown; the Using block disposes the cache right after the write.
            lvObjCache.Assign("MainWindowHandle", Me.Handle)
        End Using

        Dim lvPrintServer = New System.Printing.PrintServer()
        Dim lvPrintQueues = lvPrintServer.GetPrintQueues()

        ' FirstOrDefault returns Nothing when no queue has the configured name, and the check
        ' below then leaves the flag False.
        Dim lvMicrosoftPdf = (From m In lvPrintQueues
                             Where m.Name = My.ApplicationSettings.DcSettings.MicrosoftPdfPrinter).FirstOrDefault()

        If lvMicrosoftPdf IsNot Nothing Then
            ' True only when the configured PDF printer exists and prints to the PORTPROMPT: port.
            ' It stays False otherwise.
            mMsPrintToPdf = lvMicrosoftPdf.QueuePort.Name = "PORTPROMPT:"
        End If


        Me.Icon = My.Resources.VelviDor

        With Me.ntfIcon

            .Icon = My.Resources.VelviDor_Gray
            ' NotifyIcon.Text accepts at most 63 characters, so the three-line tooltip is cut to
            ' that length. The tray starts gray with the disconnected text until a connection is
            ' reported.
            .Text = Strings.Left(String.Concat(ProductName, Environment.NewLine,
                                                   pDsLocalize.GetDescription("str_Versione", My.Application.Info.Version.ToString()), Environment.NewLine,
                                                   pDsLocalize.GetDescription(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Disconnesso)), 63)

            .Visible = True

        End With

        ' The toolbar, tabs and reports are built first, then the document list and HDS paths are
        ' loaded, and the connection is started last.
        InizializzaToolBar()
        InizializzaTabs()
        InizializzaReportDocumenti()
        InizializzaReportFileHds()
        ApplyVisualTheme()
        CaricaListaDocumenti()
        Me.CaricaPercorsiHds()
        ConnettiFenroDor()

        tmrCleanTemp.Enabled = True

        tmrCheckUpdate.Enabled = True

    End Sub

    ''' <summary>
    ''' Redraws the tray icon only when the state changes. The Static lvConnesso keeps the last
    ''' state between calls and starts False, which matches the gray icon set in Load, so a first
    ''' call with False changes nothing.
    ''' </summary>
    Private Sub AggiornaIconaNotifica(ByVal Connesso As Boolean)

        Static lvConnesso As Boolean = False

        With Me.ntfIcon

            Dim lvVersione As String() = {My.Application.Info.Version.ToString()}

            If lvConnesso <> Connesso Then

                If Connesso Then

                    .Icon = My.Resources.VelviDor
                    .Text = Strings.Left(ProductName & Environment.NewLine &
                                     pDsLocalize.GetDescription("str_Versione", lvVersione) & Environment.NewLine &
                                         pDsLocalize.GetDescription(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Connesso), 63)
                Else

                    .Icon = My.Resources.VelviDor_Gray
                    .Text = Strings.Left(ProductName & Environment.NewLine &
                                         pDsLocalize.GetDescription("str_Versione", lvVersione) & Environment.NewLine &
                                             pDsLocalize.GetDescription(modCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Disconnesso), 63)
                End If

            End If


        End With

        ' Stored after the comparison, so the next call compares against this state.
        lvConnesso = Connesso

    End Sub

    ''' <summary>
    ''' Shows a localized balloon for 8000 ms; the overload below takes text that is already
    ''' resolved.
    ''' </summary>
    Private Sub ShowBaloonTip(ByVal Value As enmBaloonTips, ByVal Icon As ToolTipIcon)

        Me.ntfIcon.ShowBalloonTip(8000, My.Application.Info.Title, pDsLocalize.GetDescription(Value), Icon)

    End Sub

    Private Sub ShowBaloonTip(ByVal Text As String, ByVal Icon As ToolTipIcon)

        Me.ntfIcon.ShowBalloonTip(8000, My.Application.Info.Title, Text, Icon)

    End Sub

    Private Sub DocumentClient_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only a close by the user asks for confirmation; other close reasons, such as a Windows
        ' shutdown, go straight to cleanup.
        If e.CloseReason = CloseReason.UserClosing Then

            If MessageBox.Show(pDsLocalize.GetCommonQuestion(FenroDor.Localize.DsLocalize.DsLocalizeCommonQuestion.cqt_SicuroDiVolerChiudere),
                               My.Application.Info.Title,
                               MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then

                e.Cancel = True
                Return

            End If

        End If

        Me.tmrCheckUpdate.Enabled = False

        Me.tmrConnection.Enabled = False
        Me.tmrAniRete.Enabled = False

        ' Loops backward because closing a form removes it from OpenForms, which would shift the
        ' later indexes.
        For i As Integer = My.Application.OpenForms.Count - 1 To 0 Step -1
            If TypeOf My.Application.OpenForms.Item(i) Is Anteprima.frmDocumento Then
                My.Application.OpenForms.Item(i).Close()
            End If
        Next

        Me.Hide()
        ' The tray icon and its balloon go with the window (Mono leaves it out of components).
        Me.ntfIcon.Dispose()

        ' SignalR is disconnected only when it reports a live connection.
        If Me.mSignalRManager.Connected Then
            pDsLog.EventoLog("DocumentClient_FormClosing> SignalR disconnect")
            Me.mSignalRManager.Disconnect()
        End If

        If Me.mDcTcp IsNot Nothing Then
            If Me.mDcTcp.Connesso Then
                Me.mDcTcp.Disconnetti()
            End If
            ' Unhooks the handlers: the socket's last callbacks come when the window is gone.
            Me.mDcTcp = Nothing
        End If

        ' Rimuovi handle da xProcessTray
        Using lvObjCache As New Cache(My.Application.Info.AssemblyName)
            lvObjCache.Remove("MainWindowHandle")
        End Using

    End Sub

#End Region

#Region " Gestioni Eventi "

    ''' <summary>
    ''' Called when the server starts sending a document. The preview form looks the document up by
    ''' IdDocumento, while mDocumenti is keyed by the header's Proprieta.Id, so the two must be
    ''' equal or Item fails.
    ''' </summary>
    Private Sub InizioRicezioneDocumento(ByVal IdDocumento As String, ByVal NomeFileIntestazione As String)

        Dim lvDocAnteprima = pDsDocumenti.NuovoDocumentoAnteprima

        msbpMessaggi.Text = pDsLocalize.GetDescription(modCommandBar.enmStatusBarMessagesID.sbmid_DocumentoInRicezione)

        Me.mcbcAnnullaRicezione.Enabled = True

        lvDocAnteprima.Carica(My.ApplicationSettings.DcSettings.DirectoryDocumenti,
                          NomeFileIntestazione)

        If Not Me.mDocumenti.Contains(lvDocAnteprima.Proprieta.Id) Then
            Me.mDocumenti.Add(lvDocAnteprima, lvDocAnteprima.Proprieta.Id)
        End If

        ' Se il documento è in elaborazione non lo aggiungo
        ' all'HDS perchè esiste già

        If mHdsRecords.ContainsKey(lvDocAnteprima.Proprieta.Id) Then
            ' A document already in mHdsRecords keeps its row; it is only shown again, and no
            ' second row or reception form is created.
            Me.VisualizzaDocumento(lvDocAnteprima.Proprieta.Id)
            Return
        End If

        With lvDocAnteprima.Proprieta

            ' Aggiungi File Hds
            Dim lvRecItem = xrcAddRecord(xrpDocumenti.Records)

            ' Assegna tag

            lvRecItem.Tag = IO.Path.Combine(My.ApplicationSettings.DcSettings.DirectoryDocumenti,
                                            NomeFileIntestazione)

            ' Visible

            xrcAddItemText(lvRecItem, IdDocumento, , IdDocumento, "%s")

            ' The row holds three columns: id, description and date, with the date formatted as
            ' weekday, day/month/year and hour:minute.
            xrcAddItemText(lvRecItem, .Descrizione, , , "%s")

            xrcAddItemDate(lvRecItem, .Data, "%a %d/%m/%Y  %H:%M")

            ' Collezione referenze dei record
            mHdsRecords.Add(.Id, lvRecItem)

        End With

        ' Refreshes the report and then resizes the columns to fit the new row.
        xrcRefresh(xrpDocumenti)

        xrcAdjustAllColumns(xrpDocumenti)

        ' A new preview form is opened for each reception, and its reference replaces any earlier
        ' one; the page handlers write to this reference.
        Me.mFrmDocumentoInRicezione = New Anteprima.frmDocumento(False)


        Me.mFrmDocumentoInRicezione.Documento = Me.mDocumenti.Item(IdDocumento)

        Me.mFrmDocumentoInRicezione.InRicezione = True

        Me.mFrmDocumentoInRicezione.Show()

    End Sub

    ''' <summary>
    ''' A vector page file is sent to the open reception form; when the user has closed it, the
    ''' reference is Nothing and the file is dropped.
    ''' </summary>
    Private Sub FileVettorialeRicevuto(ByVal IdDocumento As String, ByVal FilePagina As String)

        ' Il Form del Documento è stato chiuso dall'utente
        If Me.mFrmDocumentoInRicezione Is Nothing Then Return

        Me.mFrmDocumentoInRicezione.NuovoFileVettoriale(FilePagina)

    End Sub

    ''' <summary>
    ''' Like FileVettorialeRicevuto, but for a raster page file.
    ''' </summary>
    Private Sub FilePaginaRicevuto(ByVal IdDocumento As String, ByVal FilePagina As String)

        ' Il Form del Documento è stato chiuso dall'utente
        If Me.mFrmDocumentoInRicezione Is Nothing Then Return

        Me.mFrmDocumentoInRicezione.NuovoFilePagina(FilePagina)

    End Sub

    Private Sub FineRicezioneDocumento(ByVal IdDocumento As String, ByVal DocumentoDuplicato As Boolean, ByVal DocumentoVuoto As Boolean)

        msbpMessaggi.Text = pDsLocalize.GetDescription(modCommandBar.enmStatusBarMessagesID.sbmid_Pronto)

        ' No balloon is shown for an empty document, since NotificaMessaggio has already shown an
        ' error balloon for it.
        If Not DocumentoVuoto Then
            ShowBaloonTip(pDsLocalize.GetDescription(DocumentClient.enmBaloonTips.bt_DocumentoRicevuto), ToolTipIcon.Info)
        End If

        Me.mcbcAnnullaRicezione.Enabled = False
        Me.mcbcAnnullaRicezione.Checked = False

        ' The cancel button is reset even when the form was already closed, so the toolbar never
        ' stays in the receiving state.
        If Me.mFrmDocumentoInRicezione Is Nothing Then Return

        Me.mFrmDocumentoInRicezione.InRicezione = False

        Me.mFrmDocumentoInRicezione = Nothing

    End Sub

    ''' <summary>
    ''' Compares the message name with the server-to-client command strings of a new
    ''' DsTcpUdtComandi; a name that matches none of them is ignored.
    ''' </summary>
    Private Sub NotificaMessaggio(ByVal Messaggio As String, ByVal Valore As String)

        With New DsTcpUdtComandi().ServerToClient.Informa

            If Messaggio = .DocumentoSelezionato Then

                Dim lvDescrizione As String() = {Valore}

                ' Valore is inserted into both the status bar text and the balloon as the single
                ' substitution argument.
                msbpMessaggi.Text = pDsLocalize.GetDescription(modCommandBar.enmStatusBarMessagesID.sbmid_DocumentoInElaborazione, lvDescrizione)

                ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_DocumentoInElaborazione, lvDescrizione), ToolTipIcon.Info)


            ElseIf Messaggio = .DocumentoVuoto Then

                Dim lvDescrizione As String() = {Valore}

                ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_DocumentoVuoto, lvDescrizione), ToolTipIcon.Error)

                If Me.mFrmDocumentoInRicezione IsNot Nothing Then
                    Me.mFrmDocumentoInRicezione.AggiornaMessaggioBarra(pDsLocalize.GetDescription(modCommandBar.enmStatusBarMessagesID.sbmid_DocumentoVuoto))
                End If

            ElseIf Messaggio = .VersioneAggiornamentoVelviDor Then

            ElseIf Messaggio = .LicenzeInsufficienti Then

                ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_LicenzeInsufficienti), ToolTipIcon.Warning)

            ElseIf Messaggio = .UtenteNonAccettato Then

                ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_UtenteNonAccettato), ToolTipIcon.Error)

            ElseIf Messaggio = .EseguiAggiornamento Then

                ' The server asks for an update, and the download is started at once.
                frmWebUpdate.DownloadUpdate()

            ElseIf Messaggio = .MessaggioIstantaneo Then

                ' Valore holds the message text of an instant popup, shown with a localized Ok
                ' button.
                FenroDor.AlertPopup.AlertPopup.NewDcPopup.ShowDcPopup(Valore,
                                                                  pDsLocalize.GetUI("Ok"))

            End If

        End With

    End Sub


    Private Sub StatoConnessione(ByVal Connesso As Boolean,
                                 ByVal NomeServer As String,
                                 ByVal Porta As String,
                                 ByVal Errore As Boolean)

        ' The reconnect timer runs only while disconnected and the network animation only while
        ' connected, so exactly one of the two is active.
        Me.tmrConnection.Enabled = Not Connesso
        Me.tmrAniRete.Enabled = Connesso

        If Connesso Then

            AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Connesso)
            AggiornaIconaNotifica(True)

            ShowBaloonTip(pDsLocalize.GetDescription(enmBaloonTips.bt_Connesso, {NomeServer}), ToolTipIcon.Info)
            xcbMain.StatusBar.FindPane(enmStatusBarPanesID.sbpid_Porta).Text = Porta
            xcbMain.StatusBar.FindPane(enmStatusBarPanesID.sbpid_NomeServer).Text = NomeServer
            AggiornaMessaggio(enmStatusBarMessagesID.sbmid_Pronto)

        Else

            ' Errore only chooses between the disconnected icon and the error icon; both paths
            ' gray the tray icon and show the same balloon.
            If Not Errore Then

                AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Disconnesso)
                AggiornaIconaNotifica(False)

                ShowBaloonTip(enmBaloonTips.bt_Disconnesso, ToolTipIcon.Warning)

            Else

                AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Errore)
                AggiornaIconaNotifica(False)

                ShowBaloonTip(enmBaloonTips.bt_Disconnesso, ToolTipIcon.Warning)

                ' During a connection attempt, the status bar names the configured address and
                ' port, e.g. host "srv" on port 9000; any other error gets the generic message.
                If Me.mblnConnecting Then

                    Dim lvDescrizione As String() = {
                        My.ApplicationSettings.DcSettings.IndirizzoRemoto,
                        My.ApplicationSettings.DcSettings.PortaRemota.ToString
                    }

                    AggiornaMessaggio(enmStatusBarMessagesID.sbmid_ErroreConnessioneHost, lvDescrizione)

                Else

                    AggiornaMessaggio(enmStatusBarMessagesID.sbmid_ErroreSconoscito)

                End If

            End If

        End If

    End Sub


#End Region

End Class
