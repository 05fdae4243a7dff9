Imports System.IO
Imports System.Xml
Imports XtremeCommandBars
Imports XtremeReportControl

Partial Public Class DocumentClient
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only the components container is disposed here. The Finally guarantees the base form
            ' is disposed even if that throws.
            If disposing AndAlso Not components Is Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DocumentClient))
        Me.ximTB = New AxXtremeCommandBars.AxImageManager
        Me.xcbMain = New AxXtremeCommandBars.AxCommandBars
        Me.xdpMain = New AxXtremeDockingPane.AxDockingPane
        Me.xtcView = New AxXtremeSuiteControls.AxTabControl
        Me.xrpDocumenti = New AxXtremeReportControl.AxReportControl
        Me.xrpFileHdsRemoti = New AxXtremeReportControl.AxReportControl
        Me.tmrConnection = New System.Windows.Forms.Timer(Me.components)
        Me.ntfIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.tmrAniRete = New System.Windows.Forms.Timer(Me.components)
        Me.bwCleanTemp = New System.ComponentModel.BackgroundWorker
        Me.tmrCleanTemp = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCheckUpdate = New System.Windows.Forms.Timer(Me.components)
        CType(Me.ximTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xcbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xdpMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xtcView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xrpDocumenti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xrpFileHdsRemoti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ximTB
        '
        Me.ximTB.Enabled = True
        Me.ximTB.Location = New System.Drawing.Point(81, 231)
        Me.ximTB.Name = "ximTB"
        Me.ximTB.OcxState = CType(resources.GetObject("ximTB.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ximTB.Size = New System.Drawing.Size(24, 24)
        Me.ximTB.TabIndex = 14
        '
        'xcbMain
        '
        Me.xcbMain.Enabled = True
        Me.xcbMain.Location = New System.Drawing.Point(51, 231)
        Me.xcbMain.Name = "xcbMain"
        Me.xcbMain.OcxState = CType(resources.GetObject("xcbMain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xcbMain.Size = New System.Drawing.Size(24, 24)
        Me.xcbMain.TabIndex = 13
        '
        'xdpMain
        '
        Me.xdpMain.Enabled = True
        Me.xdpMain.Location = New System.Drawing.Point(21, 231)
        Me.xdpMain.Name = "xdpMain"
        Me.xdpMain.OcxState = CType(resources.GetObject("xdpMain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xdpMain.Size = New System.Drawing.Size(24, 24)
        Me.xdpMain.TabIndex = 15
        '
        'xtcView
        '
        Me.xtcView.Location = New System.Drawing.Point(111, 38)
        Me.xtcView.Name = "xtcView"
        Me.xtcView.OcxState = CType(resources.GetObject("xtcView.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xtcView.Size = New System.Drawing.Size(394, 136)
        Me.xtcView.TabIndex = 17
        '
        'xrpDocumenti
        '
        Me.xrpDocumenti.Location = New System.Drawing.Point(176, 81)
        Me.xrpDocumenti.Name = "xrpDocumenti"
        Me.xrpDocumenti.OcxState = CType(resources.GetObject("xrpDocumenti.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xrpDocumenti.Size = New System.Drawing.Size(176, 65)
        Me.xrpDocumenti.TabIndex = 18
        '
        'xrpFileHdsRemoti
        '
        Me.xrpFileHdsRemoti.Location = New System.Drawing.Point(390, 84)
        Me.xrpFileHdsRemoti.Name = "xrpFileHdsRemoti"
        Me.xrpFileHdsRemoti.OcxState = CType(resources.GetObject("xrpFileHdsRemoti.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xrpFileHdsRemoti.Size = New System.Drawing.Size(100, 50)
        Me.xrpFileHdsRemoti.TabIndex = 19
        Me.xrpFileHdsRemoti.Visible = False
        '
        'tmrConnection
        '
        Me.tmrConnection.Interval = 5000
        '
        'ntfIcon
        '
        Me.ntfIcon.Icon = CType(resources.GetObject("ntfIcon.Icon"), System.Drawing.Icon)
        '
        'tmrAniRete
        '
        Me.tmrAniRete.Interval = 1000
        '
        'tmrCleanTemp
        '
        Me.tmrCleanTemp.Interval = 3000
        '
        'tmrCheckUpdate
        '
        Me.tmrCheckUpdate.Interval = 30000
        '
        'DocumentClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 561)
        Me.Controls.Add(Me.xrpFileHdsRemoti)
        Me.Controls.Add(Me.xrpDocumenti)
        Me.Controls.Add(Me.xtcView)
        Me.Controls.Add(Me.xcbMain)
        Me.Controls.Add(Me.xdpMain)
        Me.Controls.Add(Me.ximTB)
        Me.MinimumSize = New System.Drawing.Size(600, 600)
        Me.Name = "DocumentClient"
        Me.Opacity = 0
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Client .NET"
        CType(Me.ximTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xcbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xdpMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xtcView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xrpDocumenti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xrpFileHdsRemoti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#Region "Funzioni DcNet"
    Private Sub CaricaListaFileHds()
        With xrpFileHdsRemoti
            .SuspendLayout()

            'Svuoto la lista degli filehds remoti
            .Records.DeleteAll()

            'Repopolo l'elenco dei filehds remoti
            Call .Populate()
            Dim NodoMyHds As String = "Remote Hds"
            Dim hdsfiltrato As String
            With xcbMain(enmCommandBars.ccb_Strumenti)
                hdsfiltrato = CType(.FindControl(XTPControlType.xtpControlComboBox, enmToolsID.tid_VelviDor_Combo_Hds), CommandBarComboBox).Text
                Dim cmbUtenteFiltro As CommandBarComboBox
                Dim utentefiltrato As String
                cmbUtenteFiltro = CType(.FindControl(XTPControlType.xtpControlComboBox, enmToolsID.tid_VelviDor_Combo_Utente), CommandBarComboBox)
                ' A non-empty RHdsUtente setting overrides whatever the user combo shows.
                If My.ApplicationSettings.DcSettings.RHdsUtente = String.Empty Then
                    utentefiltrato = cmbUtenteFiltro.Text
                Else
                    utentefiltrato = My.ApplicationSettings.DcSettings.RHdsUtente

                End If

                Dim utenti As New Collection
                ' The first key is the localized placeholder hint in brackets. It stays first in
                ' the rebuilt user combo, and selecting it means "no user filter".
                utenti.Add("[" & pDsLocalize.GetEditHint(enmToolsID.tid_VelviDor_Combo_Utente) & "]", "[" & pDsLocalize.GetEditHint(enmToolsID.tid_VelviDor_Combo_Utente) & "]")
                ' Collection indexes start at 1, so Item(1) is the placeholder added just above.
                If utentefiltrato = utenti.Item(1).ToString Then
                    utentefiltrato = String.Empty
                End If
                If hdsfiltrato <> String.Empty Then
                    Try
                        Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(hdsfiltrato)
                        If di.Exists Then
                            Dim aryFi As IO.FileInfo() = di.GetFiles("*.hds")
                            For Each fifile As IO.FileInfo In aryFi
                                Dim dsnetfileini As New DsNetFileIni.DsFileIni
                                ' This is reset on every file because the same variable is
                                ' switched to "Stampa" further down for the print fields.
                                NodoMyHds = "Proprieta"
                                Dim utentefile As String = dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Utente")
                                ' Collection.Contains checks by key, so each user is added once.
                                ' Adding a duplicate key would throw.
                                If utenti.Contains(utentefile) = False Then
                                    utenti.Add(utentefile, utentefile)
                                End If
                                Dim OkFiltroOK As Boolean
                                If utentefiltrato <> String.Empty Then
                                    ' Case-insensitive match, so "Rossi" and "ROSSI" are treated
                                    ' as the same user.
                                    OkFiltroOK = (String.Compare(utentefiltrato, utentefile, True) = 0)
                                Else
                                    OkFiltroOK = True
                                End If
                                If OkFiltroOK Then
                                    Dim xrcr As ReportRecord = xrcAddRecord(xrpFileHdsRemoti.Records, Nothing)
                                    Call xrcAddItemText(xrcr, fifile.Name, 0, fifile.FullName, "%s")
                                    Call xrcAddItemText(xrcr, dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Id"), 0, Nothing, "%s")
                                    Call xrcAddItemText(xrcr, dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Utente"), 0, Nothing, "%s")
                                    Call xrcAddItemText(xrcr, dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Descrizione"), 0, Nothing, "%s")
                                    ' The cell shows the full date and time, while GroupCaption
                                    ' holds only the day. For example, all jobs from 2024/03/05
                                    ' fall under one group row.
                                    xrcAddItemDate(xrcr, dsnetfileini.ReadIniDate(fifile.FullName, NodoMyHds, "Data"), "%a %d/%m/%Y  %H:%M").GroupCaption = Format(dsnetfileini.ReadIniDate(fifile.FullName, NodoMyHds, "Data"), "yyyy/MM/dd")
                                    Call xrcAddItemText(xrcr, dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Sigla"), 0, Nothing, "%s")
                                    Call xrcAddItemText(xrcr, dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Ditta"), 0, Nothing, "%s")
                                    Call xrcAddItemText(xrcr, dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Suddivisione"), 0, Nothing, "%s")
                                    Call xrcAddItemText(xrcr, DescrizioneLingua(dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Lingua")), 0, Nothing, "%s")

                                    ' This must come after all "Proprieta" reads. The next file
                                    ' switches it back at the top of the loop.
                                    NodoMyHds = "Stampa"
                                    ' The print number is padded to two digits, so number 3 on
                                    ' printer "P1" becomes "03) P1".
                                    Call xrcAddItemText(xrcr, Format(dsnetfileini.ReadIniNumber(fifile.FullName, NodoMyHds, "Numero"), "00") & ") " & dsnetfileini.ReadIniString(fifile.FullName, NodoMyHds, "Stampante"), 0, Nothing, "%s")
                                End If

                            Next
                        Else
                            MessageBox.Show(pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonError.dslcme_PercorsoInesistente), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Catch ex As Exception
                        ' Records added before the exception stay in the list, and the user combo
                        ' is still rebuilt below.
                        MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
                ' The combo is rebuilt from the users found in the scanned files, placeholder
                ' first. With no folder set, only the placeholder remains.
                With cmbUtenteFiltro
                    .Clear()
                    For Each str As String In utenti
                        .AddItem(str)
                    Next
                End With
            End With
            Call xrcRefresh(xrpFileHdsRemoti)
            Call xrcCollapseGroupRow(xrpFileHdsRemoti)
            Call xrcAdjustAllColumns(xrpFileHdsRemoti)
            xrpFileHdsRemoti.ResumeLayout()
        End With
        Call SelectionChangedFileHds()
    End Sub

    Private Sub CaricaListaDcNetServer()
        Dim cbcServer As CommandBarComboBox = CType(xcbMain(enmCommandBars.ccb_Connetti).FindControl(XTPControlType.xtpControlComboBox, enmToolsID.tid_VelviDor_Combo_DcNetServers), CommandBarComboBox)
        cbcServer.Clear()
        Try

            Dim myXmlFile As String = My.ApplicationSettings.DcSettings.DirectorySetup & "\" & "dsnetservers.xml"
            Dim myXml As New XmlDocument
            Call myXml.Load(myXmlFile)
            ' This takes the last top-level node as the root, so a leading XML declaration is
            ' skipped.
            Dim RootNode As XmlNode = myXml.ChildNodes.Item(myXml.ChildNodes.Count - 1)
            For Each nodo As XmlNode In RootNode.ChildNodes
                cbcServer.AddItem(nodo.Name)
            Next
            ' The server combo is shown only if the file loaded and parsed. Any failure hides it.
            cbcServer.Visible = True
        Catch ex As Exception
            cbcServer.Visible = False
        End Try
    End Sub

    Private Sub ConnettiDsNet()
        Dim cbcServer As CommandBarComboBox = CType(xcbMain(enmCommandBars.ccb_Connetti).FindControl(XTPControlType.xtpControlComboBox, enmToolsID.tid_VelviDor_Combo_DcNetServers), CommandBarComboBox)
        Dim myXmlFile As String = My.ApplicationSettings.DcSettings.DirectorySetup & "\" & "dsnetservers.xml"
        ' With no server list, the combo text itself is used as the preview server URL.
        If Not IO.File.Exists(myXmlFile) Then
            My.ApplicationSettings.DcSettings.DsNetPreviewServerUrl = cbcServer.Text
            Call ConnettiFenroDor()
            Exit Sub
        End If
        Try
            Dim myXml As New XmlDocument
            Call myXml.Load(myXmlFile)
            Dim RootNode As XmlNode = myXml.ChildNodes.Item(myXml.ChildNodes.Count - 1)
            For Each nodo As XmlNode In RootNode.ChildNodes
                If nodo.Name = cbcServer.Text Then
                    ' An entry needs a non-empty Ip and a non-zero Port. A missing attribute or a
                    ' non-numeric Port throws into the empty Catch, and the stored address is left
                    ' unchanged.
                    If nodo.Attributes("Ip").Value <> String.Empty AndAlso CInt(nodo.Attributes("Port").Value) <> 0 Then
                        My.ApplicationSettings.DcSettings.IndirizzoRemoto = nodo.Attributes("Ip").Value
                        My.ApplicationSettings.DcSettings.PortaRemota = CInt(nodo.Attributes("Port").Value)
                        ' Address and port are already stored when Disconnetti runs.
                        Call mDcTcp.Disconnetti()
                        tmrConnection.Interval = 3000
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Function DescrizioneLingua(ByVal Lingua As String) As String
        Dim uLingua As Integer
        ' Accepts either a numeric code 0–4 or a two-letter code. Anything else, including an
        ' empty value, returns "Sconosiuto" followed by the raw value.
        If Integer.TryParse(Lingua, uLingua) Then
            Select Case uLingua
                Case 0
                    Return "Italiano"
                Case 1
                    Return "Inglese"
                Case 2
                    Return "Francese"
                Case 3
                    Return "Tedesco"
                Case 4
                    Return "Rumeno"
                Case Else
                    Return "Sconosiuto " & Lingua
            End Select
        Else
            Select Case UCase(Lingua)
                Case "IT"
                    Return "Italiano"
                Case "IN"
                    Return "Inglese"
                Case "FR"
                    Return "Francese"
                Case "TE"
                    Return "Tedesco"
                Case "RU"
                    Return "Rumeno"
                Case Else
                    Return "Sconosiuto " & Lingua
            End Select
        End If

    End Function

#End Region


#Region "Clean Temp"
    Private Sub bwCleanTemp_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwCleanTemp.DoWork
        Try
            ' Only *.tmp files directly in the user's temp folder are targeted, not subfolders.
            Dim tmp() As String = IO.Directory.GetFiles(IO.Path.GetTempPath, "*.tmp", SearchOption.TopDirectoryOnly)
            For Each f As String In tmp
                ' A file that can't be deleted, for example because it is in use, is skipped
                ' without stopping the rest.
                Try
                    IO.File.Delete(f)
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region


    Private Sub tmrCleanTemp_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCleanTemp.Tick
        ' The timer is disabled first so the cleanup runs once. RunWorkerAsync throws if the
        ' worker is still busy.
        tmrCleanTemp.Enabled = False
        bwCleanTemp.RunWorkerAsync()
    End Sub

    Private Sub tmrCheckUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckUpdate.Tick
        ' Disabled before checking, so the update check happens only once per enable.
        tmrCheckUpdate.Enabled = False
        frmWebUpdate.CheckUpdate()
    End Sub


#Region "Gestione SignalR"

    Private Sub StatoConnessioneFenroDor(FenroDorInfo As VelviDor.SignalR.Models.FenroDorInfo)
        If FenroDorInfo.Connesso Then
            tmrAniRete.Enabled = True
            Call AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Connesso)

            Call AggiornaMessaggio(enmStatusBarMessagesID.sbmid_Pronto)
        Else
            Call AggiornaIconaConnessione(enmStatusBarToolsID.sbtid_Rete_Attivita_Connesso)
            Call AggiornaMessaggio(enmStatusBarMessagesID.sbmid_ConnessoAdHub)
        End If
    End Sub

#End Region

End Class
