''' <summary>
''' Defines the numeric identifiers for menus, bars, tool controls, shortcut keys, icons, status
''' messages, status panes and status tools, and provides helpers that build and restyle command bar
''' UI. Every Add* helper comes in two forms: one takes an enmToolsID plus caller-supplied caption,
''' tooltip and description, the other takes any enum and fetches those three texts from pDsLocalize
''' keyed by that enum. Each helper inserts one control of a fixed type into the given controls
''' collection, sets style, group, checked and enabled, and returns the control for further setup.
''' AddPane does the same for status bar panes, and FindCommandBar finds a bar by its ID.
''' AdjustButtonStyle sets menu bar button styles according to the text-below-icons option.
''' </summary>
Module modCommandBar
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'ENUMERATORI ID BARRE
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Enum enmMenuID
        ''' <summary>
        ''' Explicit values 20000 and 20001; neither appears among the enmToolsID values, so a menu
        ''' ID and a tool ID cannot share a number.
        ''' </summary>
        mid_File = 20000
        mid_Visualizza = 20001
    End Enum
    ''' <summary>
    ''' Implicit numbering gives bid_Menu 0, bid_Anteprime 1 and bid_RemoteHds 2, so inserting a
    ''' member shifts every member after it.
    ''' </summary>
    Public Enum enmBarsID
        bid_Menu = 0
        bid_Anteprime
        bid_RemoteHds
    End Enum
    ''' <summary>
    ''' A member without an explicit value takes the previous value plus one, so each block counts
    ''' up from its anchor; adding a member inside an implicit run renumbers the rest of that run,
    ''' and with it the IDs the Add* helpers give to controls.
    ''' </summary>
    Public Enum enmToolsID
        tid_None = 0

        'Template Docking
        tid_ToolBar = 4900
        ''' <summary>
        ''' Counting up from 4900, tid_ToolBar_EtichetteTesto is 4901, tid_ToolBar_Icone 4902, and
        ''' the three icon sizes are 4903 to 4905.
        ''' </summary>
        tid_ToolBar_EtichetteTesto
        tid_ToolBar_Icone
        tid_ToolBar_Icone_Piccole
        tid_ToolBar_Icone_Normali
        tid_ToolBar_Icone_Grandi
        ''' <summary>
        ''' tid_ToolBar_Theme is 4906 and its seven theme entries run from 4907 to 4913, leaving
        ''' 4914 to 4999 free below tid_Visualizza at 5000.
        ''' </summary>
        tid_ToolBar_Theme
        tid_ToolBar_Theme_NativeWinXp
        tid_ToolBar_Theme_Office2000
        tid_ToolBar_Theme_OfficeXp
        tid_ToolBar_Theme_Office2003
        tid_ToolBar_Theme_Office2007
        tid_ToolBar_Theme_Ribbon
        tid_ToolBar_Theme_Whidbey

        'Finestra principale
        tid_Visualizza = 5000

        ''' <summary>
        ''' From here the values are explicit and leave gaps, such as 5001 and 5002 between
        ''' tid_Visualizza and tid_Visualizza_Proprieta, so a member added in a gap does not move
        ''' any existing ID.
        ''' </summary>
        tid_Visualizza_Proprieta = 5003
        tid_Visualizza_Corpo = 5004
        tid_Visualizza_Script = 5005
        tid_Visualizza_WebUpdate = 5012

        'Finestra ANTEPRIMA
        tid_Elenco_SelezionaTutto = 5103

        ''' <summary>
        ''' Set explicitly to 5106 and 5107, leaving 5104 and 5105 unused after
        ''' tid_Elenco_SelezionaTutto.
        ''' </summary>
        tid_Elenco_Aggiorna = 5106
        tid_Elenco_Elimina = 5107

        'Strumenti x documento Dc2
        tid_Strumenti_FenroDor_Documento_StampaHds = 5301
        tid_Strumenti_FenroDor_Documento_Anteprima = 5302
        tid_Strumenti_FenroDor_Documento_Visualizza = 5314

        ''' <summary>
        ''' The enum carries no control type; this value becomes a combo only because the caller
        ''' hands it to AddComboBox rather than to another Add* helper.
        ''' </summary>
        tid_VelviDor_Combo_DcNetServers = 5400
        tid_VelviDor_Connetti = 5401
        'Per attivare il monitoraggio documenti, disattivazione dispositivo client
        tid_VelviDor_Disconnetti = 5402


        'Lampadine
        tid_Indicatore_Caps = 59137
        ''' <summary>
        ''' These indicator IDs, 59137 to 59139, are the highest in the enum and stand apart from
        ''' every other block.
        ''' </summary>
        tid_Indicatore_Num = 59138
        tid_Indicatore_Scrl = 59139

        'NUOVO
        tid_Trasmissione_Annulla_Anteprima = 10300

        ''' <summary>
        ''' These take 10500 and 10501, while tid_Trasmissione_Annulla_Anteprima at 10300 is
        ''' declared after the 59000s block; source order in this enum does not follow numeric
        ''' order.
        ''' </summary>
        tid_Strumenti_VelviDor_VdsEditor = 10500
        tid_Strumenti_VelviDor_MinimizzaInTray = 10501

        'Dialog Opzioni VelviDor
        tid_VelviDor_Combo_Utente = 11000
        'Dialog Opzioni VelviDor
        tid_VelviDor_Combo_Hds = 11001
        'Dialog Opzioni VelviDor
        tid_VelviDor_Opzioni_Hds = 11002
        'Dialog Opzioni VelviDor
        tid_VelviDor_Opzioni_Dc = 11003

    End Enum
    ''' <summary>
    ''' Positions of the bars in the command bars collection: 1 is the menu bar, 2 the preview
    ''' toolbar with the servers combo, 3 the remote HDS toolbar.
    ''' </summary>
    Public Enum enmCommandBars
        ''' <summary>
        ''' Only positions 2 and 3 have members; position 1 from the summary above has no named
        ''' constant.
        ''' </summary>
        ccb_Connetti = 2
        ccb_Strumenti = 3
    End Enum
    ''' <summary>
    ''' The non-zero values are the single bits 4, 8 and 16, so they can be combined with Or and
    ''' tested one by one with And; for example Control Or Shift gives 12.
    ''' </summary>
    Public Enum enmShortCutKeyFunction
        None = 0
        Shift = 4
        Control = 8
        Alt = 16
    End Enum
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' PER FenroDorForm.UseToolBarIcons
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Enum enmFenroDorIcone
        ''' <summary>
        ''' dmis_VelviDor follows as 2.
        ''' </summary>
        dmis_FenroDor = 1
        dmis_VelviDor

        ''' <summary>
        ''' The icons jump to 100 here; dmis_Annulla follows as 101, and the explicit
        ''' dmis_Ripristina = 105 skips 102 to 104.
        ''' </summary>
        dmis_Ok = 100
        dmis_Annulla
        dmis_Ripristina = 105
        ''' <summary>
        ''' Counting resumes from 105, and blank lines do not reset it: Download 106, Configura 107,
        ''' Wizard 108, SrvConsole 109, Shutdown 110, DettagliChiuso 111, DettagliAperto 112, Avanti
        ''' 113, Indietro 114.
        ''' </summary>
        dmis_Download
        dmis_Configura
        dmis_Wizard
        dmis_SrvConsole
        dmis_Shutdown

        dmis_DettagliChiuso
        dmis_DettagliAperto

        dmis_Avanti
        dmis_Indietro
    End Enum
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' PER MESSAGGI BARRA DI STATO
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Enum enmStatusBarMessagesID
        ''' <summary>
        ''' Every message value is explicit and contiguous from 0 to 9, so the next free value is
        ''' 10.
        ''' </summary>
        sbmid_Pronto = 0
        sbmid_ErroreParametriConnessione = 1
        sbmid_DocumentoInElaborazione = 2
        sbmid_DocumentoInRicezione = 3
        sbmid_ErroreConnessioneHost = 4
        sbmid_ErroreSconoscito = 5
        sbmid_DocumentoVuoto = 6
        sbmid_InConnessione = 7
        sbmid_ConnessoAdHub = 8
        sbmid_ErroreConnessioneHub = 9

    End Enum


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' PER PANNELLI DI STATO
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Enum enmStatusBarPanesID
        'Non visibili
        sbpid_Idle = 1

        ''' <summary>
        ''' sbpid_Rete_Ricezione is 11100 and the described panes follow implicitly: Licenza 11101,
        ''' MacAddress 11102, IP 11103, Porta 11104, KbInviati 11105, KbRicevuti 11106, NomeServer
        ''' 11107. AddPane uses this same number as pane ID, icon index and localization key, so
        ''' reordering these members changes all three.
        ''' </summary>
        sbpid_Rete_Ricezione = 11100
        'Descrizione
        sbpid_Licenza
        'Descrizione
        sbpid_MacAddress
        'Descrizione
        sbpid_IP
        'Descrizione
        sbpid_Porta
        'Descrizione
        sbpid_KbInviati
        'Descrizione
        sbpid_KbRicevuti
        'Descrizione
        sbpid_NomeServer

    End Enum

    ''' <summary>
    ''' Implicit numbering from 300 gives the five activity states 300 to 304, the connected
    ''' animation frames 305 to 308 and the connecting frames 309 to 312.
    ''' </summary>
    Public Enum enmStatusBarToolsID
        'Connessione effettiva
        sbtid_Rete_Attivita_Disconnesso = 300
        sbtid_Rete_Attivita_Connessione
        sbtid_Rete_Attivita_Connesso
        sbtid_Rete_Attivita_Disconnessione
        sbtid_Rete_Attivita_Errore
        ''' <summary>
        ''' Each animation's four frames are consecutive, so frame n (0 to 3) equals the _0 member
        ''' plus n; for example sbtid_Rete_Ani_Connessione_0 + 2 is 311, the value of
        ''' sbtid_Rete_Ani_Connessione_2.
        ''' </summary>
        sbtid_Rete_Ani_Connesso_0
        sbtid_Rete_Ani_Connesso_1
        sbtid_Rete_Ani_Connesso_2
        sbtid_Rete_Ani_Connesso_3
        sbtid_Rete_Ani_Connessione_0
        sbtid_Rete_Ani_Connessione_1
        sbtid_Rete_Ani_Connessione_2
        sbtid_Rete_Ani_Connessione_3
    End Enum
    '' --------------------------------------------------------------------------------
    ''' <summary>
    ''' </summary>
    ''' <param name="xcbControl"></param>
    ''' <remarks></remarks>
    ''' <revision>
    ''' </revision>
    '' --------------------------------------------------------------------------------
    Public Sub AdjustButtonStyle(ByRef xcbControl As AxXtremeCommandBars.AxCommandBars)
        ' Walks every bar and changes only bars of menu bar type, restyling their buttons, button
        ' popups and split button popups; other bars, and other control types such as combos,
        ' edits, labels and plain popups, keep their style. The ByRef parameter is never
        ' reassigned, so the caller sees only the style changes.
        Dim cbBar As XtremeCommandBars.CommandBar
        Dim cbcControl As XtremeCommandBars.CommandBarControl

        ' The option chooses between two styles: Automatic when text is not shown below icons,
        ' IconAndCaptionBelow when it is. The two loops are otherwise identical, so any change to
        ' which bars or controls are restyled must be made in both.
        If Not (xcbControl.Options.ShowTextBelowIcons) Then
            For Each cbBar In xcbControl
                If (cbBar.Type = XtremeCommandBars.XTPBarType.xtpBarTypeMenuBar) Then
                    For Each cbcControl In cbBar.Controls
                        Select Case cbcControl.Type
                            Case XtremeCommandBars.XTPControlType.xtpControlButton
                                cbcControl.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic
                            ' Button popups and split button popups receive the same style as
                            ' plain buttons, so all three render alike in the menu bar.
                            Case XtremeCommandBars.XTPControlType.xtpControlButtonPopup, XtremeCommandBars.XTPControlType.xtpControlSplitButtonPopup
                                cbcControl.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic
                        End Select
                    Next
                End If
            Next
        Else
            ' Same walk as the branch above, applying the icon-with-caption-below style instead.
            For Each cbBar In xcbControl
                If (cbBar.Type = XtremeCommandBars.XTPBarType.xtpBarTypeMenuBar) Then
                    For Each cbcControl In cbBar.Controls
                        Select Case cbcControl.Type
                            Case XtremeCommandBars.XTPControlType.xtpControlButton
                                cbcControl.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow
                            Case XtremeCommandBars.XTPControlType.xtpControlButtonPopup, XtremeCommandBars.XTPControlType.xtpControlSplitButtonPopup
                                cbcControl.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow
                        End Select
                    Next
                End If
            Next
        End If
    End Sub

    '' --------------------------------------------------------------------------------
    ''' <summary>
    ''' </summary>
    ''' <param name="xcbControl"></param>
    ''' <param name="CommandBarId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' </revision>
    '' --------------------------------------------------------------------------------
    Public Function FindCommandBar(ByRef xcbControl As XtremeCommandBars.CommandBars, ByVal CommandBarId As Long) As XtremeCommandBars.CommandBar
        ' Linear search over a collection indexed from 1 to Count. The first bar whose BarID
        ' matches is returned, so if two bars share an ID, the later one is never found.
        Dim i As Integer

        ' With an empty collection the loop body never runs and execution falls through to
        ' Nothing.
        For i = 1 To xcbControl.Count
            ' Example: with bars whose BarIDs are 0, 1 and 2 in that order, a request for 2
            ' returns Item(3); a request for 7 matches nothing.
            If xcbControl.Item(i).BarID = CommandBarId Then
                FindCommandBar = xcbControl.Item(i)
                Exit Function
            End If
        Next

        ' Reached only when no bar matched, since a match leaves through Exit Function; callers
        ' have to check for Nothing before using the result.
        FindCommandBar = Nothing
    End Function

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function AddPane(ByRef StatusBar As XtremeCommandBars.StatusBar, _
                            ByVal enmStatusBarPane As modCommandBar.enmStatusBarPanesID, _
                            ByVal Width As Integer, _
                            Optional ByVal xtpAlignment As XtremeCommandBars.XTPTextAlignment = XtremeCommandBars.XTPTextAlignment.DT_LEFT, _
                            Optional ByVal xtpStyle As XtremeCommandBars.XTPStatusPaneStyle = XtremeCommandBars.XTPStatusPaneStyle.SBPS_NOBORDERS) _
                            As XtremeCommandBars.StatusBarPane
        ' Creates the pane with the enum value as its ID, then takes its texts from pDsLocalize
        ' under the same enum, so a pane's ID, icon and wording are all keyed by one number.
        Dim objPane As XtremeCommandBars.StatusBarPane
        '
        objPane = StatusBar.AddPane(enmStatusBarPane)
        With objPane
            ' Tooltip and text come from the localizer, not from parameters, so changing a pane's
            ' wording means changing the localization entries for that ID.
            .ToolTip = pDsLocalize.GetToolTip(enmStatusBarPane)
            .Text = pDsLocalize.GetDescription(enmStatusBarPane)
            ' The icon index reuses the pane's numeric ID; for example sbpid_IP gives both pane ID
            ' and icon index 11103, so the pane shows whatever icon is registered under 11103.
            .IconIndex = enmStatusBarPane
            ' When the caller omits them, text is left-aligned and the pane has no border.
            .Alignment = xtpAlignment
            .Style = xtpStyle
            .Width = Width
            ' Each pane added here is made visible; hiding it afterwards is up to the caller
            ' through the returned pane.
            .Visible = True
        End With
        '
        AddPane = objPane
    End Function
    '' ----------------------------------------------------------------------
    ''' <summary>
    ''' Aggiunge un bottoncino alla barra specificata
    ''' </summary>
    ''' <param name="objControls">I controlli della barra</param>
    ''' <param name="enmToolId">Identificativo dell'controllo</param>
    ''' <param name="strCaption">Testo</param>
    ''' <param name="strToolTip">Finestrella ToolTip</param>
    ''' <param name="strDescription">Descrizione controllo</param>
    ''' <param name="blnBeginGroup">Indica se iniziare un gruppo o meno</param>
    ''' <param name="xtpStyle">Stile bottoncino</param>
    ''' <param name="blnCheked">Indica se inizializzare al valore checked</param>
    ''' <param name="blnEnabled">Indica se inizializzare al valore enabled</param>
    ''' <returns>Il controllo inserito</returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' -OGGETTO : Prima implementazione.
    ''' </revision>
    '' ----------------------------------------------------------------------
    Public Function AddButton(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                              ByVal enmToolID As modCommandBar.enmToolsID, _
                              ByVal strCaption As String, _
                              ByVal strToolTip As String, _
                              ByVal strDescription As String, _
                              Optional ByVal blnBeginGroup As Boolean = False, _
                              Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                              Optional ByVal blnCheked As Boolean = False, _
                              Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton
        ' Adds a button whose ID is the numeric enmToolsID value and whose caption, tooltip and
        ' description come straight from the arguments; nothing is localized in this overload.
        Dim objControl As XtremeCommandBars.CommandBarButton
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolID, strCaption)
        objControl.Style = xtpStyle
        objControl.TooltipText = strToolTip
        objControl.DescriptionText = strDescription
        ' True starts a new group at this control, separating it from the controls before it in
        ' the bar.
        objControl.BeginGroup = blnBeginGroup
        objControl.Checked = blnCheked
        objControl.Enabled = blnEnabled
        '
        AddButton = objControl
    End Function
    ''' <summary>
    ''' Overload for any enum: the caller passes only the ID, and caption, tooltip and description
    ''' are all looked up in pDsLocalize by that enum. A call with just a controls collection and an
    ''' enmToolsID picks this overload, because the other one requires three more strings.
    ''' </summary>
    Public Function AddButton(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                              ByVal enmToolID As System.Enum, _
                              Optional ByVal blnBeginGroup As Boolean = False, _
                                                Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                                Optional ByVal blnCheked As Boolean = False, _
                                                Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton
        ' The ID is read through reflection from the enum's value__ field, which holds the
        ' underlying number for any enum type; for example tid_VelviDor_Connetti becomes control
        ' ID 5401.
        Dim objControl As XtremeCommandBars.CommandBarButton
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, enmToolID.GetType.GetField("value__").GetValue(enmToolID), pDsLocalize.GetString(enmToolID))
        ' Tooltip and description use the same enum key as the caption, so all three texts stay in
        ' step with the localization data.
        With objControl
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With
        '
        AddButton = objControl
    End Function
    '' ----------------------------------------------------------------------
    ''' <summary>
    ''' Aggiunge un combo alla barra specificata
    ''' </summary>
    ''' <param name="objControls">I controlli della barra</param>
    ''' <param name="enmToolId">Identificativo dell'controllo</param>
    ''' <param name="strCaption">Testo</param>
    ''' <param name="strToolTip">Finestrella ToolTip</param>
    ''' <param name="strDescription">Descrizione controllo</param>
    ''' <param name="blnBeginGroup">Indica se iniziare un gruppo o meno</param>
    ''' <param name="xtpStyle">Stile bottoncino</param>
    ''' <param name="blnCheked">Indica se inizializzare al valore checked</param>
    ''' <param name="blnEnabled">Indica se inizializzare al valore enabled</param>
    ''' <returns>Il controllo inserito</returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' -OGGETTO : Prima implementazione.
    ''' </revision>
    '' ----------------------------------------------------------------------
#Disable Warning BC42301 ' Commenti XML non validi: errore di analisi XML. Elemento 'revision' non previsto. Sono previsti gli elementi seguenti: 'para', 'paramref', 'permission', 'see', 'seealso'.
    ''' <summary>
    ''' Inserts a combo box with caller-supplied texts. No items are added here; filling the list is
    ''' left to the caller through the returned CommandBarComboBox.
    ''' </summary>
    Public Function AddComboBox(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                ByVal enmToolID As modCommandBar.enmToolsID, _
                                ByVal strCaption As String, _
                                ByVal strToolTip As String, _
                                ByVal strDescription As String, _
                                Optional ByVal blnBeginGroup As Boolean = False, _
                                Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                Optional ByVal blnCheked As Boolean = False, _
                                Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarComboBox
#Enable Warning BC42301 ' Commenti XML non validi: errore di analisi XML. Elemento 'revision' non previsto. Sono previsti gli elementi seguenti: 'para', 'paramref', 'permission', 'see', 'seealso'.
        Dim objControl As XtremeCommandBars.CommandBarComboBox
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlComboBox, enmToolID, strCaption)
        ' The same six properties and defaults are applied as in AddButton, so a combo can also
        ' begin a group or start disabled.
        objControl.Style = xtpStyle
        objControl.TooltipText = strToolTip
        objControl.DescriptionText = strDescription
        objControl.BeginGroup = blnBeginGroup
        objControl.Checked = blnCheked
        objControl.Enabled = blnEnabled
        '
        AddComboBox = objControl
    End Function
    ''' <summary>
    ''' Enum-keyed combo overload: the ID comes from the enum's underlying value, and caption,
    ''' tooltip and description come from pDsLocalize.
    ''' </summary>
    Public Function AddComboBox(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                ByVal enmToolID As System.Enum, _
                                Optional ByVal blnBeginGroup As Boolean = False, _
                                                Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                                Optional ByVal blnCheked As Boolean = False, _
                                                Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarComboBox
        Dim objControl As XtremeCommandBars.CommandBarComboBox
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlComboBox, enmToolID.GetType.GetField("value__").GetValue(enmToolID), pDsLocalize.GetString(enmToolID))
        ' Localized tooltip and description are applied after creation, in the same order as in
        ' the other enum overloads.
        With objControl
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With
        '
        AddComboBox = objControl
    End Function
    '' ----------------------------------------------------------------------
    ''' <summary>
    ''' Aggiunge un controllo che scatena caricamento popup alla barra specificata
    ''' </summary>
    ''' <param name="objControls">I controlli della barra</param>
    ''' <param name="enmToolId">Identificativo dell'controllo</param>
    ''' <param name="strCaption">Testo</param>
    ''' <param name="strToolTip">Finestrella ToolTip</param>
    ''' <param name="strDescription">Descrizione controllo</param>
    ''' <param name="blnBeginGroup">Indica se iniziare un gruppo o meno</param>
    ''' <param name="xtpStyle">Stile bottoncino</param>
    ''' <param name="blnCheked">Indica se inizializzare al valore checked</param>
    ''' <param name="blnEnabled">Indica se inizializzare al valore enabled</param>
    ''' <returns>Il controllo inserito</returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' -OGGETTO : Prima implementazione.
    ''' </revision>
    '' ----------------------------------------------------------------------
    Public Function AddButtonPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                   ByVal enmToolID As modCommandBar.enmToolsID, _
                                   ByVal strCaption As String, _
                                   ByVal strToolTip As String, _
                                   ByVal strDescription As String, _
                                   Optional ByVal blnBeginGroup As Boolean = False, _
                                   Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                   Optional ByVal blnCheked As Boolean = False, _
                                   Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton
        ' Adds a button-popup control, returned as CommandBarButton; this is one of the types
        ' AdjustButtonStyle restyles along with plain buttons when it walks menu bars.
        Dim objControl As XtremeCommandBars.CommandBarButton
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButtonPopup, enmToolID, strCaption)
        objControl.Style = xtpStyle
        objControl.TooltipText = strToolTip
        objControl.DescriptionText = strDescription
        ' Starting a group here separates the popup button from the controls that come before it.
        objControl.BeginGroup = blnBeginGroup
        objControl.Checked = blnCheked
        objControl.Enabled = blnEnabled
        '
        AddButtonPopup = objControl
    End Function
    ''' <summary>
    ''' Enum-keyed button-popup overload; the enum supplies both the ID and the localization key,
    ''' for example enmToolsID.tid_Visualizza yields control ID 5000.
    ''' </summary>
    Public Function AddButtonPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                   ByVal enmToolID As System.Enum, _
                                   Optional ByVal blnBeginGroup As Boolean = False, _
                                                   Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                                   Optional ByVal blnCheked As Boolean = False, _
                                                   Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton
        Dim objControl As XtremeCommandBars.CommandBarButton
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButtonPopup, enmToolID.GetType.GetField("value__").GetValue(enmToolID), pDsLocalize.GetString(enmToolID))
        ' Texts and flags are applied exactly as in the other enum overloads, so only the control
        ' type differs.
        With objControl
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With
        '
        AddButtonPopup = objControl
    End Function
    '' ----------------------------------------------------------------------
    ''' <summary>
    ''' Aggiunge un menù a comparsa alla barra specificata
    ''' </summary>
    ''' <param name="objControls">I controlli della barra</param>
    ''' <param name="enmToolId">Identificativo dell'controllo</param>
    ''' <param name="strCaption">Testo</param>
    ''' <param name="strToolTip">Finestrella ToolTip</param>
    ''' <param name="strDescription">Descrizione controllo</param>
    ''' <param name="blnBeginGroup">Indica se iniziare un gruppo o meno</param>
    ''' <param name="xtpStyle">Stile bottoncino</param>
    ''' <param name="blnCheked">Indica se inizializzare al valore checked</param>
    ''' <param name="blnEnabled">Indica se inizializzare al valore enabled</param>
    ''' <returns>Il controllo inserito</returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' -OGGETTO : Prima implementazione.
    ''' </revision>
    '' ----------------------------------------------------------------------
    Public Function AddPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As modCommandBar.enmToolsID, _
                             ByVal strCaption As String, _
                             ByVal strToolTip As String, _
                             ByVal strDescription As String, _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                             Optional ByVal blnCheked As Boolean = False, _
                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarPopup
        ' Adds a plain popup control, returned as CommandBarPopup. Unlike the button-popup and
        ' split-popup types, this type is not among those AdjustButtonStyle restyles.
        Dim objControl As XtremeCommandBars.CommandBarPopup
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlPopup, enmToolID, strCaption)
        ' The button style set here stays in effect, since AdjustButtonStyle leaves plain popups
        ' alone.
        objControl.Style = xtpStyle
        objControl.TooltipText = strToolTip
        objControl.DescriptionText = strDescription
        objControl.BeginGroup = blnBeginGroup
        objControl.Checked = blnCheked
        objControl.Enabled = blnEnabled
        '
        AddPopup = objControl
    End Function
    ''' <summary>
    ''' Because it accepts any enum, menu identifiers can be passed here as well; for example
    ''' enmMenuID.mid_File gives popup ID 20000, with its caption taken from pDsLocalize.
    ''' </summary>
    Public Function AddPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As System.Enum, _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                             Optional ByVal blnCheked As Boolean = False, _
                                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarPopup
        Dim objControl As XtremeCommandBars.CommandBarPopup
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlPopup, enmToolID.GetType.GetField("value__").GetValue(enmToolID), pDsLocalize.GetString(enmToolID))
        ' Localized tooltip and description follow the caption lookup done in Add, all under the
        ' same enum key.
        With objControl
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With
        '
        AddPopup = objControl
    End Function
    '' ----------------------------------------------------------------------
    ''' <summary>
    ''' Aggiunge una casella di testo alla barra specificata
    ''' </summary>
    ''' <param name="objControls">I controlli della barra</param>
    ''' <param name="enmToolId">Identificativo dell'controllo</param>
    ''' <param name="strCaption">Testo</param>
    ''' <param name="strToolTip">Finestrella ToolTip</param>
    ''' <param name="strDescription">Descrizione controllo</param>
    ''' <param name="blnBeginGroup">Indica se iniziare un gruppo o meno</param>
    ''' <param name="xtpStyle">Stile bottoncino</param>
    ''' <param name="blnCheked">Indica se inizializzare al valore checked</param>
    ''' <param name="blnEnabled">Indica se inizializzare al valore enabled</param>
    ''' <returns>Il controllo inserito</returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' -OGGETTO : Prima implementazione.
    ''' </revision>
    '' ----------------------------------------------------------------------
    Public Function AddEdit(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                            ByVal enmToolID As modCommandBar.enmToolsID, _
                            ByVal strCaption As String, _
                            ByVal strToolTip As String, _
                            ByVal strDescription As String, _
                            Optional ByVal blnBeginGroup As Boolean = False, _
                            Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                            Optional ByVal blnCheked As Boolean = False, _
                            Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarEdit
        ' Adds an edit control with caller-supplied caption, tooltip and description. Its text
        ' content is not set here, only the caption and the common flags.
        Dim objControl As XtremeCommandBars.CommandBarEdit
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlEdit, enmToolID, strCaption)
        objControl.Style = xtpStyle
        objControl.TooltipText = strToolTip
        objControl.DescriptionText = strDescription
        ' BeginGroup, Checked and Enabled default as in the other helpers: no group, unchecked,
        ' enabled.
        objControl.BeginGroup = blnBeginGroup
        objControl.Checked = blnCheked
        objControl.Enabled = blnEnabled
        '
        AddEdit = objControl
    End Function
    ''' <summary>
    ''' Enum-keyed edit overload, doing the same reflection and localization lookups as the other
    ''' enum overloads.
    ''' </summary>
    Public Function AddEdit(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                            ByVal enmToolID As System.Enum, _
                            Optional ByVal blnBeginGroup As Boolean = False, _
                            Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                            Optional ByVal blnCheked As Boolean = False, _
                            Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarEdit
        Dim objControl As XtremeCommandBars.CommandBarEdit
        '
        objControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlEdit, enmToolID.GetType.GetField("value__").GetValue(enmToolID), pDsLocalize.GetString(enmToolID))
        ' Properties are applied after Add returns, so the caption is already localized when
        ' tooltip and description are set.
        With objControl
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With
        '
        AddEdit = objControl
    End Function
    '' ----------------------------------------------------------------------
    ''' <summary>
    ''' Aggiunge un label alla barra specificata
    ''' </summary>
    ''' <param name="objControls">I controlli della barra</param>
    ''' <param name="enmToolId">Identificativo dell'controllo</param>
    ''' <param name="strCaption">Testo</param>
    ''' <param name="strToolTip">Finestrella ToolTip</param>
    ''' <param name="strDescription">Descrizione controllo</param>
    ''' <param name="blnBeginGroup">Indica se iniziare un gruppo o meno</param>
    ''' <param name="xtpStyle">Stile bottoncino</param>
    ''' <param name="blnCheked">Indica se inizializzare al valore checked</param>
    ''' <param name="blnEnabled">Indica se inizializzare al valore enabled</param>
    ''' <returns>Il controllo inserito</returns>
    ''' <remarks></remarks>
    ''' <revision>
    ''' -OGGETTO : Prima implementazione.
    ''' </revision>
    '' ----------------------------------------------------------------------
    Public Function AddLabel(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As modCommandBar.enmToolsID, _
                             ByVal strCaption As String, _
                             ByVal strToolTip As String, _
                             ByVal strDescription As String, _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                             Optional ByVal blnCheked As Boolean = False, _
                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarControl
        ' Adds a label and returns it as the general CommandBarControl type, unlike the other
        ' helpers, which return a specific control type.
        Dim cbcControl As XtremeCommandBars.CommandBarControl
        '
        cbcControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlLabel, enmToolID, strCaption)
        ' A label receives the same six properties as every other helper, including Checked and
        ' Enabled.
        cbcControl.Style = xtpStyle
        cbcControl.TooltipText = strToolTip
        cbcControl.DescriptionText = strDescription
        cbcControl.BeginGroup = blnBeginGroup
        cbcControl.Checked = blnCheked
        cbcControl.Enabled = blnEnabled
        '
        AddLabel = cbcControl
    End Function
    ''' <summary>
    ''' Enum-keyed label overload and the last of the pairs: the ID comes from value__, and all
    ''' three texts come from pDsLocalize under that enum.
    ''' </summary>
    Public Function AddLabel(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As System.Enum, _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                             Optional ByVal blnCheked As Boolean = False, _
                                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarControl
        Dim cbcControl As XtremeCommandBars.CommandBarControl
        '
        cbcControl = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlLabel, enmToolID.GetType.GetField("value__").GetValue(enmToolID), pDsLocalize.GetString(enmToolID))
        ' Settings are applied as in the other enum overloads, so a label added here differs from
        ' a button only in control type.
        With cbcControl
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With
        '
        AddLabel = cbcControl
    End Function

End Module
