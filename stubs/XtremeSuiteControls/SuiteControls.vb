' Stand-in for the Codejock Xtreme SuiteControls ActiveX controls (AxXtremeSuiteControls /
' XtremeSuiteControls): the TabControl (tabs over an area other controls are placed in) and the
' ListView (a 1-based list of items), on Windows Forms; global settings and enums.
Imports XtremeSuiteControls

Namespace XtremeSuiteControls

    Public Enum XTPTabAppearanceStyle
        xtpTabAppearancePropertyPage
        xtpTabAppearancePropertyPageFlat
        xtpTabAppearancePropertyPage2003
        xtpTabAppearancePropertyPage2007
    End Enum

    ''' <summary>Global settings: the values are only stored.</summary>
    Public Class SuiteControlsGlobalSettings
        Public Property License As String
        Public Property ResourceFile As String
        Public Property Title As String
    End Class

    Public Class SuiteControlsGlobalSettingsClass
        Inherits SuiteControlsGlobalSettings
    End Class

    ''' <summary>A tab; Index counts from 0.</summary>
    Public Class TabControlItem
        Friend ReadOnly mPagina As TabPage

        Friend Sub New(ByVal Pagina As TabPage)
            mPagina = Pagina
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return DirectCast(mPagina.Parent, TabControl).TabPages.IndexOf(mPagina)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return mPagina.Text
            End Get
            Set(ByVal value As String)
                mPagina.Text = value
            End Set
        End Property
    End Class

    ''' <summary>The font of the tabs: setting Name or Size changes the control's font.</summary>
    Public Class TabFont
        Private ReadOnly mControllo As Control

        Friend Sub New(ByVal Controllo As Control)
            mControllo = Controllo
        End Sub

        Public Property Name As String
            Get
                Return mControllo.Font.Name
            End Get
            Set(ByVal value As String)
                mControllo.Font = New Font(value, mControllo.Font.Size)
            End Set
        End Property

        Public Property Size As Single
            Get
                Return mControllo.Font.Size
            End Get
            Set(ByVal value As Single)
                mControllo.Font = New Font(mControllo.Font.FontFamily, value)
            End Set
        End Property
    End Class

    Public Class TabPaintManager
        Private ReadOnly mFont As TabFont

        Friend Sub New(ByVal Controllo As Control)
            mFont = New TabFont(Controllo)
        End Sub

        Public ReadOnly Property Font As TabFont
            Get
                Return mFont
            End Get
        End Property
    End Class

    ''' <summary>An item of a list view; Index counts from 1.</summary>
    Public Class ListViewItem
        Friend ReadOnly mVoce As System.Windows.Forms.ListViewItem
        Private ReadOnly mLista As AxXtremeSuiteControls.AxListView

        Friend Sub New(ByVal Lista As AxXtremeSuiteControls.AxListView, ByVal Voce As System.Windows.Forms.ListViewItem)
            mLista = Lista
            mVoce = Voce
            Voce.Tag = Me
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return mVoce.Index + 1
            End Get
        End Property

        Public ReadOnly Property Key As String
            Get
                Return mVoce.Name
            End Get
        End Property

        Public Property Text As String
            Get
                Return mVoce.Text
            End Get
            Set(ByVal value As String)
                mVoce.Text = value
            End Set
        End Property

        Public Property Tag As Object

        ''' <summary>Selecting an item from code raises no ItemClick.</summary>
        Public Property Selected As Boolean
            Get
                Return mVoce.Selected
            End Get
            Set(ByVal value As Boolean)
                mLista.DaCodice(Sub()
                                    mVoce.Selected = value
                                    If value Then mVoce.EnsureVisible()
                                End Sub)
            End Set
        End Property

        Public Property Focused As Boolean
            Get
                Return mVoce.Focused
            End Get
            Set(ByVal value As Boolean)
                mLista.DaCodice(Sub() mVoce.Focused = value)
            End Set
        End Property
    End Class

    ''' <summary>The items of a list view, from 1 to Count.</summary>
    Public Class ListViewItems
        Implements IEnumerable

        Private ReadOnly mLista As AxXtremeSuiteControls.AxListView
        Private ReadOnly mVista As ListView

        Friend Sub New(ByVal Lista As AxXtremeSuiteControls.AxListView, ByVal Vista As ListView)
            mLista = Lista
            mVista = Vista
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mVista.Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As ListViewItem
            Get
                Return DirectCast(mVista.Items(Index - 1).Tag, ListViewItem)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim voci As New List(Of ListViewItem)
            For Each v As System.Windows.Forms.ListViewItem In mVista.Items
                voci.Add(DirectCast(v.Tag, ListViewItem))
            Next
            Return voci.GetEnumerator()
        End Function

        ''' <summary>Adds an item at Index (1-based; at the end when omitted).</summary>
        Public Function Add(Optional ByVal Index As Object = Nothing, Optional ByVal Key As Object = Nothing,
                            Optional ByVal Text As Object = Nothing, Optional ByVal Icon As Object = Nothing) As ListViewItem
            ' Icon is accepted but never used, so items get no image, unlike the Codejock list,
            ' where it sets the item's icon.
            Dim v As New System.Windows.Forms.ListViewItem(If(Text Is Nothing, String.Empty, Text.ToString()))
            If Key IsNot Nothing Then v.Name = Key.ToString()
            Dim voce As New ListViewItem(mLista, v)
            If Index Is Nothing Then mVista.Items.Add(v) Else mVista.Items.Insert(CInt(Index) - 1, v)
            Return voce
        End Function
    End Class

End Namespace

Namespace AxXtremeSuiteControls

    Public Class _DTabControlEvents_SelectedChangedEvent
        Inherits EventArgs
        Public item As TabControlItem

        Public Sub New(ByVal item As TabControlItem)
            Me.item = item
        End Sub
    End Class

    Public Class _DListViewEvents_ItemClickEvent
        Inherits EventArgs
        Public item As XtremeSuiteControls.ListViewItem

        Public Sub New(ByVal item As XtremeSuiteControls.ListViewItem)
            Me.item = item
        End Sub
    End Class

    ''' <summary>
    ''' Tabs only: the other controls are placed over the area given by ClientLeft/Top/Width/Height
    ''' (in the parent's coordinates). SelectedChanged follows the user's choice of tab.
    ''' </summary>
    Public Class AxTabControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mSchede As New TabControl() With {.Dock = DockStyle.Fill}
        Private ReadOnly mPaint As TabPaintManager
        Private mDaCodice As Boolean

        Public Event SelectedChanged As EventHandler(Of _DTabControlEvents_SelectedChangedEvent)

        Public Sub New()
            mPaint = New TabPaintManager(mSchede)
            Controls.Add(mSchede)
            AddHandler mSchede.SelectedIndexChanged, AddressOf Schede_SelectedIndexChanged
        End Sub

        ''' <summary>Designer state of the ActiveX control: stored and not read.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' Appearance is only stored here, and the tabs look the same whatever style is set, unlike
        ''' the Codejock control, where this property changes how the tabs are drawn.
        ''' </summary>
        Public Property Appearance As XTPTabAppearanceStyle

        Public ReadOnly Property PaintManager As TabPaintManager
            Get
                Return mPaint
            End Get
        End Property

        Public ReadOnly Property ItemCount As Integer
            Get
                Return mSchede.TabPages.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal Index As Integer) As TabControlItem
            Get
                Return DirectCast(mSchede.TabPages(Index).Tag, TabControlItem)
            End Get
        End Property

        ''' <summary>Index (from 0) of the selected tab.</summary>
        Public Property SelectedItem As Integer
            Get
                Return mSchede.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                mSchede.SelectedIndex = value
            End Set
        End Property

        ''' <summary>Inserts a tab at Index (from 0); Handle and Image are not used here.</summary>
        Public Function InsertItem(ByVal Index As Integer, ByVal Caption As String, Optional ByVal Handle As Integer = 0, Optional ByVal Image As Integer = 0) As TabControlItem
            Dim p As New TabPage(Caption)
            Dim t As New TabControlItem(p)
            p.Tag = t
            mDaCodice = True
            Try
                mSchede.TabPages.Insert(Math.Min(Index, mSchede.TabPages.Count), p)
            Finally
                mDaCodice = False
            End Try
            Return t
        End Function

        Public ReadOnly Property ClientLeft As Integer
            Get
                Return Left + mSchede.DisplayRectangle.Left
            End Get
        End Property

        Public ReadOnly Property ClientTop As Integer
            Get
                Return Top + mSchede.DisplayRectangle.Top
            End Get
        End Property

        Public ReadOnly Property ClientWidth As Integer
            Get
                Return mSchede.DisplayRectangle.Width
            End Get
        End Property

        Public ReadOnly Property ClientHeight As Integer
            Get
                Return mSchede.DisplayRectangle.Height
            End Get
        End Property

        Private Sub Schede_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mDaCodice OrElse mSchede.SelectedIndex < 0 Then Return
            RaiseEvent SelectedChanged(Me, New _DTabControlEvents_SelectedChangedEvent(Item(mSchede.SelectedIndex)))
        End Sub
    End Class

    ''' <summary>A list of items; a click (or a move of the selection by the user) raises ItemClick.</summary>
    Public Class AxListView
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mVista As New ListView() With {.Dock = DockStyle.Fill, .View = View.Details, .MultiSelect = False,
                                                          .HeaderStyle = ColumnHeaderStyle.None, .FullRowSelect = True, .HideSelection = False}
        Private ReadOnly mVoci As ListViewItems
        Private mDaCodice As Boolean

        Public Event ItemClick As EventHandler(Of _DListViewEvents_ItemClickEvent)

        Public Sub New()
            mVoci = New ListViewItems(Me, mVista)
            mVista.Columns.Add(String.Empty)
            Controls.Add(mVista)
            AddHandler mVista.Resize, Sub() mVista.Columns(0).Width = Math.Max(20, mVista.ClientSize.Width - 4)
            AddHandler mVista.SelectedIndexChanged, AddressOf Vista_SelectedIndexChanged
        End Sub

        ''' <summary>Designer state of the ActiveX control: stored and not read.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property ListItems As ListViewItems
            Get
                Return mVoci
            End Get
        End Property

        Public ReadOnly Property SelectedItem As XtremeSuiteControls.ListViewItem
            Get
                If mVista.SelectedItems.Count = 0 Then Return Nothing
                Return DirectCast(mVista.SelectedItems(0).Tag, XtremeSuiteControls.ListViewItem)
            End Get
        End Property

        Friend Sub DaCodice(ByVal Azione As Action)
            mDaCodice = True
            Try
                Azione()
            Finally
                mDaCodice = False
            End Try
        End Sub

        Private Sub Vista_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mDaCodice OrElse mVista.SelectedItems.Count = 0 Then Return
            RaiseEvent ItemClick(Me, New _DListViewEvents_ItemClickEvent(SelectedItem))
        End Sub
    End Class

End Namespace
