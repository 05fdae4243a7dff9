''' <summary>
''' Questo modulo unisce tutte le funzionalità legate alla creazione della Tool/MenuBar
''' e ne definisce gli elementi visibili.
''' </summary>
Friend Module modCommandBar

    ''' <summary>
    ''' Enumerazione dei menu utilizzati nella finestra.
    ''' </summary>
    Public Enum enmBarsID
        ''' <summary>
        ''' Values are plain integers, so either member can be passed straight to FindCommandBar,
        ''' whose Long parameter widens it before it is compared with each bar's BarID.
        ''' </summary>
        bid_Menu = 0
        bid_Main = 1
    End Enum

    ''' <summary>
    ''' Enumerazione delle icone dell'applicazione
    ''' </summary>
    Public Enum enmFenroDorIcone
        ''' <summary>
        ''' Numbering is not contiguous: 1 and 2 stand apart from the block that starts at 100, and
        ''' 102 to 104 are unused, so a new member can take a free value without shifting the
        ''' others.
        ''' </summary>
        dmis_FenroDor = 1
        dmis_VelviDor = 2
        dmis_Ok = 100
        dmis_Annulla = 101
        dmis_Ripristina = 105
        dmis_Download = 106
        dmis_Configura = 107
        dmis_Wizard = 108
        dmis_SrvConsole = 109
        dmis_Shutdown = 110
        dmis_DettagliChiuso = 111
        dmis_DettagliAperto = 112
        dmis_Avanti = 113
        dmis_Indietro = 114
    End Enum

    ''' <summary>
    ''' Enumerazione dei menu dell'interfaccia utente
    ''' </summary>
    Public Enum enmMenuID
        ''' <summary>
        ''' Menu IDs start at 20000, a range that no enmToolsID member uses, so menu IDs and tool
        ''' IDs never collide numerically.
        ''' </summary>
        mid_File = 20000
        mid_Visualizza = 20001
    End Enum

    ''' <summary>
    ''' Enumerazione dei vari testi utilizzati nelle barre di stato
    ''' </summary>
    Public Enum enmStatusBarMessagesID
        ''' <summary>
        ''' Zero-based, so sbmid_Pronto is also the value an uninitialized variable of this type
        ''' holds.
        ''' </summary>
        sbmid_Pronto = 0
        sbmid_Caricamento = 1
    End Enum

    ''' <summary>
    ''' Enumerazione delle diverse aree utilizzate nelle barre di stato
    ''' </summary>
    Public Enum enmStatusBarPanesId
        sid_Idle = 1                'PanelId per ScbTesto

        ''' <summary>
        ''' 59001 is the same number as enmToolsID.tid_Indicatore_Mouse, so this pane and that tool
        ''' share one numeric ID; changing one without the other breaks that match.
        ''' </summary>
        sid_Status_Indicatore_Mouse = 59001
        sid_Status_ProgressBar = 59002
    End Enum

    ''' <summary>
    ''' Enumerazione degli oggetti utilizzati nella toolbar
    ''' </summary>
    Public Enum enmToolsID
        ''' <summary>
        ''' Zero is the default of any enmToolsID variable, so an unassigned tool ID reads as
        ''' tid_None.
        ''' </summary>
        tid_None = 0
        ''' <summary>
        ''' The 4900 block holds the toolbar options: the three size entries (4903-4905) and the
        ''' seven theme entries (4907-4913) follow their parent IDs 4902 and 4906, so a new option
        ''' should take the next free number inside its block.
        ''' </summary>
        tid_ToolBar = 4900
        tid_ToolBar_EtichetteTesto = 4901
        tid_ToolBar_Icone = 4902
        tid_ToolBar_Icone_Piccole = 4903
        tid_ToolBar_Icone_Normali = 4904
        tid_ToolBar_Icone_Grandi = 4905
        tid_ToolBar_Theme = 4906
        tid_ToolBar_Theme_NativeWinXp = 4907
        tid_ToolBar_Theme_Office2000 = 4908
        tid_ToolBar_Theme_OfficeXp = 4909
        tid_ToolBar_Theme_Office2003 = 4910
        tid_ToolBar_Theme_Office2007 = 4911
        tid_ToolBar_Theme_Ribbon = 4912
        tid_ToolBar_Theme_Whidbey = 4913
        ''' <summary>
        ''' Members are matched by value, so gaps such as 5000, 5003 and 5011 are harmless, but a
        ''' new member that reuses a value already taken would make two names equal.
        ''' </summary>
        tid_Visualizza = 5000
        tid_Visualizza_Proprieta = 5003
        tid_Visualizza_Pagine = 5011
        tid_Strumenti_FenroDor_Documento_Stampa = 5301
        tid_Strumenti_FenroDor_Documento_Anteprima = 5302
        ''' <summary>
        ''' The indicators sit far above every other tool ID: Mouse repeats the status pane value
        ''' 59001, and Caps, Num and Scrl run consecutively from 59137.
        ''' </summary>
        tid_Indicatore_Mouse = 59001
        tid_Indicatore_Caps = 59137
        tid_Indicatore_Num = 59138
        tid_Indicatore_Scrl = 59139

        ' Tool - File
        tid_File = 10000
        ''' <summary>
        ''' From 10000 each group owns a block of one hundred: File 10000, Pagina 10100, Zoom 10200,
        ''' Trasmissione 10300, Modifica 10400, Strumenti 10500, with the first member of each group
        ''' on the round number.
        ''' </summary>
        tid_File_Stampa = 10001
        tid_File_StampaDialogo = 10002
        tid_File_Pdf = 10003

        tid_Pagina_Prima = 10100
        tid_Pagina_Precedente = 10101
        tid_Pagina_Corrente = 10102
        tid_Pagina_Successiva = 10103
        tid_Pagina_Ultima = 10104

        ' ID dei tool di zoom
        tid_Zoom_In = 10200
        ''' <summary>
        ''' tid_Zoom_Value sits numerically between Zoom_In and Zoom_Out; the [Enum] overloads of
        ''' the Add functions accept any such member and use its number as the control ID.
        ''' </summary>
        tid_Zoom_Value = 10201
        tid_Zoom_Out = 10202
        tid_Zoom_DimensioneReale = 10203
        tid_Zoom_AdattaFinestra = 10204
        tid_Zoom_AdattaLargezza = 10205
        tid_Zoom_AdattaAltezza = 10206


        ' \\----------------------------------------------------------------------- Trasmissione
        tid_Trasmissione_Annulla_Anteprima = 10300

        ' \\----------------------------------------------------------------------- Modifica
        tid_Modifica_CopiaTesto = 10402
        ''' <summary>
        ''' 10402 and 10404 leave 10400, 10401 and 10403 free inside the Modifica block.
        ''' </summary>
        tid_Modifica_Testo = 10404

        ' \\----------------------------------------------------------------------- Strumenti
        tid_Strumenti_VelviDor_VdsEditor = 10500
    End Enum

    ''' <summary>
    ''' Apporta delle modifiche di stile ai pulsanti della toolbar contenuti nella collezione passata.
    ''' </summary>
    ''' <param name="xcbControl">Collezione da modificare.</param>
    Public Sub AdjustButtonStyle(ByRef xcbControl As AxXtremeCommandBars.AxCommandBars)

        ' Variabili
        Dim CurrentCommandBar As XtremeCommandBars.CommandBar
        Dim CurrentControl As XtremeCommandBars.CommandBarControl

        ' Modifico lo stile dei vari pulsanti in un colpo solo
        ' Evito di scrivere qualcosa tipo 
        '       xcbControl(i).Style = xtpButtonIconAndCaption
        ' Verificando se i testi sono mostrati o nascosti assegnazione lo stile in automatico
        With xcbControl

            ' Both branches walk the same bars and controls and differ only in the style they
            ' assign. The option is read at call time, so the Sub must run again after
            ' ShowTextBelowIcons changes and after new buttons are added, or those buttons keep
            ' the style they were created with.
            If .Options.ShowTextBelowIcons = False Then
                For Each CurrentCommandBar In xcbControl
                    ' Only bars of the normal type are touched; on bars of any other XTPBarType
                    ' the buttons keep their styles whatever the text option says.
                    If CurrentCommandBar.Type = XtremeCommandBars.XTPBarType.xtpBarTypeNormal Then
                        For Each CurrentControl In CurrentCommandBar.Controls
                            Select Case CurrentControl.Type
                                ' Only these three button kinds are restyled; combo boxes, edits,
                                ' labels and plain popups match no Case, since there is no Case
                                ' Else, and are left as they are.
                                Case XtremeCommandBars.XTPControlType.xtpControlButton, _
                                     XtremeCommandBars.XTPControlType.xtpControlButtonPopup, _
                                     XtremeCommandBars.XTPControlType.xtpControlSplitButtonPopup
                                    ' With text below icons off, Automatic leaves the choice of
                                    ' icon or caption to the library, so no per-button style is
                                    ' needed.
                                    CurrentControl.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic
                            End Select

                        Next CurrentControl
                    End If
                Next
            Else
                ' Same traversal as the branch above; an empty collection or a bar with no
                ' controls just ends the loop with nothing changed.
                For Each CurrentCommandBar In xcbControl
                    If CurrentCommandBar.Type = XtremeCommandBars.XTPBarType.xtpBarTypeNormal Then
                        For Each CurrentControl In CurrentCommandBar.Controls
                            Select Case CurrentControl.Type
                                Case XtremeCommandBars.XTPControlType.xtpControlButton, _
                                     XtremeCommandBars.XTPControlType.xtpControlButtonPopup, _
                                     XtremeCommandBars.XTPControlType.xtpControlSplitButtonPopup
                                    ' Caption below the icon is the layout that matches
                                    ' ShowTextBelowIcons being on.
                                    CurrentControl.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow
                            End Select

                        Next CurrentControl
                    End If
                Next
            End If

        End With

    End Sub

    ''' <summary>
    ''' Questa funzione ritorna una commandbar della collezione indicata se correttamente trovata
    ''' </summary>
    ''' <param name="xcbControl">Collezione in cui cercare</param>
    ''' <param name="CommandBarId">CommandBar da cercare</param>
    Public Function FindCommandBar(ByRef xcbControl As XtremeCommandBars.CommandBars, _
                          ByVal CommandBarId As Long) As XtremeCommandBars.CommandBar
        ' Variabili
        Dim I As Integer

        ' The collection is passed ByRef but never reassigned. When it is empty, Count is 0, the
        ' loop body never runs and Nothing is returned, so callers must test the result before
        ' using it.
        With xcbControl
            ' Ricerco una commandbar con l'ID indicato
            For I = 1 To .Count
                ' Items are read by index from 1 to Count, and the first bar whose BarID equals
                ' the requested ID wins, so when IDs are duplicated the later bars are never
                ' returned.
                If .Item(I).BarID = CommandBarId Then
                    ' Returning from inside the With block and the loop leaves both at once; e.g.
                    ' with bars whose BarIDs are 0 and 1, a request for 1 reads item 1 (no match),
                    ' then item 2, and returns it.
                    Return .Item(I)
                End If
            Next
        End With

        ' Nessuna commandbar individuata
        Return Nothing

    End Function


#Region " CommandBarControls"

    ''' <summary>
    ''' Aggiunge alla collezione dei Controls un controllo di tipo CommandBarButton.
    ''' </summary>
    Public Function AddButton(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                              ByVal enmToolID As modCommandBar.enmToolsID, _
                              ByVal strCaption As String, _
                              ByVal strToolTip As String, _
                              ByVal strDescription As String, _
                              Optional ByVal blnBeginGroup As Boolean = False, _
                              Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                              Optional ByVal blnCheked As Boolean = False, _
                              Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton

        ' Creo nuovo elemento
        AddButton = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, _
                                    enmToolID, _
                                    strCaption)
        ' Add creates and appends the control in one call, taking the type, the enum value as
        ' numeric ID and the caption; every property below then overrides whatever default Add
        ' gave it. The result is held in the function's own name, which is what the caller gets
        ' back.
        With AddButton
            .Style = xtpStyle
            .TooltipText = strToolTip
            .DescriptionText = strDescription
            ' When all optional arguments are left out, the control ends up ungrouped, unchecked,
            ' enabled and in the automatic style, which AdjustButtonStyle may later override for
            ' buttons.
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge alla collezione dei Controls un controllo di tipo CommandBarButton.
    ''' Documentazione in italiano fare riferimento alla funzione AddButton in questo modulo.
    ''' </summary>
    Public Function AddButton(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                              ByVal enmToolID As [Enum], _
                              Optional ByVal blnBeginGroup As Boolean = False, _
                              Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                              Optional ByVal blnCheked As Boolean = False, _
                              Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton

        ' Creo nuovo elemento
        AddButton = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, _
                CInt(enmToolID.GetType().GetField("value__").GetValue(enmToolID)), _
                pDsLocalize.GetString(enmToolID))
        ' The ID passed to Add comes from reflection: every .NET enum keeps its number in an
        ' instance field named value__, so this works for any enum type, e.g. enmMenuID.mid_File
        ' gives 20000 and enmToolsID.tid_File_Pdf gives 10003. CInt requires that number to fit in
        ' an Integer, and a Nothing argument fails at GetType. The caption was looked up in
        ' pDsLocalize with the enum value itself as key.
        With AddButton
            .Style = xtpStyle
            ' Tooltip and description also come from the shared pDsLocalize in modGenerale, keyed
            ' by the same enum value, instead of strings from the caller. A call made only with
            ' the controls and an enum value resolves to this overload, because the other one
            ' requires three strings.
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge alla collezione dei controlli una combobox.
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

        ' Creo nuovo elemento
        AddComboBox = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlComboBox, _
                                      enmToolID, _
                                      strCaption)
        ' Same pattern as AddButton with a combo box as control type; Style and Checked are still
        ' set, and AdjustButtonStyle never restyles combo boxes.
        With AddComboBox
            .Style = xtpStyle
            .TooltipText = strToolTip
            .DescriptionText = strDescription
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge alla collezione dei controlli una combobox.
    ''' Documentazione in italiano fare riferimento alla funzione AddComboBox in questo modulo.
    ''' </summary>
    Public Function AddComboBox(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                ByVal enmToolID As [Enum], _
                                Optional ByVal blnBeginGroup As Boolean = False, _
                                Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                Optional ByVal blnCheked As Boolean = False, _
                                Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarComboBox

        ' Creo nuovo elemento
        AddComboBox = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlComboBox, _
                CInt(enmToolID.GetType().GetField("value__").GetValue(enmToolID)), _
                pDsLocalize.GetString(enmToolID))
        ' Identical to the [Enum] AddButton apart from the control type, so the combo box's ID is
        ' the enum's underlying number and its texts come from pDsLocalize.
        With AddComboBox
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge alla collezione dei controlli un controllo di tipo popup button.
    ''' </summary>
    Public Function AddButtonPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                   ByVal enmToolID As modCommandBar.enmToolsID, _
                                   ByVal strCaption As String, _
                                   ByVal strToolTip As String, _
                                   ByVal strDescription As String, _
                                   Optional ByVal blnBeginGroup As Boolean = False, _
                                   Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                   Optional ByVal blnCheked As Boolean = False, _
                                   Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton

        ' Creo nuovo elemento
        AddButtonPopup = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButtonPopup, _
                                         enmToolID, _
                                         strCaption)
        ' Button popups are one of the kinds AdjustButtonStyle restyles, so the xtpStyle given
        ' here lasts only until that Sub next runs over a normal bar holding this control.
        With AddButtonPopup
            .Style = xtpStyle
            .TooltipText = strToolTip
            .DescriptionText = strDescription
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge alla collezione dei controlli un controllo di tipo popup button.
    ''' Documentazione in italiano fare riferimento alla funzione AddButtonPopup in questo modulo.
    ''' </summary>
    Public Function AddButtonPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                                   ByVal enmToolID As [Enum], _
                                   Optional ByVal blnBeginGroup As Boolean = False, _
                                   Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                                   Optional ByVal blnCheked As Boolean = False, _
                                   Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarButton

        ' Creo nuovo elemento
        AddButtonPopup = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlButtonPopup, _
                CInt(enmToolID.GetType().GetField("value__").GetValue(enmToolID)), _
                pDsLocalize.GetString(enmToolID))
        ' Reflection and localization work as in the [Enum] AddButton; only the control type
        ' passed to Add differs, and the result is returned as CommandBarButton.
        With AddButtonPopup
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge un menù popup alla collezione
    ''' </summary>
    Public Function AddPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As modCommandBar.enmToolsID, _
                             ByVal strCaption As String, _
                             ByVal strToolTip As String, _
                             ByVal strDescription As String, _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                             Optional ByVal blnCheked As Boolean = False, _
                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarPopup

        ' Creo nuovo elemento
        AddPopup = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlPopup, _
                                   enmToolID, _
                                   strCaption)
        ' Plain popups are not among the types AdjustButtonStyle changes, so the style set here
        ' stays as given.
        With AddPopup
            .Style = xtpStyle
            .TooltipText = strToolTip
            .DescriptionText = strDescription
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge un menù popup alla collezione
    ''' Documentazione in italiano fare riferimento alla funzione AddPopup in questo modulo.
    ''' </summary>
    Public Function AddPopup(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As [Enum], _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                             Optional ByVal blnCheked As Boolean = False, _
                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarPopup

        ' Creo nuovo elemento
        AddPopup = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlPopup, _
                CInt(enmToolID.GetType().GetField("value__").GetValue(enmToolID)), _
                pDsLocalize.GetString(enmToolID))
        ' Works like the other [Enum] overloads; for example, passing enmMenuID.mid_Visualizza
        ' creates a popup with ID 20001 and the texts pDsLocalize returns for that member.
        With AddPopup
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge una finestra di testo alla collezione
    ''' </summary>
    Public Function AddEdit(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                            ByVal enmToolID As modCommandBar.enmToolsID, _
                            ByVal strCaption As String, _
                            ByVal strToolTip As String, _
                            ByVal strDescription As String, _
                            Optional ByVal blnBeginGroup As Boolean = False, _
                            Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                            Optional ByVal blnCheked As Boolean = False, _
                            Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarEdit

        ' Creo nuovo elemento
        AddEdit = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlEdit, _
                                   enmToolID, _
                                   strCaption)
        ' Edit controls are left alone by AdjustButtonStyle, so the style given here is the one
        ' they keep.
        With AddEdit
            .Style = xtpStyle
            .TooltipText = strToolTip
            .DescriptionText = strDescription
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge una finestra di testo alla collezione
    ''' Documentazione in italiano fare riferimento alla funzione AddEdit in questo modulo.
    ''' </summary>
    Public Function AddEdit(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                            ByVal enmToolID As [Enum], _
                            Optional ByVal blnBeginGroup As Boolean = False, _
                            Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                            Optional ByVal blnCheked As Boolean = False, _
                            Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarEdit

        ' Creo nuovo elemento
        AddEdit = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlEdit, _
                CInt(enmToolID.GetType().GetField("value__").GetValue(enmToolID)), _
                pDsLocalize.GetString(enmToolID))
        ' The parameter accepts any [Enum], so the ID is the member's number whatever its type,
        ' and nothing here stops two enum types from giving the same ID in one controls
        ' collection.
        With AddEdit
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge un label alla collezione
    ''' </summary>
    Public Function AddLabel(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As modCommandBar.enmToolsID, _
                             ByVal strCaption As String, _
                             ByVal strToolTip As String, _
                             ByVal strDescription As String, _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                             Optional ByVal blnCheked As Boolean = False, _
                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarControl

        ' Creo nuovo elemento
        AddLabel = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlLabel, _
                                   enmToolID, _
                                   strCaption)
        ' Unlike the other Add functions, which return a specific control class, the result is
        ' typed only as CommandBarControl; labels are also skipped by AdjustButtonStyle.
        With AddLabel
            .Style = xtpStyle
            .TooltipText = strToolTip
            .DescriptionText = strDescription
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

    ''' <summary>
    ''' Aggiunge un label alla collezione
    ''' Documentazione in italiano fare riferimento alla funzione AddLabel in questo modulo.
    ''' </summary>
    Public Function AddLabel(ByRef objControls As XtremeCommandBars.CommandBarControls, _
                             ByVal enmToolID As [Enum], _
                             Optional ByVal blnBeginGroup As Boolean = False, _
                             Optional ByVal xtpStyle As XtremeCommandBars.XTPButtonStyle = XtremeCommandBars.XTPButtonStyle.xtpButtonAutomatic, _
                             Optional ByVal blnCheked As Boolean = False, _
                             Optional ByVal blnEnabled As Boolean = True) As XtremeCommandBars.CommandBarControl

        ' Creo nuovo elemento
        AddLabel = objControls.Add(XtremeCommandBars.XTPControlType.xtpControlLabel, _
                CInt(enmToolID.GetType().GetField("value__").GetValue(enmToolID)), _
                pDsLocalize.GetString(enmToolID))
        ' Same reflection and localization as the other [Enum] overloads; with all defaults, the
        ' label is enabled, unchecked and starts no group.
        With AddLabel
            .Style = xtpStyle
            .TooltipText = pDsLocalize.GetToolTip(enmToolID)
            .DescriptionText = pDsLocalize.GetDescription(enmToolID)
            .BeginGroup = blnBeginGroup
            .Checked = blnCheked
            .Enabled = blnEnabled
        End With

    End Function

#End Region

End Module
