' Displays a document as a series of vector page files in a drawing control, with a command bar
' for page navigation, zoom, printing, PDF export and copying the text of a clicked text frame.
' The page list lives in the thumbnails form: each list item carries its page file path in Tag,
' and that form is asked to show or refresh the current page. Pages come either all at once from
' the document folder, through a timer enabled by the constructor, or one at a time through
' NuovoFileVettoriale while a transmission is received. Zoom state is a mode plus a percentage;
' AggiornaZoom turns them into the control's picture size, and every zoom command, wheel event and
' resize ends up there.
Imports VelviDor.Anteprima.modCommandBar
Imports VelviDor.Anteprima.modGenerale
Imports BTIS.MetaDraw
Imports System.IO
Imports DsNetDocumenti

Public Class frmDocumento
    ''' <summary>
    ''' Navigation targets for VisualizzaPagina; a value it does not test leaves the target at page
    ''' 1.
    ''' </summary>
    Private Enum enmPagina
        pPrima
        pPrecedente
        pSuccessiva
        pUltima
        pSpecificata
    End Enum
    ''' <summary>
    ''' Strategies read by AggiornaZoom: zmNormal uses the stored percentage, the other three derive
    ''' a scale from the size of the drawing control.
    ''' </summary>
    Private Enum enmZoomModalita
        zmNormal
        zmFitToWindow
        zmFitToWindowHorizzontal
        zmFitToWindowVertical
    End Enum
#Region " Variabili Private "
    Private mblnInRicezione As Boolean 'Utilizzato durante la fase di ricezione della trasmissione. Quando la trasmissione è completata viene impostata a False.
    ''' <summary>
    ''' Path of the picture opened by ApriImmagine; emptied whenever that load fails or the file is
    ''' missing.
    ''' </summary>
    Private mstrNomeFile As String
    ''' <summary>
    ''' Current zoom as a whole percentage, shown in the zoom combo with a trailing %; ZoomValore
    ''' keeps it at 1 or more, but storing the result of a failed AggiornaZoom sets it to 0.
    ''' </summary>
    Private mintZoomValore As Integer
    ''' <summary>
    ''' Wheel movement counted while the view sits at a page edge: positive for wheel up at the top,
    ''' negative for wheel down at the bottom. tmrScrollPagina_Tick reads it and resets it.
    ''' </summary>
    Private mintDeltaScrolling As Integer
    ''' <summary>
    ''' Starts as fit-to-width, which ApplicaImpostazioniPredefinite confirms on load by executing
    ''' the matching button.
    ''' </summary>
    Private menmZoomModalita As enmZoomModalita = enmZoomModalita.zmFitToWindowHorizzontal
    ''' <summary>
    ''' Handles to controls created in InizializzaToolBar; they stay Nothing until Load runs it.
    ''' </summary>
    Private mcbcValoreZoom As XtremeCommandBars.CommandBarComboBox
    Private mcbcPaginaCorrente As XtremeCommandBars.CommandBarEdit
    Private mcbcModificaTesto As XtremeCommandBars.CommandBarEdit
    Private msbpPosizioneMouse As XtremeCommandBars.StatusBarPane
    Private msbpMessaggi As XtremeCommandBars.StatusBarPane
    ''' <summary>
    ''' Gives the title and the page folder. FormClosed sets it to Nothing, and the loading and
    ''' page-adding methods test for that so they stop working on a closed form.
    ''' </summary>
    Private mobjDocumento As DsDocAnteprima
    ''' <summary>
    ''' Forms hosted in the two docking panes, created in the constructor and disposed in
    ''' FormClosed; the thumbnails form owns the page list used by navigation, loading and printing.
    ''' </summary>
    Private mfrmProprieta As frmProprieta
    Private mfrmMiniature As frmMiniature
    Private mPrinterSettings As Printing.PrinterSettings
    ''' <summary>
    ''' One instance shared by the print, dialog print and PDF commands.
    ''' </summary>
    Private mMetaDrawPrint As New MetaDrawPrint.DcMetaDrawPrint

    Friend Property NomeFile() As String
        Get
            NomeFile = mstrNomeFile
        End Get
        Set(ByVal Value As String)
            mstrNomeFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Loads mstrNomeFile as a single picture and picks the zoom from its shape. It executes the
    ''' toolbar button rather than setting the mode, so the check marks and the mode follow the same
    ''' path as a user click.
    ''' </summary>
    Friend Sub ApriImmagine()
        If My.Computer.FileSystem.FileExists(mstrNomeFile) Then
            Try
                Me.Cursor = Cursors.WaitCursor
                With Me.MetaDrawPro
                    .LoadPicture(mstrNomeFile)
                    .PictureChanged = False
                    ' A picture 3000 wide and 2000 high is wider than tall, so it is fitted to the
                    ' window height; a square or tall picture is fitted to the width.
                    If .PicWidth > .PicHeight Then
                        Me.xcbMain.FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_AdattaAltezza, False, True).Execute()
                    Else
                        Me.xcbMain.FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_AdattaLargezza, False, True).Execute()
                    End If
                End With
            Catch
                ' Any failure while loading or zooming lands here; after the message the form gets
                ' the same empty state as a missing file.
                MessageBox.Show(pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonError.dslcme_ErroreAperturaImmagine), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                With Me.MetaDrawPro
                    ' Clearing both the name and the control leaves no stale picture, and the zoom
                    ' is then recomputed for the empty page.
                    Me.NomeFile = String.Empty
                    .Clear()
                    .PictureChanged = False
                    Me.mintZoomValore = Me.AggiornaZoom
                End With
            Finally
                ' Restores the normal cursor on success and on failure alike.
                Me.Cursor = Cursors.Default
            End Try
        Else
            ' A missing file gets the same reset as a failed load, but shows no message.
            With Me.MetaDrawPro
                Me.NomeFile = String.Empty
                .Clear()
                .PictureChanged = False
                Me.mintZoomValore = Me.AggiornaZoom
            End With
        End If
    End Sub
#End Region

#Region " Inizializzazione del Command Bar "
    ''' <summary>
    ''' Builds the menu bar, the main toolbar with the zoom and page controls, the status bar panes
    ''' and two docking panes that host the properties and thumbnails forms. It must run before
    ''' anything reads mcbcValoreZoom, mcbcPaginaCorrente, mcbcModificaTesto or the status panes,
    ''' because those fields are assigned only here.
    ''' </summary>
    Private Sub InizializzaToolBar()
        Dim Popup As XtremeCommandBars.CommandBarPopup
        Dim Barra As XtremeCommandBars.CommandBar
        Dim Popup1 As XtremeCommandBars.CommandBarPopup
        Dim Pane As XtremeDockingPane.Pane
        Dim PaneMiniature As XtremeDockingPane.Pane
        Dim blnNoStampaPdf As Boolean
        Dim PaneStato As XtremeCommandBars.StatusBarPane

        'Inizializzo alcune macro variabili
        blnNoStampaPdf = Not (pWindowsVersion = modWindowVersion.enumWindowsVersion.wv_2022Server Or pWindowsVersion = modWindowVersion.enumWindowsVersion.wv_2019Server Or _
                  pWindowsVersion = modWindowVersion.enumWindowsVersion.wv_2016Server Or _
                  pWindowsVersion = modWindowVersion.enumWindowsVersion.wv_Ten Or pWindowsVersion = modWindowVersion.enumWindowsVersion.wv_Eleven Or pWindowsVersion = modWindowVersion.enumWindowsVersion.wv_Unknow)


        'Attribuisco gli indici alle condizioni (funzionano anche se non sono visibili nella toolbar)
        Me.xcbMain.Icons.AddIcons(Me.ximTB.Icons)
        Me.xdpMain.Icons.AddIcons(Me.ximTB.Icons)

        With xcbMain
            'Cancello tutte le barre
            .DeleteAll()

            'Aggiungo la barra menu personalizzata
            .AddMenuBar(pDsLocalize.GetDescription(enmBarsID.bid_Menu))

            'Definisco le opzioni generali dei command bar
            With .Options
                .IconsWithShadow = True
                .ShowExpandButtonAlways = False
                .LargeIcons = True
                .SetIconSize(False, 16, 16) 'Dimensione icone nella toolbar
                .SetIconSize(True, 24, 24)  'Dimensione icone nel menu
            End With

            'Abilito l'animazione (in alcuni casi è meglio togliere la proprietà)
            With .PaintManager
                .EnableAnimation = True
            End With

            'Modifico le proprietà della barra main (la prima - la principale)
            With .ActiveMenuBar
                .Customizable = False
                .ShowGripper = False
            End With

            'Visualizzazione dei menu nella command bar principale
            '-------File------
            Popup = AddPopup(.ActiveMenuBar.Controls, enmMenuID.mid_File)
            With Popup.CommandBar
                AddButton((.Controls), enmToolsID.tid_File_StampaDialogo, True)
                ' blnNoStampaPdf is True only when pWindowsVersion is none of the versions listed
                ' above, the unknown one included; only then is the PDF command added, here and on
                ' the toolbar.
                If blnNoStampaPdf Then
                    AddButton((.Controls), enmToolsID.tid_File_Pdf)
                End If

            End With

            '-------Visualizza------
            Popup1 = AddPopup(.ActiveMenuBar.Controls, enmMenuID.mid_Visualizza)
            With Popup1.CommandBar
                AddButton((.Controls), enmToolsID.tid_Visualizza_Pagine)
            End With

            'Utensili
            Barra = .Add(pDsLocalize.GetDescription(enmBarsID.bid_Main), XtremeCommandBars.XTPBarPosition.xtpBarTop)
            With Barra
                .Customizable = False
                .Closeable = False
                .ShowGripper = False
                .EnableDocking(XtremeCommandBars.XTPToolBarFlags.xtpFlagHideWrap Or XtremeCommandBars.XTPToolBarFlags.xtpFlagStretched)

                AddButton((.Controls), enmToolsID.tid_File_Stampa, True)
                If blnNoStampaPdf Then
                    AddButton((.Controls), enmToolsID.tid_File_Pdf)
                End If

                AddButton((.Controls), enmToolsID.tid_Zoom_In, True)

                ' The list runs from 1600% down to 25%. Typed values are not limited to these
                ' entries: ImpostaZoomManuale accepts any whole number from 1 to 1600.
                Me.mcbcValoreZoom = AddComboBox(.Controls, enmToolsID.tid_Zoom_Value)
                With Me.mcbcValoreZoom
                    .Width = 75
                    .EditStyle = XtremeCommandBars.XTPCommandBarEditStyle.xtpEditStyleCenter
                    .DropDownListStyle = True
                    .ThemedItems = True

                    .AddItem("1600%")
                    .AddItem("800%")
                    .AddItem("400%")
                    .AddItem("200%")
                    .AddItem("175%")
                    .AddItem("150%")
                    .AddItem("125%")
                    .AddItem("100%")
                    .AddItem("75%")
                    .AddItem("50%")
                    .AddItem("25%")
                End With

                AddButton((.Controls), enmToolsID.tid_Zoom_Out)

                AddButton((.Controls), enmToolsID.tid_Zoom_DimensioneReale, True)
                AddButton((.Controls), enmToolsID.tid_Zoom_AdattaFinestra)
                AddButton((.Controls), enmToolsID.tid_Zoom_AdattaLargezza)
                AddButton((.Controls), enmToolsID.tid_Zoom_AdattaAltezza)

                AddButton((.Controls), enmToolsID.tid_Pagina_Prima, True)
                AddButton((.Controls), enmToolsID.tid_Pagina_Precedente)
                ' Its Execute event reaches xcbMain_Execute, which hands its text to the
                ' thumbnails form to pick a page.
                Me.mcbcPaginaCorrente = AddEdit((.Controls), enmToolsID.tid_Pagina_Corrente, True)
                With Me.mcbcPaginaCorrente
                    .Width = 75
                    .EditStyle = XtremeCommandBars.XTPCommandBarEditStyle.xtpEditStyleCenter
                End With
                AddButton((.Controls), enmToolsID.tid_Pagina_Successiva)
                AddButton((.Controls), enmToolsID.tid_Pagina_Ultima)

                AddButton((.Controls), enmToolsID.tid_Modifica_CopiaTesto, True)
                ' Read-only box that MetaDrawPro_MouseUp fills with the text of a clicked text
                ' frame; the copy-text command puts its content on the clipboard.
                Me.mcbcModificaTesto = AddEdit((.Controls), enmToolsID.tid_Modifica_Testo)
                With mcbcModificaTesto
                    .EditHint = pDsLocalize.GetHint(enmToolsID.tid_Modifica_Testo)
                    .ReadOnly = True
                    .Flags = XtremeCommandBars.XTPControlFlags.xtpFlagControlStretched
                End With

                ' AddButton returns the new control, so its visibility is set in the same
                ' statement.
                AddButton((.Controls), enmToolsID.tid_Trasmissione_Annulla_Anteprima, True).Visible = False
            End With

            'Barra di stato
            With .StatusBar
                .RemoveAll()
                .Visible = True
                .IdleText = pDsLocalize.GetDescription(enmStatusBarMessagesID.sbmid_Pronto)
                'messaggi
                Me.msbpMessaggi = .AddPane(1)
                With Me.msbpMessaggi
                    .Style = XtremeCommandBars.XTPStatusPaneStyle.sbpsNormal Or XtremeCommandBars.XTPStatusPaneStyle.sbpsStretch
                    .Text = pDsLocalize.GetDescription(enmStatusBarMessagesID.sbmid_Pronto)
                    .Visible = True
                End With

                'interruttore notifiche di sistema nascoste
                PaneStato = .AddPane(59002)
                With PaneStato
                    .Width = 100
                    .Style = XtremeCommandBars.XTPStatusPaneStyle.sbpsNoBorders
                    .Visible = False
                End With

                'Indicatore posizione mouse
                Me.msbpPosizioneMouse = .AddPane(59001)
                With Me.msbpPosizioneMouse
                    .IconIndex = 59001
                    .Width = 115
                    .Text = " X: 2002 - Y: 2500"
                    .Visible = True
                End With

                'Indicatore Num Lock - CAPS Lock - Scroll Lock
                .AddPane(59137)
                .AddPane(59138)
                .AddPane(59139)
            End With
        End With

        'Aggiungo il docking pane
        With xdpMain
            'Imposto i titoli degli indicatori
            .SetCommandBars(Me.xcbMain.GetDispatch())
            .Options.ShowCaptionMaximizeButton = True
            .Options.AlphaDockingContext = True
            .PaintManager.DrawCaptionIcon = True
            .PaintManager.DrawSingleTab = False
            .PanelPaintManager.SetIconSize(24, 24)
            'Aggiungo i pane
            PaneMiniature = .CreatePane(modDockingPaneControl.enmPanesID.pid_Pagine, 210, 140, XtremeDockingPane.DockingDirection.xtpPaneDockRight)
            Pane = .CreatePane(modDockingPaneControl.enmPanesID.pid_Proprieta, 210, 140, XtremeDockingPane.DockingDirection.xtpPaneDockRight, PaneMiniature)
            Pane.AttachTo(PaneMiniature)
        End With

        'Aggiungo le proprietà
        With Pane
            .Title = pDsLocalize.GetDescription(modDockingPaneControl.enmPanesID.pid_Proprieta)
            ' Each pane hosts an existing form through its window handle; reading Handle creates
            ' that form's window if it does not exist yet.
            .Handle = Me.mfrmProprieta.Handle.ToInt32
            .MinTrackSize.SetSize(150, 100)
            ' Both panes start closed; the pages command reopens the thumbnails pane through
            ' ShowPane in xcbMain_Execute.
            .Closed = True
        End With

        'Aggiungo il pane delle pagine
        With PaneMiniature
            .Title = pDsLocalize.GetDescription(modDockingPaneControl.enmPanesID.pid_Pagine)
            .Handle = Me.mfrmMiniature.Handle.ToInt32
            .MinTrackSize.SetSize(150, 100)
            .Closed = True
        End With

        Me.xdpMain.RecalcLayout()
    End Sub
    ''' <summary>
    ''' Stops the load timer so a pending tick cannot load into a closed form. It drops the document
    ''' so the loading loop and late page notifications stop at their Nothing checks, and it
    ''' disposes the two hosted forms created in the constructor.
    ''' </summary>
    Private Sub frmDocumento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.tmrCaricaDocumento.Enabled = False

        mobjDocumento = Nothing
        'Libera risorse
        mfrmProprieta.Dispose()
        mfrmMiniature.Dispose()
        Me.Dispose()

    End Sub
    ''' <summary>
    ''' While a transmission is being received, a close by the user only hides the form; closes for
    ''' any other reason go ahead.
    ''' </summary>
    Private Sub frmDocumento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Se la chiusura è causata dall'utente e il documento è in fase di ricezione nasconde la form.
        'La chiusura vera e propria verrà eseguita al termine della trasmissione
        If e.CloseReason = CloseReason.UserClosing Then
            If Me.mblnInRicezione Then
                e.Cancel = True
                Me.Hide()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Order matters here. The title needs Documento to be set before the form is shown, and the
    ''' command bar must exist before the theme restyles it. The default zoom executes a toolbar
    ''' button and resizes the picture, so it runs last, after the drawing control is configured.
    ''' </summary>
    Private Sub frmDocumento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.mobjDocumento.Proprieta.Descrizione
        Me.InizializzaToolBar()
        ApplyVisualTheme()
        Me.ConfiguraMetaDraw()
        Me.ApplicaImpostazioniPredefinite()
    End Sub
    ''' <summary>
    ''' Runs fit-to-width through the button's Execute so the button is checked along with the mode.
    ''' </summary>
    Private Sub ApplicaImpostazioniPredefinite()
        'Attivo la scalatura secondo lo schermo
        Me.xcbMain.FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_AdattaLargezza, False, True).Execute()
    End Sub
#End Region

    ''' <summary>
    ''' Resets the drawing control to an empty page of 37200 by 52620 units. AggiornaZoom takes
    ''' OrigWidth and OrigHeight as the page size, and the print commands compare them to choose
    ''' landscape, so with these values printing is portrait.
    ''' </summary>
    Private Sub ConfiguraMetaDraw()
        With MetaDrawPro
            .Clear()
            .PicWidth = 0
            .OrigWidth = 37200
            .OrigHeight = 52620
            .PicWidth = .OrigWidth
            .PicHeight = .OrigHeight
            .AutoScale = BTIS.MetaDraw.AutoScaleMode.mdScaleBoth
            .MarkerSize = 5
            .set_MarkerColor(MarkerType.mdMarkerFixed, Color.FromArgb(177, 226, 255))
            .set_MarkerColor(MarkerType.mdMarkerSelected, Color.FromArgb(115, 162, 191))
            .set_MarkerColor(MarkerType.mdMarkerMoving, Color.FromArgb(255, 170, 37))
            .set_MarkerColor(MarkerType.mdMarkerScreen, Color.FromArgb(37, 255, 170))
            .set_MarkerColor(MarkerType.mdMarkerHilt, Color.FromArgb(0, 98, 150))

            .EditFlags = EditFlags.mdEditAllFlags
            'Scrolling
            .ScrollBars = ScrollBarStyle.mdScrollBarBoth
            .ScrollMouse = ScrollType.mdMouseMiddle + ScrollType.mdMouseLeft + ScrollType.mdMouseUp
            .ScrollCheck = True
            .ScrollKeyboard = True
            'Visualizzazione delle forme invisibili
            .ShowInvisible = False
            'Griglia
            .GridWidth = pcstGrigliaLarghezza
            .GridHeight = pcstGrigliaAltezza
            'Annullamento
            .UndoLevels = 0
            ' Leaves the control in selection mode with nothing selected and Current at 0.
            .Current = MetaDrawPro_Creazione.mdObjNewRect

            .ObjSelected = False
            .Current = 0
            .EditMode = MetaDrawPro_Modifica.mdSelect

            .Visible = True
        End With
    End Sub
    ''' <summary>
    ''' One dispatcher for every command bar control, keyed by control Id. The pane commands use the
    ''' pane enumeration values as Ids, so the same Id identifies the button and names the pane to
    ''' show.
    ''' </summary>
    Private Sub xcbMain_Execute(ByVal sender As Object, ByVal e As AxXtremeCommandBars._DCommandBarsEvents_ExecuteEvent) Handles xcbMain.Execute
        With e.control
            Select Case .Id
                Case enmToolsID.tid_Pagina_Prima
                    Me.VisualizzaPagina(enmPagina.pPrima)
                Case enmToolsID.tid_Pagina_Ultima
                    Me.VisualizzaPagina(enmPagina.pUltima)
                Case enmToolsID.tid_Pagina_Corrente
                    ' The edit box text is passed as typed; turning it into a page is left to
                    ' RecuperaPaginaDaTesto.
                    Me.mfrmMiniature.RecuperaPaginaDaTesto(CObj(e.control).Text.ToString)
                Case enmToolsID.tid_Pagina_Precedente
                    Me.VisualizzaPagina(enmPagina.pPrecedente)
                Case enmToolsID.tid_Pagina_Successiva
                    Me.VisualizzaPagina(enmPagina.pSuccessiva)

                    'Zoom
                Case enmToolsID.tid_Zoom_In
                    Me.ZoomIn()
                Case enmToolsID.tid_Zoom_Value
                    Me.ImpostaZoomManuale()
                Case enmToolsID.tid_Zoom_Out
                    Me.ZoomOut()

                Case enmToolsID.tid_Zoom_DimensioneReale
                    ' The mode is set before the check marks are reset, so the fit modes recompute
                    ' the scale first; actual size then also fixes the percentage at 100 through
                    ' ZoomValore.
                    Me.ZoomModalita = enmZoomModalita.zmNormal
                    Me.RipristinaToolsZoom()
                    .Checked = True
                    Me.ZoomValore = 100
                Case enmToolsID.tid_Zoom_AdattaFinestra
                    Me.ZoomModalita = enmZoomModalita.zmFitToWindow
                    Me.RipristinaToolsZoom()
                    .Checked = True
                Case enmToolsID.tid_Zoom_AdattaLargezza
                    Me.ZoomModalita = enmZoomModalita.zmFitToWindowHorizzontal
                    Me.RipristinaToolsZoom()
                    .Checked = True
                Case enmToolsID.tid_Zoom_AdattaAltezza
                    Me.ZoomModalita = enmZoomModalita.zmFitToWindowVertical
                    Me.RipristinaToolsZoom()
                    .Checked = True

                Case modDockingPaneControl.enmPanesID.pid_Pagine, modDockingPaneControl.enmPanesID.pid_Proprieta
                    'Ripristino la visualizzazione
                    Me.xdpMain.ShowPane(.Id)
                    Me.xdpMain.RecalcLayout()

                Case enmToolsID.tid_File_Stampa
                    Me.StampaDocumento()
                Case enmToolsID.tid_File_StampaDialogo
                    Me.StampaDocumentoDialogo()
                Case enmToolsID.tid_File_Pdf
                    Me.SalvaPdf()

                Case enmToolsID.tid_Modifica_CopiaTesto
                    With My.Computer.Clipboard
                        .Clear()
                        .SetText(Me.mcbcModificaTesto.Text)
                    End With
                Case enmToolsID.tid_Trasmissione_Annulla_Anteprima
                    'Annullo la trasmissione del documento
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Keeps the drawing control filling the client rectangle the bars leave free. The size change
    ''' raises MetaDrawPro_Resize, which refits the page in the fit modes.
    ''' </summary>
    Private Sub xcbMain_ResizeClient(ByVal sender As Object, ByVal e As AxXtremeCommandBars._DCommandBarsEvents_ResizeClientEvent) Handles xcbMain.ResizeClient
        With Me.MetaDrawPro
            .Location = New System.Drawing.Point(e.left, e.top)
            .Size = New Size(e.right - e.left, e.bottom - e.top)
        End With
    End Sub

    ''' <summary>
    ''' Moves the selection in the thumbnails list and asks that form to show the page; list indices
    ''' start at 1. With 5 pages and page 5 selected, next gives 6, clamped to 5, which equals the
    ''' selection, so nothing happens; previous from page 1 gives 0, clamped to 1, with the same
    ''' result.
    ''' </summary>
    Private Sub VisualizzaPagina(ByVal Pagina As enmPagina)
        ' With no page selected, next and previous go to the first page.
        Dim intPagina As Integer = 1
        Dim singX As Single

        With Me.mfrmMiniature.lvwPagine
            ' An empty list leaves the view untouched.
            If .ListItems.Count > 0 Then

                singX = Me.MetaDrawPro.PicXOfs
                If Pagina = enmPagina.pSuccessiva Then
                    'ottiene la pagina selezionata
                    If .SelectedItem IsNot Nothing Then
                        intPagina = .SelectedItem.Index + 1
                        If intPagina > .ListItems.Count Then
                            intPagina = .ListItems.Count
                        End If
                    End If


                ElseIf Pagina = enmPagina.pPrecedente Then

                    'ottiene la pagina selezionata
                    If .SelectedItem IsNot Nothing Then
                        intPagina = .SelectedItem.Index - 1
                        If intPagina < 1 Then
                            intPagina = 1
                        End If
                    End If

                ElseIf Pagina = enmPagina.pUltima Then
                    intPagina = .ListItems.Count
                ElseIf Pagina = enmPagina.pPrima Then
                    intPagina = 1
                End If

                ' Changing page only when the target differs avoids reloading the page already
                ' shown.
                If .SelectedItem IsNot Nothing Then
                    If .SelectedItem.Index <> intPagina Then
                        .ListItems.Item(intPagina).Selected = True
                        Me.mfrmMiniature.MostraPagina()
                    End If
                Else
                    ' Without a selection the target item is only focused, not selected, before
                    ' MostraPagina is called.
                    CObj(.ListItems.Item(intPagina)).Focused = True
                    Me.mfrmMiniature.MostraPagina()
                End If


                singX = Me.MetaDrawPro.PicXOfs
            End If
        End With

    End Sub
    ''' <summary>
    ''' Switches to manual zoom and adds 10 points; a value below 10 jumps straight to 10, so 4
    ''' becomes 10 and 100 becomes 110.
    ''' </summary>
    Private Sub ZoomIn()
        Me.ZoomModalita = enmZoomModalita.zmNormal
        Me.RipristinaToolsZoom()
        If mintZoomValore < 10 Then
            Me.ZoomValore = 10
        Else
            Me.ZoomValore = Me.mintZoomValore + 10
        End If
    End Sub
    ''' <summary>
    ''' Subtracts 10 points with no lower bound here; ZoomValore then raises anything below 1 to 1,
    ''' so 5 becomes 1.
    ''' </summary>
    Private Sub ZoomOut()
        Me.ZoomModalita = enmZoomModalita.zmNormal
        Me.RipristinaToolsZoom()
        Me.ZoomValore = Me.mintZoomValore - 10
    End Sub
    ''' <summary>
    ''' Parses the combo text, with or without a trailing %, and applies it only as a number from 1
    ''' to 1600; otherwise the text is set back to the current zoom. "150%" applies 150 and "2000"
    ''' is out of range and reverts. "99999" passes IsNumeric but overflows Short in CShort, which
    ''' jumps to ErrExit and also reverts.
    ''' </summary>
    Private Sub ImpostaZoomManuale()
        Dim stringValore As String
        Dim intValore As Short
        If Strings.Right(mcbcValoreZoom.Text, 1) = "%" Then
            stringValore = Strings.Left(mcbcValoreZoom.Text, Len(mcbcValoreZoom.Text) - 1)
        Else
            stringValore = mcbcValoreZoom.Text
        End If
        If IsNumeric(stringValore) Then
            On Error GoTo ErrExit
            intValore = CShort(stringValore)
            If intValore > 0 And intValore <= 1600 Then
                Me.ZoomModalita = enmZoomModalita.zmNormal
                Me.RipristinaToolsZoom()
                Me.ZoomValore = intValore
            Else
                mcbcValoreZoom.Text = mintZoomValore & "%"
            End If
            On Error GoTo 0
        Else
            mcbcValoreZoom.Text = mintZoomValore & "%"
        End If
        Exit Sub
ErrExit:
        mcbcValoreZoom.Text = mintZoomValore & "%"
    End Sub

    ''' <summary>
    ''' Turns the mode and percentage into the control's picture size and returns the percentage
    ''' read back from ZoomFactor. The fit area is the control size times 15, less 315 in width and
    ''' 60 in height. For an 800 by 600 control and the default page this gives 11685 by 8940.
    ''' Fit-to-window first tries 11685/37200 ≈ 0.314, but 52620 × 0.314 ≈ 16530 exceeds 8940, so it
    ''' uses 8940/52620 ≈ 0.170.
    ''' </summary>
    Private Function AggiornaZoom() As Short

        'Dimensioni del foglio virtuale
        Dim WidthFoglio, HeightFoglio As Integer

        Try
            'Memorizzo lo zoom
            Dim singZoom As Single
            ' Used only in manual mode: 150 gives 1.5, so the picture becomes 55800 units wide.
            singZoom = Me.mintZoomValore / 100

            WidthFoglio = CInt(MetaDrawPro.OrigWidth)
            HeightFoglio = CInt(MetaDrawPro.OrigHeight)

            'Proprieta dimensioni client della finestra + check delle barre di scorrimento
            Dim WidthWindows, HeightWindows As Integer
            WidthWindows = (Me.MetaDrawPro.Width * 15) - 315
            HeightWindows = (Me.MetaDrawPro.Height * 15) - 60

            'Calcolo dello zoom
            Dim Zoom As Single
            Select Case Me.menmZoomModalita
                Case enmZoomModalita.zmFitToWindow

                    'Calcolo il fattore che adatta la h e la w della pagina virtuale
                    Zoom = 1
                    If WidthFoglio <> WidthWindows Then
                        Zoom = WidthWindows / WidthFoglio
                    End If

                    'Se l'altezza del foglio adattato supera quella delle finestra ricalcolo il fattore adattando l'altezza
                    If HeightFoglio * Zoom > HeightWindows Then
                        Zoom = HeightWindows / HeightFoglio
                    End If

                ' Fit-to-width divides window width by page width: 0.314 in the example above,
                ' which leaves the page taller than the window.
                Case enmZoomModalita.zmFitToWindowHorizzontal

                    'Adatto la larghezza
                    Zoom = WidthWindows / WidthFoglio

                    'Se l'altezza del foglio adattato supera quella delle finestra non adatto la larghezza
                    'perchè apparirebbero le scroll barre
                    If HeightFoglio * Zoom > HeightWindows Then
                        Zoom = WidthWindows / WidthFoglio
                    End If

                ' Fit-to-height divides window height by page height: 0.170 in the example above.
                Case enmZoomModalita.zmFitToWindowVertical

                    'Adatto l'altezza
                    Zoom = HeightWindows / HeightFoglio

                    'Se la larghezza di pagina è maggiore della larghezza finestra, ricalcolo il fattore adattando la larghezza
                    If WidthFoglio * Zoom > WidthWindows Then
                        Zoom = HeightWindows / HeightFoglio
                    End If

                Case Else
                    'imposta lo zoom manuale, questa proprietà va impostata in coda all'impostazione del parametro scala
                    Zoom = singZoom
            End Select

            'Controllo ulteriore con un valore non inferire all'1%
            If Zoom < 0.01 Then Zoom = 0.01

            ' The 0.01 floor set just above keeps the picture at least 372 by 526 units of the
            ' default page, even for a tiny control.
            Me.MetaDrawPro.PicXSize = WidthFoglio * Zoom
            Me.MetaDrawPro.PicYSize = HeightFoglio * Zoom

            'Imposto lo zoom in percentuale
            AggiornaZoom = CShort(Me.MetaDrawPro.ZoomFactor * 100)

        Catch mdEx As CMetaDrawException
            ' On a control error the mode falls back to normal and the picture returns to full
            ' page size. The function then returns 0, and callers store that as the current zoom.
            Try
                'reimposto lo zoom originario
                Me.menmZoomModalita = enmZoomModalita.zmNormal
                Me.MetaDrawPro.PicXSize = WidthFoglio
                Me.MetaDrawPro.PicYSize = HeightFoglio
            Catch ex As SystemException
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Setting a fit mode recomputes the scale at once and shows the result in the combo. Setting
    ''' zmNormal changes only the mode and leaves the scale to ZoomValore or the wheel handler.
    ''' </summary>
    Private Property ZoomModalita() As enmZoomModalita
        Get
            ZoomModalita = Me.menmZoomModalita
        End Get
        Set(ByVal Value As enmZoomModalita)
            Me.menmZoomModalita = Value
            If Me.menmZoomModalita <> enmZoomModalita.zmNormal Then
                Me.mintZoomValore = Me.AggiornaZoom()
                Me.mcbcValoreZoom.Text = Me.mintZoomValore & "%"
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raises values below 1 to 1 and recomputes the scale only when the percentage really changes.
    ''' It always rewrites the combo text, which also restores the text after a rejected edit.
    ''' </summary>
    Private WriteOnly Property ZoomValore() As Integer
        Set(ByVal Value As Integer)
            If Value < 1 Then Value = 1
            If Me.mintZoomValore <> Value Then
                Me.mintZoomValore = Value
                Me.AggiornaZoom()
            End If
            Me.mcbcValoreZoom.Text = mintZoomValore.ToString & "%"
        End Set
    End Property
    ''' <summary>
    ''' Must be set before the form loads, since Load reads its description for the title.
    ''' </summary>
    Public Property Documento() As DsDocAnteprima
        Get
            Return mobjDocumento
        End Get
        Set(ByVal value As DsDocAnteprima)
            mobjDocumento = value
        End Set
    End Property
    ''' <summary>
    ''' FormClosing reads this flag to hide the form instead of closing it while pages are still
    ''' arriving.
    ''' </summary>
    Public Property InRicezione() As Boolean
        Get
            Return Me.mblnInRicezione
        End Get
        Set(ByVal value As Boolean)
            Me.mblnInRicezione = value
        End Set
    End Property
    ''' <summary>
    ''' Moves a received vector page file into the document folder as the next numbered page and
    ''' adds it to the document and to the thumbnails list. Names use the list count plus one in six
    ''' digits: with 3 pages the file becomes Percorso\Id\000004.vds, the pattern CaricaDocumento
    ''' sorts by name when reloading.
    ''' </summary>
    Public Sub NuovoFileVettoriale(ByVal FileVettoriale As String)

        'Aggiungo il controllo sulla mobjdocumento nulla per evitare eventuali problemi
        'successivi alla chiusura del documento
        If mobjDocumento Is Nothing Then Exit Sub

        Dim stringFile As String
        Dim lvwItem As XtremeSuiteControls.ListViewItem
        Dim objPagina As DsNetDocumenti.DsDocPagina

        'Genera il nome del file nella destinazione finale
        With Me.mfrmMiniature.lvwPagine
            stringFile = Me.mobjDocumento.Proprieta.FileIntestazione.Percorso & "\" & Me.mobjDocumento.Proprieta.Id & "\" & (.ListItems.Count + 1).ToString("000000") & ".vds"
        End With

        'Effetta lo spostamento del file
        Try
            ' Only an IOException from the move is handled: it shows the message and adds nothing,
            ' so the page count stays in step with the files moved.
            File.Move(FileVettoriale, stringFile)
            'Aggiunge una pagina alla collezione del documento
            objPagina = Me.mobjDocumento.Pagine.Nuova()
            'Aggiunge una pagina alla ListView
            With Me.mfrmMiniature.lvwPagine
                ' Key and caption use the same count-plus-one number as the file name.
                lvwItem = .ListItems.Add(Key:="K" & (.ListItems.Count + 1).ToString, Text:=(.ListItems.Count + 1).ToString, Icon:=0)
            End With
            lvwItem.Tag = stringFile
            ' The first page is selected and shown. Later pages only refresh the current view, so
            ' the user stays on the page being read.
            If Me.mfrmMiniature.lvwPagine.ListItems.Count > 1 Then
                'Aggiorna l'immagine quale pagina corrente
                Me.mfrmMiniature.AggiornaPaginaCorrente()
            Else
                lvwItem.Selected = True
                Me.mfrmMiniature.MostraPagina()
            End If

        Catch ex As IO.IOException
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    ''' <summary>
    ''' Moves a companion .dpg file into the document folder under the number the next vector page
    ''' would get. Unlike NuovoFileVettoriale it adds no page and no list item.
    ''' </summary>
    Public Sub NuovoFilePagina(ByVal FilePagina As String)

        'Aggiungo il controllo sulla mobjdocumento nulla per evitare eventuali problemi
        'successivi alla chiusura del documento
        If mobjDocumento Is Nothing Then Exit Sub

        Dim stringFile As String

        'Genera il nome del file nella destinazione finale
        With Me.mfrmMiniature.lvwPagine
            stringFile = Me.mobjDocumento.Proprieta.FileIntestazione.Percorso & "\" & Me.mobjDocumento.Proprieta.Id & "\" & (.ListItems.Count + 1).ToString("000000") & ".dpg"
        End With

        'Effetta lo spostamento del file
        Try
            File.Move(FilePagina, stringFile)
        Catch ex As IO.IOException
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Unchecks the four zoom mode buttons; callers then check the chosen one, or leave all
    ''' unchecked for manual zoom.
    ''' </summary>
    Private Sub RipristinaToolsZoom()
        With Me.xcbMain
            .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_DimensioneReale, False, True).Checked = False

            .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_AdattaFinestra, False, True).Checked = False
            .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_AdattaLargezza, False, True).Checked = False
            .FindControl(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolsID.tid_Zoom_AdattaAltezza, False, True).Checked = False
        End With
    End Sub

    ''' <summary>
    ''' Applies the visual theme and icon size from application settings. The docking panes and the
    ''' properties grid get the theme matching the command bar theme, and a setting not listed
    ''' leaves them as they are. The command bar takes its theme and icon size straight from the
    ''' settings.
    ''' </summary>
    Public Sub ApplyVisualTheme()
        Dim enIconSize As modCommandBar.enmToolsID
        Dim enThemeIDDef As modCommandBar.enmToolsID
        Select Case My.ApplicationSettings.DcSettings.UI_VisualTheme
            Case XtremeCommandBars.XTPVisualTheme.xtpThemeNativeWinXP
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_NativeWinXp
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeNativeWinXP
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeNativeWinXP


            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2000
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_Office2000
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeGrippered
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeSimple
            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOfficeXP
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_OfficeXp
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeOfficeXP
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOfficeXP

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2003
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_Office2003
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeOffice2003
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOffice2003

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeOffice2007
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_Office2007
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeOffice2007
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOffice2007

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeRibbon
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_Ribbon
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeOffice2007
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeOffice2007

            Case XtremeCommandBars.XTPVisualTheme.xtpThemeWhidbey
                enThemeIDDef = enmToolsID.tid_ToolBar_Theme_Whidbey
                Me.xdpMain.VisualTheme = XtremeDockingPane.VisualTheme.xtpThemeVisualStudio2005
                Me.mfrmProprieta.xpgProprieta.VisualTheme = XtremePropertyGrid.XTPPropertyGridVisualTheme.xtpGridThemeVisualStudio2005

        End Select
        Select Case My.ApplicationSettings.DcSettings.UI_IconSize
            Case 16
                enIconSize = enmToolsID.tid_ToolBar_Icone_Piccole

            Case 24
                enIconSize = enmToolsID.tid_ToolBar_Icone_Normali

            Case 32
                enIconSize = enmToolsID.tid_ToolBar_Icone_Grandi

        End Select


        With Me.xcbMain
            ' Setting the command bars theme
            .VisualTheme = My.ApplicationSettings.DcSettings.UI_VisualTheme
            .Options.SetIconSize(True, My.ApplicationSettings.DcSettings.UI_IconSize, My.ApplicationSettings.DcSettings.UI_IconSize)
            .Options.ShowTextBelowIcons = My.ApplicationSettings.DcSettings.UI_ShowTextBelowIcons

            ' AdjustButtonStyle runs after the theme and icon size are set, and RecalcLayout then
            ' reflows the bars.
            AdjustButtonStyle(Me.xcbMain)
            .RecalcLayout()
        End With
    End Sub

    ''' <summary>
    ''' Static locals keep the last client position, so the status pane is updated only when the
    ''' pointer really moves. Logic coordinates are divided by 15 for display: 3000 shows as 200.
    ''' </summary>
    Private Sub MetaDrawPro_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MetaDrawPro.MouseMove
        Static intX, intY As Integer
        If intX <> e.X Or intY <> e.Y Then
            intX = e.X
            intY = e.Y

            With MetaDrawPro
                Dim x, y As Integer
                x = .ClientToLogicX(e.X) / 15
                y = .ClientToLogicY(e.Y) / 15
                Me.AggiornaInformazioniMouse(x, y)

            End With
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests the release point in logic coordinates. When the hit object lies past the first
    ''' ten and is an open text frame, its text goes to the read-only edit box for copying. A
    ''' right-button release also opens the copy popup.
    ''' </summary>
    Private Sub MetaDrawPro_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MetaDrawPro.MouseUp
        'Copia il testo della cornice selezionata nella casella di testo
        With MetaDrawPro
            Dim X, Y As Integer

            X = .ClientToLogicX(e.X)
            Y = .ClientToLogicY(e.Y)

            'Visualizza se è avvenuto un hit test con azione, o testo
            If .ObjectsHitTest(X, Y, (HitTestFlags.mdHitLook + HitTestFlags.mdHitAction + HitTestFlags.mdHitText + HitTestFlags.mdHitShift)) > 0 Then
                'Contrallo se il primo oggetto da selezionare supera i 10. 0-9 elementi interni/nascosti. Dal 10 ad in avanti sono le normali cornici vettoriali
                If .Current > 10 Then
                    'verifico se è una cornice
                    If .ObjType = MetaDrawPro_Oggetti.mdOTOpenTextFrame Then
                        'Memorizza il testo per un eventuale copia
                        Me.mcbcModificaTesto.Text = .Text
                    End If

                End If
            End If
        End With

        'Mostra il popup se premuto tasto destro
        If e.Button = Windows.Forms.MouseButtons.Right Then Me.VisualizzaPopupMenu()

    End Sub
    ''' <summary>
    ''' With Ctrl held, the control's zoom factor is read back as a manual percentage. Otherwise
    ''' wheel turns are counted only at the page edges, and enough of them start tmrScrollPagina to
    ''' change page. Scrolling anywhere else resets the count.
    ''' </summary>
    Private Sub MetaDrawPro_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MetaDrawPro.MouseWheel
        'Vedi Ticket 5735 Problema con lo zoom.
        'Disabilito temporaneamente il timer
        Me.tmrScrollPagina.Enabled = False
        'Gestione ZOOM
        If My.Computer.Keyboard.CtrlKeyDown Then
            'Imposta lo zoom manuale
            Me.ZoomModalita = enmZoomModalita.zmNormal
            Me.RipristinaToolsZoom()
            ' A ZoomFactor of 1.25 becomes 125.
            Me.mintZoomValore = Me.MetaDrawPro.ZoomFactor * 100
            Me.mcbcValoreZoom.Text = Me.mintZoomValore.ToString & "%"
        Else
            Dim intDeltaScrolling As Integer
            On Error Resume Next
            intDeltaScrolling = Me.mintDeltaScrolling
            On Error GoTo 0
            With Me.MetaDrawPro
                ' At the top with 120 per notch, the first notch stores 120; the next sees 120 >
                ' 16 and starts the timer toward the previous page.
                If .PicYOfs = 0 And e.Delta > 0 Then
                    If intDeltaScrolling <= 0 Then
                        Me.mintDeltaScrolling = e.Delta
                    ElseIf Me.mintDeltaScrolling > 16 Then
                        Me.tmrScrollPagina.Enabled = True
                    Else
                        Me.mintDeltaScrolling = intDeltaScrolling + e.Delta
                    End If

                ' The bottom is reached when the offset plus the visible height covers the picture
                ' height. The first notch down stores -120; the next sees -120 < -24 and starts
                ' the timer toward the next page.
                ElseIf .PicYOfs + .ClientHeight >= .PicYSize And e.Delta < 0 Then
                    If intDeltaScrolling >= 0 Then
                        Me.mintDeltaScrolling = e.Delta
                    ElseIf Me.mintDeltaScrolling < -24 Then
                        Me.tmrScrollPagina.Enabled = True
                    Else
                        Me.mintDeltaScrolling = intDeltaScrolling + e.Delta

                    End If
                Else
                    Me.mintDeltaScrolling = 0

                End If

            End With
        End If

    End Sub

    ''' <summary>
    ''' Refits the page whenever the drawing control changes size in a fit mode. The combo test
    ''' covers resizes that happen before InizializzaToolBar has created the combo.
    ''' </summary>
    Private Sub MetaDrawPro_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MetaDrawPro.Resize
        Try
            If Me.menmZoomModalita <> enmZoomModalita.zmNormal Then
                Me.mintZoomValore = Me.AggiornaZoom
                If Me.mcbcValoreZoom IsNot Nothing Then
                    Me.mcbcValoreZoom.Text = Me.mintZoomValore & "%"
                End If
            End If
        Catch ex As SystemException
            MessageBox.Show("MetaDrawPro_Resize) " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the pointer position in the status pane; the second assignment sets the final text.
    ''' </summary>
    Private Sub AggiornaInformazioniMouse(ByVal x As Long, ByVal y As Long)
        'Workaround
        Me.msbpPosizioneMouse.Text = " X: " & Strings.Left((x & Space(4)), 4) & " - " & "Y: " & Strings.Left((y & Space(4)), 4)
        Me.msbpPosizioneMouse.Text = " X: " & x.ToString("####") & " - " & "Y: " & y.ToString("####")
    End Sub
    ''' <summary>
    ''' Writes to the pane created in InizializzaToolBar, so it can only be called after Load.
    ''' </summary>
    Public Sub AggiornaMessaggioBarra(ByVal Messaggio As String)
        Me.msbpMessaggi.Text = Messaggio
    End Sub

#Region " Carica Documento "
    ''' <summary>
    ''' Builds the page list from the .vds files in Percorso\Id, sorted by name so 000001.vds comes
    ''' first; a missing folder means a new document and leaves the list empty. Each file adds a
    ''' page to the document and a list item whose Tag is the full path, and the first item is
    ''' selected. After the loop MostraPagina shows the selected page.
    ''' </summary>
    Private Sub CaricaDocumento()
        Me.AggiornaMessaggioBarra(pDsLocalize.GetString(enmStatusBarMessagesID.sbmid_Caricamento))

        With mobjDocumento
            Dim i As Integer
            Dim strPercorso As String
            'Cartella standard di lavoro
            strPercorso = .Proprieta.FileIntestazione.Percorso & "\" & .Proprieta.Id
            'verifica l'esistenza della cartella, se nn esiste è un nuovo documento
            If My.Computer.FileSystem.DirectoryExists(strPercorso) Then
                Dim dirinfo As DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(strPercorso)
                Dim objPagina As DsDocPagina
                Dim lvwItem As XtremeSuiteControls.ListViewItem
                With .Pagine
                    For Each File As FileInfo In dirinfo.GetFiles("*.vds").OrderBy(Function(f) f.Name)
                        'Aggiunge una pagina alla collezione del documento
                        objPagina = .Nuova()

                        'Aggiunge una pagina alla ListView
                        i += 1
                        ' Page numbers and keys follow the file names (000001.vds, 000002.vds, ...).
                        lvwItem = Me.mfrmMiniature.lvwPagine.ListItems.Add(Key:="K" & i.ToString, Text:=i.ToString, Icon:=0)
                        lvwItem.Tag = File.FullName
                        If i = 1 Then
                            lvwItem.Selected = True
                        End If

                        ' Every tenth file (10, 20, 30…) pumps the UI with DoEvents and refreshes
                        ' the current page. DoEvents can process a close of the form, which is why
                        ' mobjDocumento is tested right after it.
                        If (i Mod 10) = 0 Then
                            'Forzo in refresh solo qui per migliorare le prestazioni
                            Me.MetaDrawPro.EventMask = 16
                            Application.DoEvents()
                            'Aggiungo il controllo sulla mobjdocumento nulla per evitare eventuali problemi
                            'successivi alla chiusura del documento
                            If mobjDocumento Is Nothing Then Exit Sub
                            'Aggiorna l'immagine quale pagina corrente
                            Me.mfrmMiniature.AggiornaPaginaCorrente()
                        End If

                    Next
                End With
                'Aggiorna l'immagine quale pagina corrente
                Me.mfrmMiniature.MostraPagina()
            End If

        End With

        Me.AggiornaMessaggioBarra(pDsLocalize.GetString(enmStatusBarMessagesID.sbmid_Pronto))

    End Sub
#End Region

#Region " PopupMenu "
    ''' <summary>
    ''' Adds a new popup bar holding only the copy-text command and shows it; its command reaches
    ''' xcbMain_Execute like the toolbar button.
    ''' </summary>
    Private Sub VisualizzaPopupMenu()
        With Me.xcbMain.Add("popup", XtremeCommandBars.XTPBarPosition.xtpBarPopup)
            modCommandBar.AddButton(.Controls, enmToolsID.tid_Modifica_CopiaTesto, True)
            .ShowPopup()
        End With
    End Sub
#End Region

#Region " Costruzioni "

    ''' <summary>
    ''' Sizes the form to the configured percentages of the working area of its screen and centres
    ''' it there. A 1920 by 1040 area at 80% and 75% gives 1536 by 780, placed at left 192 and top
    ''' 130 with integer division.
    ''' </summary>
    Private Sub CenterForm()
        'Calcolo dimensioni
        Dim ScreenArea As Rectangle = Screen.FromPoint(Me.Location).WorkingArea
        Dim LarghezzaPerc As Integer = My.ApplicationSettings.DcSettings.FinestraDocumentoLarghezza
        Dim AltezzaPerc As Integer = My.ApplicationSettings.DcSettings.FinestraDocumentoAltezza
        Dim Larghezza As Integer = Convert.ToInt32((ScreenArea.Width * LarghezzaPerc) / 100)
        Dim Altezza As Integer = Convert.ToInt32((ScreenArea.Height * AltezzaPerc) / 100)
        Me.Size = New System.Drawing.Size(Larghezza, Altezza)

        'Calcola le coordinate dello spostamento
        Dim Sinistra As Integer = ScreenArea.Left + (ScreenArea.Width - Me.Width) \ 2
        Dim Alto As Integer = ScreenArea.Top + (ScreenArea.Height - Me.Height) \ 2

        Me.Location = New System.Drawing.Point(Sinistra, Alto)
    End Sub

    ''' <summary>
    ''' The argument decides whether the page folder is read. The timer it enables ticks later from
    ''' the message loop, so loading starts outside the constructor. The hosted forms are created
    ''' here, before Load hands their handles to the docking panes, and the thumbnails form gets a
    ''' reference back to this form.
    ''' </summary>
    Public Sub New(ByVal CaricaDocumento As Boolean)
        Me.InitializeComponent()
        Me.CenterForm()

        Me.tmrCaricaDocumento.Enabled = CaricaDocumento

        Me.mfrmProprieta = New frmProprieta()
        Me.mfrmMiniature = New frmMiniature()
        Me.mfrmMiniature.frmDocumento = Me

    End Sub

    ''' <summary>
    ''' Turns the edge wheel count into a page change, and nothing happens when going up from page 1
    ''' or down from the last page. A positive count moves to the previous page and scrolls to its
    ''' bottom when the picture is taller than the view. A negative count moves to the next page.
    ''' The Finally block resets the count whatever happens.
    ''' </summary>
    Private Sub tmrScrollPagina_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrScrollPagina.Tick
        Me.tmrScrollPagina.Enabled = False
        Dim intDeltaScrolling As Integer
        Try
            intDeltaScrolling = Me.mintDeltaScrolling
        Finally
            Me.mintDeltaScrolling = 0
        End Try

        If Me.mfrmMiniature.lvwPagine.SelectedItem IsNot Nothing Then
            If intDeltaScrolling > 0 AndAlso Me.mfrmMiniature.lvwPagine.SelectedItem.Index > 1 Then
                Me.VisualizzaPagina(enmPagina.pPrecedente)
                With Me.MetaDrawPro
                    If .PicYSize > .ClientHeight Then
                        .PicYOfs = .PicYSize - .ClientHeight
                    End If
                End With

            ElseIf intDeltaScrolling < 0 AndAlso Me.mfrmMiniature.lvwPagine.SelectedItem.Index < Me.mfrmMiniature.lvwPagine.ListItems.Count Then
                Me.VisualizzaPagina(enmPagina.pSuccessiva)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Disables itself before loading, so a tick raised during the DoEvents calls of a long load
    ''' cannot start a second load.
    ''' </summary>
    Private Sub tmrCaricaDocumento_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCaricaDocumento.Tick
        Me.tmrCaricaDocumento.Enabled = False
        Me.CaricaDocumento()
    End Sub
#End Region

    ''' <summary>Stampa il documento con le impostazioni strandard in configurazione del tab macchine</summary>
    Private Sub StampaDocumento()
        ' Prints every page with the current printer settings. The page count bounds the range,
        ' the page shape decides landscape, and FileArray from the thumbnails form supplies the
        ' page files for those settings.
        With mMetaDrawPrint
            .DocumentName = Me.Text
            .MaximumPage = mfrmMiniature.lvwPagine.ListItems.Count
            .Landscape = MetaDrawPro.OrigWidth > MetaDrawPro.OrigHeight

            'Stampa documento
            .StampaDocumento(Me.mfrmMiniature.FileArray(.PrinterSettings))
        End With
    End Sub

    ''' <summary>
    ''' Same setup as StampaDocumento, but prints only when the printer dialog returns OK.
    ''' </summary>
    Private Sub StampaDocumentoDialogo()
        With mMetaDrawPrint
            .DocumentName = Me.Text
            .MaximumPage = mfrmMiniature.lvwPagine.ListItems.Count
            .Landscape = MetaDrawPro.OrigWidth > MetaDrawPro.OrigHeight

            'Visualizza la dialogo stampe
            If .ShowPrinterDialog = Windows.Forms.DialogResult.OK Then
                .StampaDocumento(Me.mfrmMiniature.FileArray(.PrinterSettings))
            End If
        End With
    End Sub

    ''' <summary>Salva il documento PDF con le impostazioni di stampa incluse nelle proprietà del file vettoriale</summary>
    Private Sub SalvaPdf()
        ' Same setup again, handing the page files to SalvaPdf. The command that calls it exists
        ' only when blnNoStampaPdf was True.
        With mMetaDrawPrint
            .DocumentName = Me.Text
            .MaximumPage = mfrmMiniature.lvwPagine.ListItems.Count
            .Landscape = MetaDrawPro.OrigWidth > MetaDrawPro.OrigHeight

            'Salva il documento in PDF
            .SalvaPdf(Me.mfrmMiniature.FileArray(.PrinterSettings))
        End With
    End Sub

End Class
