' Applies the saved look to the window's controls, answers the command bar's commands, and fills
' and filters its two lists. ApplyVisualTheme reads the theme, icon size and text-label settings
' and pushes them to the command bars, docking pane, tab control, both report controls and the
' property grid. The Execute handler dispatches on the clicked control's Id. Many of its cases
' write a setting and then call ApplyVisualTheme, while others reload a list or show a pane.
' Throughout, tab index 0 stands for the documents report (xrpDocumenti) with toolbar xcbMain(2),
' and any other index stands for xrpFileHdsRemoti with toolbar xcbMain(3). CaricaListaDocumenti
' rebuilds the document rows and the mDocumenti/mHdsRecords lookups, and the key-down handler
' re-sorts the server combo from mListaServerCompleta.
Partial Public Class DocumentClient
    Inherits Form


#Region "Gestione DockingPane"
    ''' <summary>
    ''' Every setting change made in xcbMain_Execute ends here, so this method both restyles the
    ''' controls and re-checks the theme, icon and text-label menu entries to match the settings.
    ''' Applying a setting and calling this again gives the same result each time.
    ''' </summary>
    Public Sub ApplyVisualTheme()
        ' Reused for the theme popup and then the icon popup, and cleared after each loop.
        Dim cmbp As XtremeCommandBars.CommandBarPopup
        Dim etidTema As enmToolsID
        Dim etidIcone As enmToolsID

        ' A theme not listed here leaves etidTema at its default and leaves the tab, pane, report and
        ' grid styles unchanged. Only the command bars take the new theme.
        Select Case My.ApplicationSettings.DcSettings.UI_VisualTheme

            ' Each case sets the menu Id to check plus matching styles for the tab control,
            ' docking pane, both reports and the property grid. The two reports always get the
            ' same column style.
            Case XtremeCommandBars.XTPVisualTheme.xtpThemeNativeWinXP
                etidTema = enmToolsID.tid_ToolBar_Theme_NativeWinXp
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPageFlat
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeNativeWinXP
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnFlat
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnFlat
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeNativeWinXP

            ' Office2000 pairs the flat tabs with the gripper docking theme and the simple
            ' property-grid theme.
            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2000
                etidTema = enmToolsID.tid_ToolBar_Theme_Office2000
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPageFlat
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeGrippered
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnShaded
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnShaded
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeSimple

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOfficeXP
                etidTema = enmToolsID.tid_ToolBar_Theme_OfficeXp
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPageFlat
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeOffice
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnShaded
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnShaded
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOfficeXP

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2003
                etidTema = enmToolsID.tid_ToolBar_Theme_Office2003
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPage2003
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeOffice2003
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2003
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2003
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOffice2003

            ' Office2007 and Ribbon share every control style and differ only in the menu entry
            ' that gets checked.
            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2007
                etidTema = enmToolsID.tid_ToolBar_Theme_Office2007
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPage2007
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeOffice2007
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2007
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2007
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOffice2007

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeRibbon
                etidTema = enmToolsID.tid_ToolBar_Theme_Ribbon
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPage2007
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeOffice2007
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2007
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2007
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOffice2007

            ' Whidbey uses flat tabs like the older themes but takes its report column style from
            ' Office2003.
            Case XtremeCommandBars.XTPVisualTheme.xtpThemeWhidbey
                etidTema = enmToolsID.tid_ToolBar_Theme_Whidbey
                xtcView.Appearance = XtremeSuiteControls.XTPTabAppearanceStyle.xtpTabAppearancePropertyPageFlat
                xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.ThemeWhidbey
                xrpDocumenti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2003
                xrpFileHdsRemoti.PaintManager.ColumnStyle = XtremeReportControl.XTPReportColumnStyle.xtpColumnOffice2003
                frmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeWhidbey

        End Select

        ' Only 16, 24 and 32 map to a menu entry. Any other size is still applied to the bars, but
        ' etidIcone keeps its default, so no icon entry may appear checked.
        Select Case My.ApplicationSettings.DcSettings.UI_IconSize
            ' The setting is a pixel size: 24, for example, selects the "Normali" entry, which the
            ' Execute handler maps back to 24.
            Case 16
                etidIcone = enmToolsID.tid_ToolBar_Icone_Piccole
            Case 24
                etidIcone = enmToolsID.tid_ToolBar_Icone_Normali
            Case 32
                etidIcone = enmToolsID.tid_ToolBar_Icone_Grandi
        End Select

        With xcbMain
            ' The command bars take the setting value directly rather than the mapped menu Id.
            ' This is why any theme value reaches them.
            .VisualTheme = My.ApplicationSettings.DcSettings.UI_VisualTheme
            ' Width and height both come from the single UI_IconSize value, so icons are always
            ' square.
            .Options.SetIconSize(True, My.ApplicationSettings.DcSettings.UI_IconSize, My.ApplicationSettings.DcSettings.UI_IconSize)
            .Options.ShowTextBelowIcons = My.ApplicationSettings.DcSettings.UI_ShowTextBelowIcons
            ' Called after the theme, icon size and label options are set on xcbMain, so it runs
            ' with the new values in place.
            AdjustButtonStyle(xcbMain)

            ' tema
            cmbp = .FindControl(XtremeCommandBars.XTPControlType.xtpControlPopup, enmToolsID.tid_ToolBar_Theme, False, True)
            ' FindControl must find the popup; cmbp is used without a check. Exactly one entry
            ' ends up checked, the one whose Id equals etidTema.
            For Each cbc As XtremeCommandBars.CommandBarControl In cmbp.CommandBar.Controls
                cbc.Checked = (cbc.Id = CInt(etidTema))
            Next
            ' The popup reference is released before the variable is reused for the icon popup.
            cmbp = Nothing

            ' icone
            cmbp = .FindControl(XtremeCommandBars.XTPControlType.xtpControlPopup, enmToolsID.tid_ToolBar_Icone, False, True)
            ' The icon popup must also exist, because FindControl's result is used without a
            ' check. Its entries are checked against etidIcone in the same way.
            For Each cbc As XtremeCommandBars.CommandBarControl In cmbp.CommandBar.Controls
                cbc.Checked = (cbc.Id = CInt(etidIcone))
            Next
            cmbp = Nothing

            ' testo sotto icone
            .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_ToolBar_EtichetteTesto, False, True).Checked = My.ApplicationSettings.DcSettings.UI_ShowTextBelowIcons

            ' Lays the bars out again after the icon size and label option change, which in turn
            ' raises ResizeClient to reposition the tab and reports.
            .RecalcLayout()
        End With

    End Sub

    ''' <summary>
    ''' Dispatches on the clicked control's Id, which is compared with enmToolsID members. Ids that
    ''' match no case do nothing.
    ''' </summary>
    Private Sub xcbMain_Execute(ByVal sender As Object, ByVal e As AxXtremeCommandBars._DCommandBarsEvents_ExecuteEvent) Handles xcbMain.Execute
        Dim cbc As XtremeCommandBars.CommandBarControl
        cbc = e.control
        Select Case cbc.Id

            ' Elenco dei file remoti
            Case enmToolsID.tid_Strumenti_FenroDor_Documento_Visualizza
                ' Needs a focused row. The Visualizza button is enabled only while
                ' SelectionChangedDocumenti finds a valid one, and Item(0) is the Id column added
                ' first by CaricaListaDocumenti.
                VisualizzaDocumento(xrpDocumenti.FocusedRow.Record.Item(0).Tag.ToString)
            Case enmToolsID.tid_Strumenti_FenroDor_Documento_StampaHds
                StampaFileHds()

                ' Select All
            Case enmToolsID.tid_Elenco_SelezionaTutto
                ' The same tab test is used for select-all, delete and refresh: index 0 acts on
                ' the documents report, and any other tab acts on the HDS file list.
                If xtcView.Item(xtcView.SelectedItem).Index = 0 Then
                    SelezionaTutto()
                Else
                    SelezionaTuttoHds()
                End If

                ' Elimina
            Case enmToolsID.tid_Elenco_Elimina
                If xtcView.Item(xtcView.SelectedItem).Index = 0 Then
                    EliminaDocumenti()
                Else
                    EliminaFileHdsRemoti()
                End If

                ' Aggiorna
            Case enmToolsID.tid_Elenco_Aggiorna
                ' Carica i documenti nella struttura
                If xtcView.Item(xtcView.SelectedItem).Index = 0 Then
                    CaricaListaDocumenti()
                Else
                    CaricaListaFileHds()
                End If

                ' Opzioni
            Case enmToolsID.tid_VelviDor_Opzioni_Dc
                ' Only on OK are the settings read back and the connection remade. Cancel leaves
                ' both untouched.
                If frmOpzioni.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    My.SettingsManager.ImportXmlSettings(My.ApplicationSettings.DcSettings)
                    ConnettiFenroDor()
                End If
            Case enmToolsID.tid_VelviDor_Opzioni_Hds
                ' On OK the HDS paths the dialog saved are read back, as after the Options dialog.
                If frmOpzioniHds.ShowDialog() = Windows.Forms.DialogResult.OK Then My.SettingsManager.ImportXmlSettings(My.ApplicationSettings.DcSettings)
                ' This call sits outside the single-line If, so the HDS paths are reloaded however
                ' the dialog was closed.
                CaricaPercorsiHds()

                ' ListBox Eventi
                ' ListBox Dettagli
                ' Visualizza proprieta
            Case enmToolsID.tid_Visualizza_Proprieta, enmToolsID.tid_Visualizza_Corpo, enmToolsID.tid_Visualizza_Script, enmToolsID.tid_Visualizza_WebUpdate
                ' The command Id is passed as the pane Id, so each of these four panes must be
                ' created with the same Id as its menu command.
                xdpMain.ShowPane(cbc.Id)
                xdpMain.RecalcLayout()

                ' Accoda
            Case enmToolsID.tid_VelviDor_Combo_Hds, enmToolsID.tid_VelviDor_Combo_Utente    ' Cartella HDS massivo
                ' A change in either HDS combo reloads the HDS file list with the new selection.
                CaricaListaFileHds()

                ' Connetti DsNet
            Case enmToolsID.tid_VelviDor_Combo_DcNetServers
                ' Choosing an entry in the server combo starts the connection. Typing in it is
                ' handled separately in xcbMain_CommandBarKeyDown.
                ConnettiDsNet()

                ' Minimizza nella tray
            Case enmToolsID.tid_Strumenti_VelviDor_MinimizzaInTray
                ' Only hides the form; it stays loaded and the tray icon brings it back.
                Me.Hide()

            ' Each icon-size entry stores a pixel size, and ApplyVisualTheme then resizes the bars
            ' and moves the check mark to this entry.
            Case enmToolsID.tid_ToolBar_Icone_Piccole
                My.ApplicationSettings.DcSettings.UI_IconSize = 16
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Icone_Normali
                My.ApplicationSettings.DcSettings.UI_IconSize = 24
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Icone_Grandi
                My.ApplicationSettings.DcSettings.UI_IconSize = 32
                ApplyVisualTheme()

            ' Each theme entry stores its XTPVisualTheme value. ApplyVisualTheme maps it back to
            ' this same menu Id, so the clicked entry ends up checked.
            Case enmToolsID.tid_ToolBar_Theme_NativeWinXp
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeNativeWinXP
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Theme_Office2000
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2000
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Theme_OfficeXp
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeOfficeXP
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Theme_Office2003
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2003
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Theme_Office2007
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2007
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Theme_Ribbon
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeRibbon
                ApplyVisualTheme()
            Case enmToolsID.tid_ToolBar_Theme_Whidbey
                My.ApplicationSettings.DcSettings.UI_VisualTheme = XtremeCommandBars.XTPVisualTheme.xtpThemeWhidbey
                ApplyVisualTheme()

            Case enmToolsID.tid_ToolBar_EtichetteTesto
                ' At this point cbc.Checked still shows the old state. If it was checked, the
                ' setting becomes False, and ApplyVisualTheme then unchecks the button from the
                ' new setting.
                My.ApplicationSettings.DcSettings.UI_ShowTextBelowIcons = Not cbc.Checked
                ApplyVisualTheme()

            Case enmToolsID.tid_Trasmissione_Annulla_Anteprima
                ' Marks the cancel control and raises the cancel flag on the TCP receiver before
                ' asking the other channel to cancel.
                mcbcAnnullaRicezione.Checked = True
                ' Annulla la ricezione
                mDcTcp.AnnullaRicezioneDcumento = True
                ' Waits at most 250 ms for the cancel task on the UI thread. The Boolean result of
                ' Wait is ignored, so execution moves on whether or not the task finished.
                mSignalRManager.AnnullaRicezioneDcumenti().Wait(250)


        End Select
        cbc = Nothing
    End Sub

    ''' <summary>
    ''' The event reports the free client rectangle as edges. Left 0, top 60, right 800 and bottom
    ''' 600, for example, give a tab of 800 x 540 at (0, 60).
    ''' </summary>
    Private Sub xcbMain_ResizeClient(ByVal sender As Object, ByVal e As AxXtremeCommandBars._DCommandBarsEvents_ResizeClientEvent) Handles xcbMain.ResizeClient
        With xtcView
            .Location = New Point(e.left, e.top)
            .Size = New Size(e.right - e.left, e.bottom - e.top)

            ' Both report controls fill the same client area of the tab; the tab handler keeps
            ' only one visible.
            xrpDocumenti.Location = New Point(.ClientLeft, .ClientTop)
            xrpDocumenti.Size = New Size(.ClientWidth, .ClientHeight)

            xrpFileHdsRemoti.Location = New Point(.ClientLeft, .ClientTop)
            xrpFileHdsRemoti.Size = New Size(.ClientWidth, .ClientHeight)

            ' Both reports are repainted, including the hidden one, so each shows the new size
            ' when its tab is selected.
            xrpDocumenti.Refresh()
            xrpFileHdsRemoti.Refresh()
        End With
    End Sub


    ''' <summary>
    ''' Gestisce la visualizzazione della toolbar del tab selezionato attivo.
    ''' </summary>
    Private Sub xtcView_SelectedChanged(ByVal sender As Object, ByVal e As AxXtremeSuiteControls._DTabControlEvents_SelectedChangedEvent) Handles xtcView.SelectedChanged
        ' Both reports and both toolbars are hidden first so that exactly one pair is visible
        ' after the branch.
        xrpDocumenti.Visible = False
        xrpFileHdsRemoti.Visible = False
        xcbMain(2).Visible = False
        xcbMain(3).Visible = False
        If e.item.Index = 0 Then
            xcbMain(2).Visible = True
            xrpDocumenti.Visible = True
            ' The properties pane can be used only while the documents tab is active.
            xdpMain.FindPane(enmToolsID.tid_Visualizza_Proprieta).Enabled = XtremeDockingPane.DockingPaneEnableOptions.DockingPaneEnabled
            ' Refreshes the document buttons and detail panes for whatever row has focus in the
            ' report now shown.
            SelectionChangedDocumenti()
        Else
            xcbMain(3).Visible = True
            xrpFileHdsRemoti.Visible = True
            xdpMain.FindPane(enmToolsID.tid_Visualizza_Proprieta).Enabled = XtremeDockingPane.DockingPaneEnableOptions.DockingPaneDisabled
            ' Updates the HDS toolbar state for the file list that has just been shown.
            SelectionChangedFileHds()
        End If
    End Sub


#End Region

#Region "Gestione XTrCtrl Documenti"

    ' Carica un documento Hds e lo aggiunge alla collezione dei documenti
    Private Function CaricaDocumentoHds(ByVal FileHds As String) As DsNetDocumenti.DsDocAnteprima
        ' Wraps the path in a FileInfo and defers to the FileInfo overload, so both overloads
        ' return the same result.
        Dim fileHdsInfo As IO.FileInfo

        fileHdsInfo = New IO.FileInfo(FileHds)
        CaricaDocumentoHds = CaricaDocumentoHds(fileHdsInfo)

    End Function

    ''' <summary>
    ''' Returns Nothing when the file does not exist or fails to load. A loaded document is stored
    ''' in mDocumenti under its Proprieta.Id only if that key is absent, so with a duplicate Id the
    ''' new object is returned but the stored one stays.
    ''' </summary>
    Private Function CaricaDocumentoHds(ByVal FileHds As IO.FileInfo) As DsNetDocumenti.DsDocAnteprima
        Dim msgMessaggio As String
        Dim sarrParametri() As String
        Dim doc As DsNetDocumenti.DsDocAnteprima

        If FileHds.Exists Then
            Try
                doc = pDsDocumenti.NuovoDocumentoAnteprima
                With doc
                    '#------ carica il documento e lo aggiunge alla lista
                    .Carica(FileHds.DirectoryName, FileHds.Name)
                    If Not mDocumenti.Contains(.Proprieta.Id) Then
                        mDocumenti.Add(doc, .Proprieta.Id)
                    End If

                End With
                CaricaDocumentoHds = doc
            Catch ex As Exception

                ' Any exception from creating or loading the document offers to delete the file.
                ' OK deletes it and confirms, while an error during the delete is shown in its own
                ' message box. Nothing is rethrown.
                msgMessaggio = "str_EliminareFileDanneggato"
                sarrParametri = New String() {FileHds.Name}
                Try
                    If MessageBox.Show(pDsLocalize.GetDescription(msgMessaggio, sarrParametri), _
                                        My.Application.Info.Title, _
                                        System.Windows.Forms.MessageBoxButtons.OKCancel, _
                                         MessageBoxIcon.Error) = Windows.Forms.DialogResult.OK Then
                        IO.File.Delete(FileHds.FullName)
                        MessageBox.Show(pDsLocalize.GetDescription("str_FileEliminato", sarrParametri), _
                                        My.Application.Info.Title, _
                                        System.Windows.Forms.MessageBoxButtons.OK, _
                                         MessageBoxIcon.Information)
                    End If
                Catch s As Exception
                    MessageBox.Show(s.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End Try
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the documents report from the *.dsa files in DirectoryDocumenti. Each file's Id,
    ''' Descrizione and Data are read from its "Proprieta" section. The mDocumenti collection is
    ''' emptied here, and mHdsRecords is refilled with Id-to-row entries.
    ''' </summary>
    Private Sub CaricaListaDocumenti()
        Dim fileDsa As IO.FileInfo
        Dim msgMessaggio As String
        Dim sarrParametri() As String

        Dim id, descr As String
        Dim data As Date
        Dim xrcr As XtremeReportControl.ReportRecord
        Dim xrcrs As XtremeReportControl.ReportRecords


        With xrpDocumenti
            ' Layout stays suspended until ResumeLayout at the end, after every row is added and
            ' the columns are adjusted.
            .SuspendLayout()
            .Records.DeleteAll()
            ' Populate after DeleteAll makes the report show empty while the files are read.
            .Populate()
            mDocumenti.Clear()
            mHdsRecords.Clear()
            Dim Dir As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(My.ApplicationSettings.DcSettings.DirectoryDocumenti)

            ' One ini reader serves every file in the loop.
            Dim ini As DsNetFileIni.DsFileIni = New DsNetFileIni.DsFileIniClass

            For Each fileDsa In Dir.GetFiles("*.dsa")
                ' An error on one file is handled inside the loop, so the remaining files are
                ' still listed.
                Try
                    xrcrs = xrpDocumenti.Records
                    id = ini.ReadIniString(fileDsa.FullName, "Proprieta", "Id")
                    descr = ini.ReadIniString(fileDsa.FullName, "Proprieta", "Descrizione")
                    data = ini.ReadIniDate(fileDsa.FullName, "Proprieta", "Data")
                    ' The record is appended to the report's own Records collection.
                    xrcr = xrcAddRecord(xrcrs, Nothing)

                    ' The row carries the full path of its .dsa file.
                    xrcr.Tag = fileDsa.FullName

                    ' The Id is added first and so becomes item 0, which the Visualizza command
                    ' reads through Item(0).Tag.
                    xrcAddItemText(xrcr, id, 0, id)
                    xrcAddItemText(xrcr, descr)
                    xrcAddItemDate(xrcr, data)
                    ' Lets a row be found later from a document Id.
                    mHdsRecords.Add(id, xrcr)

                Catch ex As Exception

                    ' Same prompt-and-delete handling as in CaricaDocumentoHds, here applied to
                    ' the .dsa file whose row failed to load.
                    msgMessaggio = "str_EliminareFileDanneggato"
                    sarrParametri = New String() {fileDsa.Name}
                    Try
                        If MessageBox.Show(pDsLocalize.GetDescription(msgMessaggio, sarrParametri), _
                                            My.Application.Info.Title, _
                                            System.Windows.Forms.MessageBoxButtons.OKCancel, _
                                             MessageBoxIcon.Error) = Windows.Forms.DialogResult.OK Then

                            IO.File.Delete(fileDsa.DirectoryName & "\\" & fileDsa.Name)
                            MessageBox.Show(pDsLocalize.GetDescription("str_FileEliminato", sarrParametri), _
                                            My.Application.Info.Title, _
                                            System.Windows.Forms.MessageBoxButtons.OK, _
                                             MessageBoxIcon.Information)
                        End If
                    Catch s As Exception
                        MessageBox.Show(s.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                End Try
            Next
        End With

        ' Refreshing, collapsing group rows and fitting the columns happen once, after all files
        ' are added.
        xrcRefresh(xrpDocumenti)
        xrcCollapseGroupRow(xrpDocumenti)
        xrcAdjustAllColumns(xrpDocumenti)

        xrpDocumenti.ResumeLayout()
        ' Sets the document buttons and detail panes from whatever row has focus after the reload.
        SelectionChangedDocumenti()
    End Sub

    ' Gestisce la messa in attivita delle icone della toolbar in base al documento selezionato
    Private Sub SelectionChangedDocumenti()
        ' A valid focused row enables delete and view and loads its details. Without one, the
        ' properties, body and script panes are cleared and both buttons are disabled.
        If xrcIsValidFocusedRow(xrpDocumenti) Then
            ' Carica le proprieta del Documento
            VisualizzaDatiDocumento()
            ' xcbMain(2) is the toolbar shown for tab index 0, the documents tab.
            With xcbMain(2)
                ' Elimina il documento
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Elenco_Elimina).Enabled = True
                ' Visualizza file HDS
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Strumenti_FenroDor_Documento_Visualizza).Enabled = True
            End With
        Else
            ' Svuota gli eventi pannello proprieta
            ' Svuota il dettaglio corpo
            ' Svuota il dettaglio script
            frmProprieta.PulisciLayout()
            ' Clears the body and script panes alongside the properties pane, so no pane keeps
            ' data from a row that is gone.
            frmCorpo.PulisciCorpo()
            frmScript.PulisciScript()

            With xcbMain(2)
                ' Elimina il documento
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Elenco_Elimina).Enabled = False
                ' Visualizza file HDS
                .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Strumenti_FenroDor_Documento_Visualizza).Enabled = False
            End With
        End If
    End Sub


#End Region

#Region "Gestione tcp"

    ''' <summary>
    ''' Acts only when the selected control is the server combo. It re-sorts the combo's entries
    ''' from mListaServerCompleta as the user types.
    ''' </summary>
    Private Sub xcbMain_CommandBarKeyDown(ByVal sender As Object, ByVal e As AxXtremeCommandBars._DCommandBarsEvents_CommandBarKeyDownEvent) Handles xcbMain.CommandBarKeyDown
        Try
            Dim cbcSel As XtremeCommandBars.CommandBarControl = CType(e.commandBar, XtremeCommandBars.CommandBar).SelectedControl
            If cbcSel Is Nothing Then Return

            ' Key presses on any other command-bar control fall through untouched.
            If cbcSel.Id = enmToolsID.tid_VelviDor_Combo_DcNetServers Then

                Dim cbcCombo = CType(cbcSel, XtremeCommandBars.CommandBarComboBox)

                If e.keyCode = Keys.Enter Then
                    ' Enter confirms the trimmed text only if it exactly matches an entry in the
                    ' full list. Setting keyCode to 0 then consumes the key, while unmatched text
                    ' leaves the current selection as it was.
                    Dim selUrl = cbcCombo.Text.Trim()
                    If mListaServerCompleta.Contains(selUrl) Then
                        mServerSelezionatoAttuale = selUrl
                        Console.WriteLine("[Discovery Client] Server confermato con Invio: " & mServerSelezionatoAttuale)
                        e.keyCode = 0
                    End If
                    Return
                ElseIf e.keyCode = Keys.Left OrElse e.keyCode = Keys.Up OrElse _
                       e.keyCode = Keys.Right OrElse e.keyCode = Keys.Down Then
                    ' Ignoro le frecce
                    Return
                End If

                ' Costruisco la stringa nuova simulando l'evento
                ' In questa fase temporaneo non possiamo usare cbcCombo.Text perché potrebbe non essere ancora state aggiornata.
                Dim currentText As String = cbcCombo.Text

                If e.keyCode = Keys.Back Then
                    ' BackSpace
                    If currentText.Length > 0 Then
                        ' Backspace always removes the last character, wherever the caret is. For
                        ' example, "10.0" becomes "10.", and empty text stays empty.
                        currentText = currentText.Substring(0, currentText.Length - 1)
                    End If
                ElseIf e.keyCode = Keys.Delete Then
                    ' Delete
                    currentText = ""
                ElseIf e.keyCode >= Keys.Space Then
                    ' Caratteri normali: letters and digits are their own key codes; the numeric pad and
                    ' the punctuation of an address (the Oem keys, US names) are not.
                    Dim NewChar As String = Chr(e.keyCode).ToString()
                    ' Letters arrive as their capital key codes, so Keys.A (65) adds "A". The
                    ' search compares in lower case, so the filter is unaffected.
                    Select Case CType(e.keyCode, Keys)
                        ' Numeric-pad codes are offset from NumPad0: code 99, for example, gives
                        ' 99 - 96 = "3".
                        Case Keys.NumPad0 To Keys.NumPad9 : NewChar = CStr(e.keyCode - Keys.NumPad0)
                        ' Bit 1 of e.shift means Shift is down. With Shift the period and the
                        ' semicolon both become ":", and without it they become "." and ";".
                        Case Keys.OemPeriod, Keys.Decimal : NewChar = If((e.shift And 1) = 1, ":", ".")
                        Case Keys.OemSemicolon : NewChar = If((e.shift And 1) = 1, ":", ";")
                        Case Keys.OemQuestion, Keys.Divide : NewChar = "/"
                        Case Keys.OemMinus, Keys.Subtract : NewChar = "-"
                    End Select
                    currentText = currentText & NewChar
                Else
                    ' Keys.Control, Keys.Alt, e.keyCode = 27 (Esc), etc.
                    Return
                End If

                ' LOGICA DI RICERCA DINAMICA
                Dim searchCriteria = currentText.Trim().ToLower()

                ' Empty or blank text restores the full server list in its stored order and leaves
                ' the combo text empty.
                If String.IsNullOrEmpty(searchCriteria) Then
                    ' Se la stringa cercata è vuota, ripopolo con tutti gli URL
                    cbcCombo.Clear()
                    For Each fullUrl In mListaServerCompleta
                        cbcCombo.AddItem(fullUrl)
                    Next
                    cbcCombo.Text = ""
                    xcbMain.Refresh()
                    Return
                End If

                ' Ordina mettendo prima gli URL che contengono il testo cercato, poi in ordine alfabetico
                Dim filteredAndSortedUrls As List(Of String) = mListaServerCompleta _
                    .OrderByDescending(Function(url) url.ToLower().Contains(searchCriteria)) _
                    .ThenBy(Function(url) url) _
                    .ToList()

                ' AGGIORNAMENTO UI: Ripopolare il controllo con l'ordinamento
                cbcCombo.Clear()
                For Each fullUrl In filteredAndSortedUrls
                    cbcCombo.AddItem(fullUrl)
                Next

                ' Garantisce il mantenimento del testo digitato 
                cbcCombo.Text = currentText
                xcbMain.Refresh()

                Return

            End If
        Catch ex As Exception
            ' Errors are logged to the console and pDsLog and are never rethrown, so a failed
            ' keystroke leaves the combo as it was at the point of failure.
            Console.WriteLine("xcbMain_CommandBarKeyDown> Errore nell'ordinamento dinamico: " & ex.Message)
            pDsLog.EventoLog("xcbMain_CommandBarKeyDown> Exception", ex)
        End Try
    End Sub

#End Region

End Class
