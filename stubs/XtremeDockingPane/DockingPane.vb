' Stand-in for the Codejock Xtreme DockingPane ActiveX control (AxXtremeDockingPane / XtremeDockingPane):
' panes that host a form given by its window handle, grouped as tabs in a panel docked on one side of
' the parent form, with a caption and a close button; global settings and enums.
Imports XtremeDockingPane

Namespace XtremeDockingPane

    Public Enum DockingDirection
        xtpPaneDockRight
        xtpPaneDockBottom
    End Enum

    Public Enum DockingPaneEnableOptions
        DockingPaneDisabled
        DockingPaneEnabled
    End Enum

    ''' <summary>Both spellings the callers use name the same themes.</summary>
    Public Enum VisualTheme
        ThemeGrippered
        xtpThemeGrippered = ThemeGrippered
        ThemeOffice
        xtpThemeOfficeXP = ThemeOffice
        ThemeOffice2003
        xtpThemeOffice2003 = ThemeOffice2003
        ThemeOffice2007
        xtpThemeOffice2007 = ThemeOffice2007
        ThemeNativeWinXP
        xtpThemeNativeWinXP = ThemeNativeWinXP
        ThemeWhidbey
        xtpThemeVisualStudio2005 = ThemeWhidbey
    End Enum

    ''' <summary>Global settings: the values are only stored.</summary>
    Public Class DockingPaneGlobalSettings
        Public Property License As String
        Public Property ResourceFile As String
        Public Property Title As String
    End Class

    Public Class DockingPaneGlobalSettingsClass
        Inherits DockingPaneGlobalSettings
    End Class

    Public Class Options
        Public Property ShowCaptionMaximizeButton As Boolean
        Public Property AlphaDockingContext As Boolean
    End Class

    Public Class PaintManager
        Public Property DrawCaptionIcon As Boolean
        ''' <summary>False: a group with one pane shows no tab.</summary>
        Public Property DrawSingleTab As Boolean = True
    End Class

    Public Class PanelPaintManager
        Public ReadOnly Property IconSize As Size

        Public Sub SetIconSize(ByVal Width As Integer, ByVal Height As Integer)
            _IconSize = New Size(Width, Height)
        End Sub
    End Class

    ''' <summary>The icon sets added from an image manager (kept as given).</summary>
    Public Class PaneIcons
        Friend ReadOnly mSet As New List(Of Object)

        Public Sub AddIcons(ByVal Icons As Object)
            mSet.Add(Icons)
        End Sub
    End Class

    Public Class PaneTrackSize
        Public Property Width As Integer
        Public Property Height As Integer

        Public Sub SetSize(ByVal Width As Integer, ByVal Height As Integer)
            Me.Width = Width
            Me.Height = Height
        End Sub
    End Class

    ''' <summary>The panes, from 1 to Count.</summary>
    Public Class Panes
        Implements IEnumerable

        Friend ReadOnly mLista As New List(Of Pane)

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Pane
            Get
                Return mLista(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>A pane: a tab of its group that hosts one form.</summary>
    Public Class Pane
        Friend mGruppo As AxXtremeDockingPane.GruppoPannelli
        Friend ReadOnly mContenitore As New Panel() With {.Dock = DockStyle.Fill, .Visible = False}
        Friend ReadOnly mLinguetta As New ToolStripButton() With {.CheckOnClick = False}
        Private ReadOnly mId As Integer
        Private mHandle As Integer
        Private mClosed, mHidden As Boolean
        Private mAbilitato As DockingPaneEnableOptions = DockingPaneEnableOptions.DockingPaneEnabled

        Friend Sub New(ByVal Id As Integer, ByVal Gruppo As AxXtremeDockingPane.GruppoPannelli)
            mId = Id
            AddHandler mLinguetta.Click, Sub() mGruppo.Attiva(Me)
            Gruppo.Aggiungi(Me)
        End Sub

        Public ReadOnly Property Id As Integer
            Get
                Return mId
            End Get
        End Property

        Public ReadOnly Property MinTrackSize As New PaneTrackSize

        Public Property Title As String
            Get
                Return mLinguetta.Text
            End Get
            Set(ByVal value As String)
                mLinguetta.Text = value
                mGruppo.Aggiorna()
            End Set
        End Property

        ''' <summary>The window shown in the pane: the form with this handle becomes a child of the pane.</summary>
        Public Property Handle As Integer
            Get
                Return mHandle
            End Get
            Set(ByVal value As Integer)
                mHandle = value
                mContenitore.Controls.Clear()
                Dim c = Control.FromHandle(New IntPtr(value))
                If c Is Nothing Then Return
                If TypeOf c Is Form Then
                    With DirectCast(c, Form)
                        .TopLevel = False
                        .FormBorderStyle = FormBorderStyle.None
                    End With
                End If
                c.Dock = DockStyle.Fill
                mContenitore.Controls.Add(c)
                c.Show()
            End Set
        End Property

        ''' <summary>A closed pane is not shown until ShowPane.</summary>
        Public Property Closed As Boolean
            Get
                Return mClosed
            End Get
            Set(ByVal value As Boolean)
                mClosed = value
                mGruppo.Aggiorna()
            End Set
        End Property

        ''' <summary>A hidden pane keeps its tab but gives the front to the panes that are not hidden.</summary>
        Public Property Hidden As Boolean
            Get
                Return mHidden
            End Get
            Set(ByVal value As Boolean)
                mHidden = value
                If value Then mGruppo.Lascia(Me)
                mGruppo.Aggiorna()
            End Set
        End Property

        Public Property Enabled As DockingPaneEnableOptions
            Get
                Return mAbilitato
            End Get
            Set(ByVal value As DockingPaneEnableOptions)
                mAbilitato = value
                mContenitore.Enabled = (value = DockingPaneEnableOptions.DockingPaneEnabled)
            End Set
        End Property

        ''' <summary>Makes this pane a tab of the group of another pane.</summary>
        Public Sub AttachTo(ByVal Pane As Pane)
            If Pane Is Nothing OrElse Pane.mGruppo Is mGruppo Then Return
            Dim vecchio = mGruppo
            vecchio.Togli(Me)
            Pane.mGruppo.Aggiungi(Me)
            vecchio.Aggiorna()
            mGruppo.Aggiorna()
        End Sub
    End Class

End Namespace

Namespace AxXtremeDockingPane

    ''' <summary>
    ''' A panel docked on one side of the parent: caption with the front pane's title and a close
    ''' button, the panes' forms, and one tab per pane that is not closed.
    ''' </summary>
    Friend Class GruppoPannelli
        Inherits Panel

        Private ReadOnly mPannelli As New List(Of Pane)
        Private ReadOnly mTitolo As New Label() With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True}
        Private ReadOnly mChiudi As New Button() With {.Dock = DockStyle.Right, .Width = 22, .Text = "x", .FlatStyle = FlatStyle.Flat, .TabStop = False}
        Private ReadOnly mLinguette As New ToolStrip() With {.Dock = DockStyle.Bottom, .GripStyle = ToolStripGripStyle.Hidden, .LayoutStyle = ToolStripLayoutStyle.Flow}
        Private ReadOnly mCorpo As New Panel() With {.Dock = DockStyle.Fill}
        Private ReadOnly mOwner As AxDockingPane
        Private mFronte As Pane

        Friend Sub New(ByVal Owner As AxDockingPane, ByVal Lato As DockStyle, ByVal Misura As Integer)
            mOwner = Owner
            Dock = Lato
            If Lato = DockStyle.Left OrElse Lato = DockStyle.Right Then Width = Misura Else Height = Misura
            Padding = If(Lato = DockStyle.Right, New Padding(3, 0, 0, 0), New Padding(0, 3, 0, 0))
            Visible = False
            mChiudi.FlatAppearance.BorderSize = 0
            AddHandler mChiudi.Click, Sub() If mFronte IsNot Nothing Then mFronte.Closed = True
            Dim barra As New Panel() With {.Dock = DockStyle.Top, .Height = 22, .BackColor = SystemColors.ActiveCaption, .ForeColor = SystemColors.ActiveCaptionText}
            barra.Controls.Add(mTitolo)
            barra.Controls.Add(mChiudi)
            Controls.Add(mCorpo)
            Controls.Add(mLinguette)
            Controls.Add(barra)
        End Sub

        Friend Sub Aggiungi(ByVal p As Pane)
            p.mGruppo = Me
            mPannelli.Add(p)
            mCorpo.Controls.Add(p.mContenitore)
            mLinguette.Items.Add(p.mLinguetta)
        End Sub

        Friend Sub Togli(ByVal p As Pane)
            mPannelli.Remove(p)
            mCorpo.Controls.Remove(p.mContenitore)
            mLinguette.Items.Remove(p.mLinguetta)
            If mFronte Is p Then mFronte = Nothing
        End Sub

        ''' <summary>A pane being hidden gives up the front.</summary>
        Friend Sub Lascia(ByVal p As Pane)
            If mFronte Is p Then mFronte = Nothing
        End Sub

        Friend Sub Attiva(ByVal p As Pane)
            mFronte = p
            Aggiorna()
        End Sub

        ''' <summary>Shows the front pane (the chosen one, else the first not hidden, else the first open).</summary>
        Friend Sub Aggiorna()
            Dim aperti = mPannelli.FindAll(Function(p) Not p.Closed)
            If mFronte Is Nothing OrElse mFronte.Closed Then
                mFronte = aperti.Find(Function(p) Not p.Hidden)
                If mFronte Is Nothing AndAlso aperti.Count > 0 Then mFronte = aperti(0)
            End If
            For Each p In mPannelli
                p.mLinguetta.Available = Not p.Closed
                p.mLinguetta.Checked = (p Is mFronte)
                p.mContenitore.Visible = (p Is mFronte)
            Next
            mTitolo.Text = If(mFronte Is Nothing, String.Empty, mFronte.Title)
            mLinguette.Visible = aperti.Count > 1 OrElse mOwner.PaintManager.DrawSingleTab
            Visible = aperti.Count > 0
        End Sub
    End Class

    ''' <summary>
    ''' The pane manager: invisible itself, it places one panel per docking side in its parent (inside
    ''' the bars, which dock outermost), so the client area the command bars report leaves room for it.
    ''' </summary>
    Public Class AxDockingPane
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mPanes As New XtremeDockingPane.Panes
        Private ReadOnly mGruppi As New Dictionary(Of DockStyle, GruppoPannelli)
        Private ReadOnly mOpzioni As New XtremeDockingPane.Options
        Private ReadOnly mPaint As New XtremeDockingPane.PaintManager
        Private ReadOnly mPanelPaint As New XtremeDockingPane.PanelPaintManager
        Private ReadOnly mIcone As New PaneIcons
        Private mCommandBars As Object

        Public Sub New()
            MyBase.Visible = False
        End Sub

        ''' <summary>Designer state of the ActiveX control: stored and not read.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property Options As XtremeDockingPane.Options
            Get
                Return mOpzioni
            End Get
        End Property

        Public ReadOnly Property PaintManager As XtremeDockingPane.PaintManager
            Get
                Return mPaint
            End Get
        End Property

        Public ReadOnly Property PanelPaintManager As XtremeDockingPane.PanelPaintManager
            Get
                Return mPanelPaint
            End Get
        End Property

        Public ReadOnly Property Icons As PaneIcons
            Get
                Return mIcone
            End Get
        End Property

        Public ReadOnly Property Panes As XtremeDockingPane.Panes
            Get
                Return mPanes
            End Get
        End Property

        Public Property VisualTheme As XtremeDockingPane.VisualTheme

        ''' <summary>The command bars the panes lay out with (their ResizeClient follows the parent's layout).</summary>
        Public Sub SetCommandBars(ByVal CommandBars As Object)
            mCommandBars = CommandBars
        End Sub

        Public Function CreatePane(ByVal Id As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Direction As DockingDirection, Optional ByVal Neighbour As Pane = Nothing) As Pane
            Dim lato = If(Direction = DockingDirection.xtpPaneDockBottom, DockStyle.Bottom, DockStyle.Right)
            Dim g As GruppoPannelli = Nothing
            If Not mGruppi.TryGetValue(lato, g) Then
                g = New GruppoPannelli(Me, lato, If(lato = DockStyle.Bottom, Height, Width))
                mGruppi(lato) = g
                If Parent IsNot Nothing Then
                    Parent.Controls.Add(g)
                    g.BringToFront()
                End If
            End If
            Dim p As New Pane(Id, g)
            mPanes.mLista.Add(p)
            g.Aggiorna()
            Return p
        End Function

        Public Function FindPane(ByVal Id As Integer) As Pane
            Return mPanes.mLista.Find(Function(p) p.Id = Id)
        End Function

        ''' <summary>Opens the pane and brings it to the front of its group.</summary>
        Public Sub ShowPane(ByVal Id As Integer)
            Dim p = FindPane(Id)
            If p Is Nothing Then Return
            p.Closed = False
            p.Hidden = False
            p.mGruppo.Attiva(p)
        End Sub

        Public Sub RecalcLayout()
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            For Each g In mGruppi.Values
                If g.Parent IsNot Nothing Then g.Parent.Controls.Remove(g)
                If Parent IsNot Nothing Then Parent.Controls.Add(g) : g.BringToFront()
            Next
        End Sub
    End Class

End Namespace
