' Builds the main window's interface: a menu bar, two top toolbars, a status bar, docking panes
' that host other forms, view tabs, and the columns of two report grids. InizializzaToolBar fills
' xcbMain first and then links xdpMain to it, so the bars and the panes must be built in that
' order. Several controls and status panes are kept in form fields such as mcbcAnnullaRicezione
' and msbpRicezione so other code can change them without looking them up. The two report methods
' follow the same steps: shared configuration, clearing the columns, adding columns, adding the
' header row, setting the sort and redrawing.
Imports XtremeCommandBars
Imports XtremeCommandBars.XTPCommandBarAnimation
Imports XtremeDockingPane.XTPDockingPaneAnimationType
Imports XtremeReportControl.XTPReportGridLines
Imports XtremeReportControl.XTPReportMergeStyle
Imports XtremeReportControl.XTPItemLayout
Imports XtremeReportControl.XTPReportSubListShowItemState
Imports XtremeReportControl.XTPScrollBarMode
Imports XtremeReportControl.XTPColumnSortDirection
Imports XtremeReportControl.XTPColumnIconAlignment
Imports XtremeReportControl.XTPItemMetricsMask
Imports VelviDor.ModGenerale
Imports System.IO
Imports Newtonsoft.Json
Imports System.Security.Policy

Partial Public Class DocumentClient
    Inherits System.Windows.Forms.Form

    Private Sub InizializzaToolBar()
        '
        With xcbMain
            ' The command bars and the docking pane load the same image list, so an icon ID used
            ' by a button or a pane caption points to the same picture in both.
            .Icons.AddIcons(ximTB.Icons)
            xdpMain.Icons.AddIcons(ximTB.Icons)
            '
            .DeleteAll()
            '
            .AddMenuBar(pDsLocalize.GetDescription(ModCommandBar.enmBarsID.bid_Menu))
            '
            With .Options
                .IconsWithShadow = True
                .ShowExpandButtonAlways = False
                .LargeIcons = True
                ' One size is set for small icons and one for large icons; because LargeIcons is
                ' True just above, the bars draw 24x24 images.
                .SetIconSize(False, 16, 16)
                .SetIconSize(True, 24, 24)
            End With
            '
            .PaintManager.EnableAnimation = True
            '
            With .ActiveMenuBar
                .Customizable = False
                .ShowGripper = False
            End With
            '
            With AddPopup(.ActiveMenuBar.Controls, ModCommandBar.enmMenuID.mid_Visualizza, False, XTPButtonStyle.xtpButtonAutomatic, False, True).CommandBar
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Visualizza_Proprieta, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Visualizza_Corpo, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Visualizza_Script, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                ' The WebUpdate menu entry appears only when the setting is on, but the WebUpdate
                ' pane is still created further down and starts closed.
                If My.ApplicationSettings.DcSettings.AttivaWebUpdate Then
                    AddButton(.Controls, ModCommandBar.enmToolsID.tid_Visualizza_WebUpdate, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                End If
                '
                With AddPopup(.Controls, ModCommandBar.enmToolsID.tid_ToolBar, True, XTPButtonStyle.xtpButtonAutomatic, False, True).CommandBar
                    With AddPopup(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme, False, XTPButtonStyle.xtpButtonAutomatic, False, True).CommandBar
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme_NativeWinXp, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme_Office2000, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme_OfficeXp, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme_Office2003, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme_Office2007, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Theme_Ribbon, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    End With
                    '
                    With AddPopup(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Icone, False, XTPButtonStyle.xtpButtonAutomatic, False, True).CommandBar
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Icone_Piccole, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Icone_Normali, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                        AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_Icone_Grandi, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    End With
                    '
                    AddButton(.Controls, ModCommandBar.enmToolsID.tid_ToolBar_EtichetteTesto, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                End With
            End With
            '
            With .Add(pDsLocalize.GetDescription(ModCommandBar.enmBarsID.bid_Anteprime), XTPBarPosition.xtpBarTop)
                .Customizable = False
                .Closeable = False
                .ShowGripper = False
                ' The docking flags make the bar span the full width of the window instead of
                ' wrapping onto more rows.
                .EnableDocking(XTPToolBarFlags.xtpFlagHideWrap Or XTPToolBarFlags.xtpFlagStretched)
                '
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Elenco_Aggiorna, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Elenco_SelezionaTutto, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Elenco_Elimina, False, XTPButtonStyle.xtpButtonAutomatic, False, False)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Strumenti_FenroDor_Documento_Visualizza, True, XTPButtonStyle.xtpButtonAutomatic, False, False)
                '
                With AddLabel(.Controls, ModCommandBar.enmToolsID.tid_None, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    .Flags = XTPControlFlags.xtpFlagControlStretched
                End With
                '
                With AddComboBox(.Controls, ModCommandBar.enmToolsID.tid_VelviDor_Combo_DcNetServers, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    ' The combo is 250 pixels wide and is set as a drop-down list, so users pick a
                    ' server from the list rather than typing one.
                    .Width = 250
                    .Style = XTPButtonStyle.xtpButtonCaption
                    .DropDownListStyle = True
                    .ThemedItems = True
                    .EditHint = "[" & pDsLocalize.GetEditHint(ModCommandBar.enmToolsID.tid_VelviDor_Combo_DcNetServers) & "]"
                    ' The combo starts hidden; it is shown once a server list loads below.
                    .Visible = False
                End With
                '
                If System.IO.File.Exists(My.ApplicationSettings.DcSettings.DirectorySetup & "\dsnetservers.xml") Then
                    CaricaListaDcNetServer()
                Else
                    CaricaHostFenroDorPreview()
                End If
                '
                mcbcAnnullaRicezione = AddButton(.Controls, ModCommandBar.enmToolsID.tid_Trasmissione_Annulla_Anteprima, True, XTPButtonStyle.xtpButtonAutomatic, False, False)
                '
                With AddButton(.Controls, ModCommandBar.enmToolsID.tid_VelviDor_Opzioni_Dc, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    .IconId = ModCommandBar.enmToolsID.tid_VelviDor_Opzioni_Hds
                End With
                '
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Strumenti_VelviDor_MinimizzaInTray, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
            End With
            '
            With .Add(pDsLocalize.GetDescription(ModCommandBar.enmBarsID.bid_RemoteHds), XTPBarPosition.xtpBarTop)
                .Customizable = False
                .Closeable = False
                .ShowGripper = False
                .Visible = False
                .EnableDocking(XTPToolBarFlags.xtpFlagHideWrap Or XTPToolBarFlags.xtpFlagStretched)
                '
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Elenco_Aggiorna, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Elenco_SelezionaTutto, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Elenco_Elimina, False, XTPButtonStyle.xtpButtonAutomatic, False, False)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Strumenti_FenroDor_Documento_StampaHds, True, XTPButtonStyle.xtpButtonAutomatic, False, False)
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Strumenti_FenroDor_Documento_Anteprima, False, XTPButtonStyle.xtpButtonAutomatic, False, False)
                '
                With AddComboBox(.Controls, ModCommandBar.enmToolsID.tid_VelviDor_Combo_Utente, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    .Width = 150
                    .AutoComplete = True
                    .Style = XTPButtonStyle.xtpButtonCaption
                    .DropDownListStyle = True
                    .ThemedItems = True
                    .EditHint = "[" & pDsLocalize.GetEditHint(ModCommandBar.enmToolsID.tid_VelviDor_Combo_Utente) & "]"
                End With
                '
                With AddComboBox(.Controls, ModCommandBar.enmToolsID.tid_VelviDor_Combo_Hds, False, XTPButtonStyle.xtpButtonAutomatic, False, True)
                    .Width = 150
                    .AutoComplete = True
                    .DropDownListStyle = True
                    .ThemedItems = True
                    .Style = XTPButtonStyle.xtpButtonCaption
                    .EditHint = pDsLocalize.GetEditHint(ModCommandBar.enmToolsID.tid_VelviDor_Combo_Hds)
                    .Flags = XTPControlFlags.xtpFlagControlStretched
                End With
                '
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_VelviDor_Opzioni_Hds, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
                '
                AddButton(.Controls, ModCommandBar.enmToolsID.tid_Strumenti_VelviDor_MinimizzaInTray, True, XTPButtonStyle.xtpButtonAutomatic, False, True)
            End With
            '
            With .KeyBindings
                ' Refresh
                .Add(ModCommandBar.enmShortCutKeyFunction.None, Keys.F5, ModCommandBar.enmToolsID.tid_Elenco_Aggiorna)
            End With
            '
            With .StatusBar
                .RemoveAll()
                '
                .Visible = True
                '
                .IdleText = pDsLocalize.GetDescription(ModCommandBar.enmStatusBarMessagesID.sbmid_Pronto)
            End With
            '
            msbpRicezione = ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_Rete_Ricezione, 22, XTPTextAlignment.xtpAlignLeft, XTPStatusPaneStyle.xtpStatusPaneNoBorders)
            ' The receive pane starts with the disconnected icon until network activity changes
            ' it.
            msbpRicezione.IconIndex = ModCommandBar.enmStatusBarToolsID.sbtid_Rete_Attivita_Disconnesso
            ' The messages pane has width 0 and the stretch style, so it takes all the width the
            ' fixed-size panes leave free.
            msbpMessaggi = ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_Idle, 0, XTPTextAlignment.xtpAlignLeft, XTPStatusPaneStyle.xtpStatusPaneStretch Or XTPStatusPaneStyle.xtpStatusPaneNoBorders)
            msbpMessaggi.Text = pDsLocalize.GetDescription(ModCommandBar.enmStatusBarMessagesID.sbmid_Pronto)
            ' The fixed-width panes show the licence and the local IP. The port and server name
            ' panes start empty.
            ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_Licenza, 224, XTPTextAlignment.xtpAlignCenter, XTPStatusPaneStyle.xtpStatusPaneNoBorders).Text = My.ApplicationSettings.DcSettings.Licenza.ToString()
            ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_IP, 90, XTPTextAlignment.xtpAlignCenter, XTPStatusPaneStyle.xtpStatusPaneNoBorders).Text = ModGenerale.LocalIp()
            ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_Porta, 30, XTPTextAlignment.xtpAlignCenter, XTPStatusPaneStyle.xtpStatusPaneNoBorders).Text = String.Empty
            ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_NomeServer, 160, XTPTextAlignment.xtpAlignCenter, XTPStatusPaneStyle.xtpStatusPaneNoBorders).Text = String.Empty

            ' The received and sent counters are stored in fields and start at "0", so they show a
            ' number before any traffic.
            msbpKbRicevuti = ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_KbRicevuti, 50, XTPTextAlignment.xtpAlignRight, XTPStatusPaneStyle.xtpStatusPaneNoBorders)
            msbpKbInviati = ModCommandBar.AddPane(.StatusBar, ModCommandBar.enmStatusBarPanesID.sbpid_KbInviati, 50, XTPTextAlignment.xtpAlignRight, XTPStatusPaneStyle.xtpStatusPaneNoBorders)
            msbpKbRicevuti.Text = "0"
            msbpKbInviati.Text = "0"
        End With
        '
        Dim mpProprieta As XtremeDockingPane.Pane
        ' The pane references are kept only in local variables, so they are set up fully inside
        ' this method.
        Dim mpCorpo As XtremeDockingPane.Pane
        Dim mpScript As XtremeDockingPane.Pane
        Dim mpWebUpdate As XtremeDockingPane.Pane
        '
        With xdpMain
            ' Linking the docking manager to the command bars lets the panes lay themselves out
            ' around the menu, the toolbars and the status bar.
            .SetCommandBars(xcbMain.GetDispatch)

            With .Options
                .ShowCaptionMaximizeButton = True
                .AlphaDockingContext = True
            End With
            '
            With .PaintManager
                .DrawCaptionIcon = True
                .DrawSingleTab = False
            End With
            '
            .PanelPaintManager.SetIconSize(24, 24)
            '
            mpProprieta = .CreatePane(ModDockingPaneControl.enmPanesID.pid_Proprieta, 210, 140, XtremeDockingPane.DockingDirection.xtpPaneDockRight, Nothing)
            mpCorpo = .CreatePane(ModDockingPaneControl.enmPanesID.pid_Corpo, 210, 140, XtremeDockingPane.DockingDirection.xtpPaneDockRight, mpProprieta)
            mpCorpo.AttachTo(mpProprieta)
            mpScript = .CreatePane(ModDockingPaneControl.enmPanesID.pid_Script, 210, 140, XtremeDockingPane.DockingDirection.xtpPaneDockRight, mpCorpo)
            mpScript.AttachTo(mpProprieta)
            mpWebUpdate = .CreatePane(ModDockingPaneControl.enmPanesID.pid_WebUpdate, 210, 140, XtremeDockingPane.DockingDirection.xtpPaneDockBottom, Nothing)
            ' Properties and Body start with Hidden set and WebUpdate starts closed, while Script
            ' is left as created.
            mpProprieta.Hidden = True
            mpCorpo.Hidden = True
            mpWebUpdate.Closed = True
        End With
        '
        With mpProprieta
            .Title = pDsLocalize.GetDescription(ModDockingPaneControl.enmPanesID.pid_Proprieta)
            ' Each pane hosts an existing form through its window handle. Reading Handle through
            ' My.Forms creates that form instance if it does not exist yet.
            .Handle = CInt(My.Forms.frmProprieta.Handle)
            .MinTrackSize.SetSize(150, 100)
        End With
        '
        With mpCorpo
            .Title = pDsLocalize.GetDescription(ModDockingPaneControl.enmPanesID.pid_Corpo)
            .Handle = CInt(My.Forms.frmCorpo.Handle)
            .MinTrackSize.SetSize(150, 100)
        End With
        '
        With mpScript
            .Title = pDsLocalize.GetDescription(ModDockingPaneControl.enmPanesID.pid_Script)
            .Handle = CInt(My.Forms.frmScript.Handle)
            .MinTrackSize.SetSize(150, 100)
        End With
        '
        With mpWebUpdate
            ' The WebUpdate form is localized before its title is set and its handle is taken, so
            ' its texts are already in place when it is shown inside the pane.
            My.Forms.frmWebUpdate.Localize()
            .Title = pDsLocalize.GetDescription(ModDockingPaneControl.enmPanesID.pid_WebUpdate)
            .Handle = CInt(My.Forms.frmWebUpdate.Handle)
            ' This pane has a larger minimum width (270) than the other panes (150).
            .MinTrackSize.SetSize(270, 100)
        End With
        '
        xdpMain.RecalcLayout()
    End Sub
    '
    Private Sub InizializzaTabs()
        '
        With xtcView
            ' The tab font is copied from the documents report caption font, so the tabs match the
            ' grid below them.
            .PaintManager.Font.Name = xrpDocumenti.PaintManager.CaptionFont.Name
            .PaintManager.Font.Size = xrpDocumenti.PaintManager.CaptionFont.Size
            '
            .InsertItem(0, pDsLocalize.GetDescription(enmViewTabsID.wtid_Anteprima), 0, 0)
            ' The remote Hds tab is added only when a debugger is attached, so in a normal run
            ' only the Preview tab exists at index 0.
            If Debugger.IsAttached Then
                .InsertItem(1, pDsLocalize.GetDescription(enmViewTabsID.wtid_RemoteHds), 1, 0)
            End If
        End With
        '
    End Sub
    '
    Private Sub InizializzaReportDocumenti()
        '
        xrcConfiguraListReport(xrpDocumenti)
        '
        With xrpDocumenti
            ' The group box and sub-item focus are turned off, and the columns are cleared, so
            ' calling this again does not add the same columns twice.
            .ShowGroupBox = False
            .FocusSubItems = False
            .Columns.DeleteAll()
            '
            xrcAddColumn(xrpDocumenti, enmReportDocumentiColumnsID.rcid_IdDocumento, blnVisible:=False)
            '
            xrcAddColumn(xrpDocumenti, enmReportDocumentiColumnsID.rcid_Descrizione)
            '
            xrcAddColumn(xrpDocumenti, enmReportDocumentiColumnsID.rcid_Data)
            '
            xrcAddHeaderRow(xrpDocumenti)
            '
            .SortOrder.Add(.Columns(enmReportDocumentiColumnsID.rcid_Data))
            '
            .SortOrder(0).SortAscending = False
            '
            .Redraw()
        End With
        '
    End Sub
    '
    Private Sub InizializzaReportFileHds()
        '
        xrcConfiguraListReport(xrpFileHdsRemoti)
        '
        With xrpFileHdsRemoti
            ' This is the same setup as the documents grid, but for the remote Hds file list.
            .ShowGroupBox = False
            .FocusSubItems = False
            .Columns.DeleteAll()
            '
            xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_File, blnVisible:=False)
            xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_IdDocumento, blnVisible:=False)
            xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Utente, blnVisible:=False)
            '
            xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Descrizione)
            xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Data)
            '
            With xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Sigla)
                .Alignment = XtremeReportControl.XTPColumnAlignment.xtpAlignmentCenter
            End With
            '
            With xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Ditta)
                .Alignment = XtremeReportControl.XTPColumnAlignment.xtpAlignmentCenter
            End With
            '
            With xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Suddivisione)
                .Alignment = XtremeReportControl.XTPColumnAlignment.xtpAlignmentCenter
            End With
            '
            With xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Lingua)
                .Alignment = XtremeReportControl.XTPColumnAlignment.xtpAlignmentCenter
            End With
            '
            xrcAddColumn(xrpFileHdsRemoti, enmReportFileHdsColumnsID.rcid_Stampante)
            '
            xrcAddHeaderRow(xrpFileHdsRemoti)
            '
            .SortOrder.Add(.Columns(enmReportFileHdsColumnsID.rcid_Ditta))
            '
            .Redraw()
        End With
        '
    End Sub
End Class
