' Stand-in for the Codejock Xtreme CommandBars ActiveX control, library part (XtremeCommandBars):
' bars, their controls, status bar panes, key bindings, options, the icons of the image manager,
' the global settings and the XTP* enums, drawn with Windows Forms ToolStrips.
Imports AxXtremeCommandBars

Namespace XtremeCommandBars

    Public Enum XTPBarType
        xtpBarTypeNormal
        xtpBarTypeMenuBar
        xtpBarTypePopup
    End Enum

    Public Enum XTPBarPosition
        xtpBarTop
        xtpBarPopup
    End Enum

    Public Enum XTPControlType
        xtpControlButton = 1
        xtpControlPopup
        xtpControlButtonPopup
        xtpControlSplitButtonPopup
        xtpControlComboBox
        xtpControlEdit
        xtpControlLabel
    End Enum

    Public Enum XTPButtonStyle
        xtpButtonAutomatic
        xtpButtonCaption
        xtpButtonIconAndCaptionBelow
    End Enum

    Public Enum XTPTextAlignment
        DT_LEFT
        xtpAlignLeft = DT_LEFT
        xtpAlignCenter
        xtpAlignRight
    End Enum

    <Flags()> Public Enum XTPStatusPaneStyle
        sbpsNormal = 0
        SBPS_NOBORDERS = 1
        xtpStatusPaneNoBorders = SBPS_NOBORDERS
        sbpsNoBorders = SBPS_NOBORDERS
        xtpStatusPaneStretch = 2
        sbpsStretch = xtpStatusPaneStretch
    End Enum

    <Flags()> Public Enum XTPToolBarFlags
        xtpFlagHideWrap = 1
        xtpFlagStretched = 2
    End Enum

    <Flags()> Public Enum XTPControlFlags
        xtpFlagControlStretched = 1
    End Enum

    Public Enum XTPCommandBarEditStyle
        xtpEditStyleCenter = 1
    End Enum

    Public Enum XTPVisualTheme
        xtpThemeOffice2000
        xtpThemeOfficeXP
        xtpThemeOffice2003
        xtpThemeNativeWinXP
        xtpThemeWhidbey
        xtpThemeOffice2007
        xtpThemeRibbon
    End Enum

    ''' <summary>Global settings: the values are only stored.</summary>
    Public Class CommandBarsGlobalSettings
        Public Property License As String
        Public Property ResourceFile As String
        Public Property Title As String
    End Class

    Public Class CommandBarsGlobalSettingsClass
        Inherits CommandBarsGlobalSettings
    End Class

    ''' <summary>The bars of a command bars control, from 1 to Count.</summary>
    Public Interface CommandBars
        Inherits IEnumerable
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(ByVal Index As Integer) As CommandBar
    End Interface

    ''' <summary>Icons by id (the image manager's art is not available: the set starts empty).</summary>
    Public Class ImageManagerIcons
        Friend ReadOnly mImmagini As New Dictionary(Of Integer, Image)

        Public ReadOnly Property Count As Integer
            Get
                Return mImmagini.Count
            End Get
        End Property

        Public Sub AddIcons(ByVal Icons As ImageManagerIcons)
            If Icons Is Nothing Then Return
            For Each kv In Icons.mImmagini
                mImmagini(kv.Key) = kv.Value
            Next
        End Sub

        Friend Function Immagine(ByVal Id As Integer) As Image
            Dim img As Image = Nothing
            mImmagini.TryGetValue(Id, img)
            Return img
        End Function
    End Class

    Public Class Options
        Private ReadOnly mOwner As AxCommandBars
        Private mLargeIcons, mTestoSotto As Boolean
        Friend mIconeGrandi As New Size(24, 24)
        Friend mIconePiccole As New Size(16, 16)

        Friend Sub New(ByVal Owner As AxCommandBars)
            mOwner = Owner
        End Sub

        ''' <summary>
        ''' These two settings are only stored here and change nothing on screen. In Codejock,
        ''' IconsWithShadow draws a shadow under the icons, and ShowExpandButtonAlways keeps the
        ''' expand button of the toolbars shown.
        ''' </summary>
        Public Property IconsWithShadow As Boolean
        Public Property ShowExpandButtonAlways As Boolean

        Public Property LargeIcons As Boolean
            Get
                Return mLargeIcons
            End Get
            Set(ByVal value As Boolean)
                mLargeIcons = value
                mOwner.ApplicaAspetto()
            End Set
        End Property

        Public Property ShowTextBelowIcons As Boolean
            Get
                Return mTestoSotto
            End Get
            Set(ByVal value As Boolean)
                mTestoSotto = value
                mOwner.ApplicaAspetto()
            End Set
        End Property

        Public Sub SetIconSize(ByVal LargeIcons As Boolean, ByVal Width As Integer, ByVal Height As Integer)
            If LargeIcons Then mIconeGrandi = New Size(Width, Height) Else mIconePiccole = New Size(Width, Height)
            mOwner.ApplicaAspetto()
        End Sub

        Friend ReadOnly Property DimensioneIcone As Size
            Get
                Return If(mLargeIcons, mIconeGrandi, mIconePiccole)
            End Get
        End Property
    End Class

    Public Class PaintManager
        Public Property EnableAnimation As Boolean
    End Class

    ''' <summary>Shortcut keys: a key (virtual key code) with modifiers (4 Shift, 8 Control, 16 Alt) runs a command id.</summary>
    Public Class KeyBindings
        Private ReadOnly mOwner As AxCommandBars
        Friend ReadOnly mTasti As New List(Of Integer())

        Friend Sub New(ByVal Owner As AxCommandBars)
            mOwner = Owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mTasti.Count
            End Get
        End Property

        Public Sub Add(ByVal fVirt As Integer, ByVal Key As Integer, ByVal Cmd As Integer)
            mTasti.Add(New Integer() {fVirt, Key, Cmd})
            mOwner.AgganciaTastiera()
        End Sub

        ''' <summary>The command id bound to the key pressed, or -1.</summary>
        Friend Function Comando(ByVal e As KeyEventArgs) As Integer
            For Each t In mTasti
                If t(1) = CInt(e.KeyCode) AndAlso ((t(0) And 4) <> 0) = e.Shift AndAlso
                   ((t(0) And 8) <> 0) = e.Control AndAlso ((t(0) And 16) <> 0) = e.Alt Then Return t(2)
            Next
            Return -1
        End Function
    End Class

    ''' <summary>A menu bar, toolbar or popup, shown by a ToolStrip.</summary>
    Public Class CommandBar
        Friend ReadOnly mOwner As AxCommandBars
        Friend ReadOnly mStrip As ToolStrip
        Friend mSelezionato As CommandBarControl
        Private ReadOnly mTipo As XTPBarType
        Private ReadOnly mControlli As CommandBarControls
        Private mVisibile As Boolean = True
        Private mFlags As XTPToolBarFlags
        Private mInAdatta As Boolean

        Friend Sub New(ByVal Owner As AxCommandBars, ByVal Strip As ToolStrip, ByVal Tipo As XTPBarType)
            mOwner = Owner
            mStrip = Strip
            mTipo = Tipo
            mControlli = New CommandBarControls(Me)
            ' On Layout, which comes before the strip places its items: on SizeChanged they had
            ' already overflowed with the old widths.
            AddHandler mStrip.Layout, Sub() AdattaLarghezze()
        End Sub

        Friend ReadOnly Property StileMenu As Boolean
            Get
                Return TypeOf mStrip Is MenuStrip OrElse TypeOf mStrip Is ToolStripDropDown
            End Get
        End Property

        Public ReadOnly Property Controls As CommandBarControls
            Get
                Return mControlli
            End Get
        End Property

        Public ReadOnly Property Type As XTPBarType
            Get
                Return mTipo
            End Get
        End Property

        Public Property BarID As Integer

        Public Property Title As String
            Get
                Return mStrip.Text
            End Get
            Set(ByVal value As String)
                mStrip.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Both values are only stored here. In Codejock, Customizable lets the user customize the
        ''' bar, and Closeable decides whether a floating toolbar can be closed by the user.
        ''' </summary>
        Public Property Customizable As Boolean
        Public Property Closeable As Boolean

        Public Property ShowGripper As Boolean
            Get
                Return mStrip.GripStyle = ToolStripGripStyle.Visible
            End Get
            Set(ByVal value As Boolean)
                mStrip.GripStyle = If(value, ToolStripGripStyle.Visible, ToolStripGripStyle.Hidden)
            End Set
        End Property

        Public Sub EnableDocking(ByVal Flags As XTPToolBarFlags)
            ' Only the flags are stored here, and nothing in this stub reads them back, so the bar
            ' docks and sizes only as its ToolStrip does. In Codejock, EnableDocking sets how the
            ' bar may dock, and xtpFlagStretched makes a toolbar fill its whole row.
            mFlags = Flags
        End Sub

        Public Property Visible As Boolean
            Get
                Return mVisibile
            End Get
            Set(ByVal value As Boolean)
                mVisibile = value
                If mTipo <> XTPBarType.xtpBarTypePopup Then
                    mStrip.Visible = value
                    mOwner.DisponiBarre()
                End If
            End Set
        End Property

        ''' <summary>The control of this bar that has the keyboard focus, or Nothing.</summary>
        Public ReadOnly Property SelectedControl As CommandBarControl
            Get
                Return mSelezionato
            End Get
        End Property

        Public Function FindControl(ByVal Type As XTPControlType, ByVal Id As Integer, Optional ByVal Visible As Boolean = False, Optional ByVal Recursive As Boolean = False) As CommandBarControl
            For Each c As CommandBarControl In mControlli
                If c.Type = Type AndAlso c.Id = Id AndAlso (Not Visible OrElse c.Visible) Then Return c
            Next
            If Recursive Then
                For Each c As CommandBarControl In mControlli
                    If TypeOf c Is CommandBarPopup Then
                        Dim r = DirectCast(c, CommandBarPopup).CommandBar.FindControl(Type, Id, Visible, True)
                        If r IsNot Nothing Then Return r
                    End If
                Next
            End If
            Return Nothing
        End Function

        ''' <summary>First control with this id in the bar or its popups, whatever its type.</summary>
        Friend Function CercaId(ByVal Id As Integer) As CommandBarControl
            For Each c As CommandBarControl In mControlli
                If c.Id = Id Then Return c
                If TypeOf c Is CommandBarPopup Then
                    Dim r = DirectCast(c, CommandBarPopup).CommandBar.CercaId(Id)
                    If r IsNot Nothing Then Return r
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>Shows a popup bar at the mouse position.</summary>
        Public Sub ShowPopup()
            If TypeOf mStrip Is ToolStripDropDown Then DirectCast(mStrip, ToolStripDropDown).Show(Cursor.Position)
        End Sub

        ''' <summary>Stretched controls share the width the other controls leave free.</summary>
        Friend Sub AdattaLarghezze()
            If StileMenu OrElse mInAdatta Then Return
            Dim stirati As New List(Of ToolStripItem)
            Dim occupato As Integer = 0
            For Each c As CommandBarControl In mControlli
                If c.Visible AndAlso (c.Flags And XTPControlFlags.xtpFlagControlStretched) <> 0 Then stirati.Add(c.mItem)
            Next
            If stirati.Count = 0 Then Return
            For Each it As ToolStripItem In mStrip.Items
                If it.Available AndAlso Not stirati.Contains(it) Then occupato += it.Width + it.Margin.Horizontal
            Next
            mInAdatta = True
            Try
                Dim libero As Integer = mStrip.DisplayRectangle.Width - occupato - 4
                For Each it In stirati
                    it.AutoSize = False
                    it.Width = Math.Max(20, libero \ stirati.Count - it.Margin.Horizontal)
                Next
                mStrip.PerformLayout()
            Finally
                mInAdatta = False
            End Try
        End Sub
    End Class

    ''' <summary>The controls of a bar, from 1 to Count.</summary>
    Public Class CommandBarControls
        Implements IEnumerable

        Private ReadOnly mBar As CommandBar
        Private ReadOnly mLista As New List(Of CommandBarControl)

        Friend Sub New(ByVal Bar As CommandBar)
            mBar = Bar
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As CommandBarControl
            Get
                Return mLista(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.ToArray().GetEnumerator()
        End Function

        Public Function Add(ByVal Type As XTPControlType, ByVal Id As Integer, ByVal Caption As String) As CommandBarControl
            Dim c As CommandBarControl
            Select Case Type
                Case XTPControlType.xtpControlPopup, XTPControlType.xtpControlButtonPopup, XTPControlType.xtpControlSplitButtonPopup
                    c = New CommandBarPopup()
                Case XTPControlType.xtpControlComboBox
                    c = New CommandBarComboBox()
                Case XTPControlType.xtpControlEdit
                    c = New CommandBarEdit()
                Case XTPControlType.xtpControlButton
                    c = New CommandBarButton()
                Case Else
                    c = New CommandBarControl()
            End Select
            c.Inizializza(mBar, Type, Id, Caption)
            mBar.mStrip.Items.Add(c.mItem)
            mLista.Add(c)
            mBar.AdattaLarghezze()
            Return c
        End Function

        Friend Sub Svuota()
            mLista.Clear()
        End Sub
    End Class

    ''' <summary>A control of a bar (a label when created as such); the other kinds derive from it.</summary>
    Public Class CommandBarControl
        Friend mItem As ToolStripItem
        Friend mBar As CommandBar
        Private mSeparatore As ToolStripSeparator
        Private mTipo As XTPControlType
        Private mId, mIconId As Integer
        Private mStile As XTPButtonStyle
        Private mSpuntato As Boolean
        Private mFlags As XTPControlFlags

        Friend Sub Inizializza(ByVal Bar As CommandBar, ByVal Tipo As XTPControlType, ByVal Id As Integer, ByVal Caption As String)
            mBar = Bar
            mTipo = Tipo
            mId = Id
            mIconId = Id
            mItem = CreaElemento(Caption)
            ApplicaStile()
        End Sub

        Friend Overridable Function CreaElemento(ByVal Caption As String) As ToolStripItem
            Return New ToolStripLabel(Caption)
        End Function

        Friend ReadOnly Property Owner As AxCommandBars
            Get
                Return mBar.mOwner
            End Get
        End Property

        Public ReadOnly Property Id As Integer
            Get
                Return mId
            End Get
        End Property

        Public ReadOnly Property Type As XTPControlType
            Get
                Return mTipo
            End Get
        End Property

        Public ReadOnly Property Parent As CommandBar
            Get
                Return mBar
            End Get
        End Property

        Public Property Caption As String
            Get
                Return mItem.Text
            End Get
            Set(ByVal value As String)
                mItem.Text = value
            End Set
        End Property

        Public Overridable Property Text As String
            Get
                Return Caption
            End Get
            Set(ByVal value As String)
                Caption = value
            End Set
        End Property

        Public Property TooltipText As String
            Get
                Return mItem.ToolTipText
            End Get
            Set(ByVal value As String)
                mItem.ToolTipText = value
            End Set
        End Property

        Public Property DescriptionText As String

        Public Property Style As XTPButtonStyle
            Get
                Return mStile
            End Get
            Set(ByVal value As XTPButtonStyle)
                mStile = value
                ApplicaStile()
            End Set
        End Property

        Public Property IconId As Integer
            Get
                Return mIconId
            End Get
            Set(ByVal value As Integer)
                mIconId = value
                ApplicaStile()
            End Set
        End Property

        Public Property Flags As XTPControlFlags
            Get
                Return mFlags
            End Get
            Set(ByVal value As XTPControlFlags)
                mFlags = value
                mBar.AdattaLarghezze()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mItem.Enabled
            End Get
            Set(ByVal value As Boolean)
                mItem.Enabled = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mItem.Available
            End Get
            Set(ByVal value As Boolean)
                mItem.Visible = value ' under Mono, Available leaves a hosted control (a combo) shown
                If mSeparatore IsNot Nothing Then mSeparatore.Available = value
                mBar.AdattaLarghezze()
            End Set
        End Property

        Public Property Checked As Boolean
            Get
                Return mSpuntato
            End Get
            Set(ByVal value As Boolean)
                mSpuntato = value
                If TypeOf mItem Is ToolStripButton Then DirectCast(mItem, ToolStripButton).Checked = value
                If TypeOf mItem Is ToolStripMenuItem Then DirectCast(mItem, ToolStripMenuItem).Checked = value
            End Set
        End Property

        ''' <summary>A separator before the control (none before the first control of a bar).</summary>
        Public Property BeginGroup As Boolean
            Get
                Return mSeparatore IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                Dim items = mBar.mStrip.Items
                If value AndAlso mSeparatore Is Nothing Then
                    Dim i = items.IndexOf(mItem)
                    If i <> 0 Then
                        mSeparatore = New ToolStripSeparator() With {.Available = mItem.Available}
                        If i < 0 Then items.Add(mSeparatore) Else items.Insert(i, mSeparatore)
                    End If
                ElseIf Not value AndAlso mSeparatore IsNot Nothing Then
                    items.Remove(mSeparatore)
                    mSeparatore = Nothing
                End If
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mItem.Width
            End Get
            Set(ByVal value As Integer)
                mItem.AutoSize = False
                mItem.Width = value
                If TypeOf mItem Is ToolStripControlHost Then DirectCast(mItem, ToolStripControlHost).Control.Width = value
                mBar.AdattaLarghezze()
            End Set
        End Property

        ''' <summary>Runs the control: raises Execute with it.</summary>
        Public Sub Execute()
            Owner.SollevaExecute(Me)
        End Sub

        ''' <summary>Caption and icon as the style, the kind of bar and the icons available ask.</summary>
        Friend Sub ApplicaStile()
            If mItem Is Nothing OrElse TypeOf mItem Is ToolStripControlHost Then Return
            Dim img = Owner.Icons.Immagine(mIconId)
            mItem.Image = img
            mItem.TextImageRelation = TextImageRelation.ImageBeforeText
            Select Case mStile
                Case XTPButtonStyle.xtpButtonCaption
                    mItem.DisplayStyle = ToolStripItemDisplayStyle.Text
                Case XTPButtonStyle.xtpButtonIconAndCaptionBelow
                    mItem.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                    mItem.TextImageRelation = TextImageRelation.ImageAboveText
                Case Else
                    mItem.DisplayStyle = If(img IsNot Nothing AndAlso Not mBar.StileMenu AndAlso mTipo <> XTPControlType.xtpControlLabel,
                                            ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.ImageAndText)
            End Select
        End Sub

        ''' <summary>Hooks the edit part of a combo or edit box: focus, keys and Enter.</summary>
        Friend Sub AgganciaCasella(ByVal Casella As Control)
            AddHandler Casella.Enter, Sub() mBar.mSelezionato = Me
            AddHandler Casella.Leave, Sub() If mBar.mSelezionato Is Me Then mBar.mSelezionato = Nothing
            AddHandler Casella.KeyDown, Sub(s As Object, e As KeyEventArgs) Owner.TastoPremuto(Me, e)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Friend Overrides Function CreaElemento(ByVal Caption As String) As ToolStripItem
            Dim it As ToolStripItem
            If mBar.StileMenu Then it = New ToolStripMenuItem(Caption) Else it = New ToolStripButton(Caption)
            AddHandler it.Click, Sub() Execute()
            Return it
        End Function
    End Class

    ''' <summary>A popup (menu entry, drop-down or split button) with its own bar.</summary>
    Public Class CommandBarPopup
        Inherits CommandBarButton

        Private mBarraPopup As CommandBar

        Friend Overrides Function CreaElemento(ByVal Caption As String) As ToolStripItem
            Dim it As ToolStripDropDownItem
            If mBar.StileMenu Then
                it = New ToolStripMenuItem(Caption)
            ElseIf Type = XTPControlType.xtpControlSplitButtonPopup Then
                Dim sb As New ToolStripSplitButton(Caption)
                AddHandler sb.ButtonClick, Sub() Execute()
                it = sb
            Else
                it = New ToolStripDropDownButton(Caption)
            End If
            mBarraPopup = New CommandBar(mBar.mOwner, it.DropDown, XTPBarType.xtpBarTypePopup)
            Return it
        End Function

        Public ReadOnly Property CommandBar As CommandBar
            Get
                Return mBarraPopup
            End Get
        End Property
    End Class

    ''' <summary>A combo box: choosing an entry or Enter raises Execute; ListIndex counts from 0 (-1 none).</summary>
    Public Class CommandBarComboBox
        Inherits CommandBarControl

        Private mCombo As ToolStripComboBox
        Private mListStyle As Boolean

        Friend Overrides Function CreaElemento(ByVal Caption As String) As ToolStripItem
            mCombo = New ToolStripComboBox() With {.ToolTipText = Caption}
            mCombo.DropDownStyle = ComboBoxStyle.DropDownList
            AddHandler mCombo.ComboBox.SelectionChangeCommitted, Sub() Execute()
            AgganciaCasella(mCombo.ComboBox)
            Return mCombo
        End Function

        Public Overrides Property Text As String
            Get
                Return mCombo.Text
            End Get
            Set(ByVal value As String)
                Dim i = mCombo.Items.IndexOf(value)
                If i >= 0 OrElse mCombo.DropDownStyle = ComboBoxStyle.DropDownList Then mCombo.SelectedIndex = i
                If mCombo.DropDownStyle <> ComboBoxStyle.DropDownList Then mCombo.Text = value
            End Set
        End Property

        ''' <summary>True: the combo has an edit box the user types into.</summary>
        Public Property DropDownListStyle As Boolean
            Get
                Return mListStyle
            End Get
            Set(ByVal value As Boolean)
                mListStyle = value
                mCombo.DropDownStyle = If(value, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            End Set
        End Property

        Public Property ThemedItems As Boolean
        Public Property AutoComplete As Boolean
        Public Property EditStyle As XTPCommandBarEditStyle

        Public Property EditHint As String
            Get
                Return mCombo.ToolTipText
            End Get
            Set(ByVal value As String)
                mCombo.ToolTipText = value
            End Set
        End Property

        Public ReadOnly Property ListCount As Integer
            Get
                Return mCombo.Items.Count
            End Get
        End Property

        Public Property ListIndex As Integer
            Get
                Return mCombo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                mCombo.SelectedIndex = value
            End Set
        End Property

        Public Sub AddItem(ByVal Text As String)
            mCombo.Items.Add(Text)
        End Sub

        Public Sub Clear()
            mCombo.Items.Clear()
        End Sub
    End Class

    ''' <summary>An edit box: Enter raises Execute.</summary>
    Public Class CommandBarEdit
        Inherits CommandBarControl

        Private mTesto As ToolStripTextBox

        Friend Overrides Function CreaElemento(ByVal Caption As String) As ToolStripItem
            mTesto = New ToolStripTextBox() With {.ToolTipText = Caption}
            AgganciaCasella(mTesto.TextBox)
            Return mTesto
        End Function

        Public Overrides Property Text As String
            Get
                Return mTesto.Text
            End Get
            Set(ByVal value As String)
                mTesto.Text = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return mTesto.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                mTesto.ReadOnly = value
            End Set
        End Property

        Public Property EditStyle As XTPCommandBarEditStyle
            Get
                Return If(mTesto.TextBox.TextAlign = HorizontalAlignment.Center, XTPCommandBarEditStyle.xtpEditStyleCenter, CType(0, XTPCommandBarEditStyle))
            End Get
            Set(ByVal value As XTPCommandBarEditStyle)
                mTesto.TextBox.TextAlign = If(value = XTPCommandBarEditStyle.xtpEditStyleCenter, HorizontalAlignment.Center, HorizontalAlignment.Left)
            End Set
        End Property

        Public Property EditHint As String
            Get
                Return mTesto.ToolTipText
            End Get
            Set(ByVal value As String)
                mTesto.ToolTipText = value
            End Set
        End Property
    End Class

    ''' <summary>The status bar, a StatusStrip docked at the bottom of the form.</summary>
    Public Class StatusBar
        Private ReadOnly mOwner As AxCommandBars
        Friend ReadOnly mStrip As New StatusStrip() With {.Dock = DockStyle.Bottom, .ShowItemToolTips = True, .Visible = False}
        Private ReadOnly mPannelli As New List(Of StatusBarPane)
        Private mVisibile As Boolean

        Friend Sub New(ByVal Owner As AxCommandBars)
            mOwner = Owner
        End Sub

        Public Property IdleText As String

        Public Property Visible As Boolean
            Get
                Return mVisibile
            End Get
            Set(ByVal value As Boolean)
                mVisibile = value
                mStrip.Visible = value
                mOwner.DisponiBarre()
            End Set
        End Property

        Public ReadOnly Property PaneCount As Integer
            Get
                Return mPannelli.Count
            End Get
        End Property

        Public Sub RemoveAll()
            mPannelli.Clear()
            mStrip.Items.Clear()
        End Sub

        Public Function AddPane(ByVal Id As Integer) As StatusBarPane
            Dim p As New StatusBarPane(mOwner, Id)
            mPannelli.Add(p)
            mStrip.Items.Add(p.mEtichetta)
            Return p
        End Function

        Public Function FindPane(ByVal Id As Integer) As StatusBarPane
            Return mPannelli.Find(Function(p) p.Id = Id)
        End Function
    End Class

    Public Class StatusBarPane
        Private ReadOnly mOwner As AxCommandBars
        Friend ReadOnly mEtichetta As New ToolStripStatusLabel() With {.TextAlign = ContentAlignment.MiddleLeft, .BorderStyle = Border3DStyle.SunkenOuter}
        Private ReadOnly mId As Integer
        Private mIcona As Integer
        Private mAllineamento As XTPTextAlignment
        Private mStile As XTPStatusPaneStyle
        Private mLarghezza As Integer

        Friend Sub New(ByVal Owner As AxCommandBars, ByVal Id As Integer)
            mOwner = Owner
            mId = Id
            Style = XTPStatusPaneStyle.sbpsNormal
        End Sub

        Public ReadOnly Property Id As Integer
            Get
                Return mId
            End Get
        End Property

        Public Property Text As String
            Get
                Return mEtichetta.Text
            End Get
            Set(ByVal value As String)
                mEtichetta.Text = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return mEtichetta.ToolTipText
            End Get
            Set(ByVal value As String)
                mEtichetta.ToolTipText = value
            End Set
        End Property

        Public Property IconIndex As Integer
            Get
                Return mIcona
            End Get
            Set(ByVal value As Integer)
                mIcona = value
                mEtichetta.Image = mOwner.Icons.Immagine(value)
            End Set
        End Property

        Public Property Alignment As XTPTextAlignment
            Get
                Return mAllineamento
            End Get
            Set(ByVal value As XTPTextAlignment)
                mAllineamento = value
                mEtichetta.TextAlign = If(value = XTPTextAlignment.xtpAlignCenter, ContentAlignment.MiddleCenter,
                                          If(value = XTPTextAlignment.xtpAlignRight, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft))
            End Set
        End Property

        ''' <summary>Stretch: the pane takes the free width; NoBorders: no sunken border.</summary>
        Public Property Style As XTPStatusPaneStyle
            Get
                Return mStile
            End Get
            Set(ByVal value As XTPStatusPaneStyle)
                mStile = value
                mEtichetta.Spring = (value And XTPStatusPaneStyle.xtpStatusPaneStretch) <> 0
                mEtichetta.BorderSides = If((value And XTPStatusPaneStyle.SBPS_NOBORDERS) <> 0, ToolStripStatusLabelBorderSides.None, ToolStripStatusLabelBorderSides.All)
            End Set
        End Property

        ''' <summary>0: as wide as the text.</summary>
        Public Property Width As Integer
            Get
                Return mLarghezza
            End Get
            Set(ByVal value As Integer)
                mLarghezza = value
                mEtichetta.AutoSize = (value <= 0)
                If value > 0 Then mEtichetta.Width = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mEtichetta.Available
            End Get
            Set(ByVal value As Boolean)
                mEtichetta.Available = value
            End Set
        End Property
    End Class

End Namespace
