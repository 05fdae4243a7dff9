' Stand-in for the Codejock Xtreme CommandBars ActiveX control, Windows Forms part (AxXtremeCommandBars):
' AxCommandBars (menu bar and toolbars docked at the top of the form, status bar at the bottom,
' the Execute / ResizeClient / CommandBarKeyDown events) and AxImageManager (holds the icons).
Imports XtremeCommandBars

Namespace AxXtremeCommandBars

    Public Class _DCommandBarsEvents_ExecuteEvent
        Inherits EventArgs
        Public control As CommandBarControl

        Public Sub New(ByVal control As CommandBarControl)
            Me.control = control
        End Sub
    End Class

    ''' <summary>The client area left free by the bars and by the other docked controls of the form.</summary>
    Public Class _DCommandBarsEvents_ResizeClientEvent
        Inherits EventArgs
        Public left, top, right, bottom As Integer

        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.left = left : Me.top = top : Me.right = right : Me.bottom = bottom
        End Sub
    End Class

    ''' <summary>A key pressed in a combo or edit box of a bar; keyCode = 0 drops the key.</summary>
    Public Class _DCommandBarsEvents_CommandBarKeyDownEvent
        Inherits EventArgs
        Public commandBar As Object
        Public keyCode As Integer
        Public shift As Integer

        Public Sub New(ByVal commandBar As Object, ByVal keyCode As Integer, ByVal shift As Integer)
            Me.commandBar = commandBar : Me.keyCode = keyCode : Me.shift = shift
        End Sub
    End Class

    Public Class AxImageManager
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly mIcone As New ImageManagerIcons

        Public Sub New()
            Visible = False
        End Sub

        ''' <summary>Designer state of the ActiveX control: stored and not read.</summary>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property Icons As ImageManagerIcons
            Get
                Return mIcone
            End Get
        End Property

        ''' <summary>
        ''' Empty in this stub. A wrapper generated from an ActiveX control derives from AxHost,
        ''' which creates the real control when initialization ends; this stub has no ActiveX
        ''' control to create.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Docks itself at the top of its parent and holds the menu bar and toolbars (1-based, in the
    ''' order added); the status bar is docked at the bottom of the parent. ResizeClient gives the
    ''' part of the parent that no docked control covers.
    ''' </summary>
    Public Class AxCommandBars
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize, XtremeCommandBars.CommandBars

        Private ReadOnly mBarre As New List(Of CommandBar)
        Private ReadOnly mIcone As New ImageManagerIcons
        Private ReadOnly mOpzioni As XtremeCommandBars.Options
        Private ReadOnly mPaint As New XtremeCommandBars.PaintManager
        Private ReadOnly mTasti As XtremeCommandBars.KeyBindings
        Private ReadOnly mStato As XtremeCommandBars.StatusBar
        Private mMenu As CommandBar
        Private mTema As XTPVisualTheme
        Private mGenitore As Control
        Private mForm As Form
        Private mArea As Rectangle = Rectangle.Empty
        Private mInArea As Boolean

        Public Event Execute As EventHandler(Of _DCommandBarsEvents_ExecuteEvent)
        Public Event ResizeClient As EventHandler(Of _DCommandBarsEvents_ResizeClientEvent)
        Public Event CommandBarKeyDown As EventHandler(Of _DCommandBarsEvents_CommandBarKeyDownEvent)

        Public Sub New()
            mOpzioni = New XtremeCommandBars.Options(Me)
            mTasti = New XtremeCommandBars.KeyBindings(Me)
            mStato = New XtremeCommandBars.StatusBar(Me)
            Dock = DockStyle.Top
            Height = 0
        End Sub

        ''' <summary>Designer state of the ActiveX control: stored and not read.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' In this stub, EndInit only sizes and docks the bars. It does not bring up an ActiveX
        ''' control as an AxHost-derived wrapper does.
        ''' </summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            DisponiBarre()
        End Sub

        Public ReadOnly Property Icons As ImageManagerIcons
            Get
                Return mIcone
            End Get
        End Property

        Public ReadOnly Property Options As XtremeCommandBars.Options
            Get
                Return mOpzioni
            End Get
        End Property

        Public ReadOnly Property PaintManager As XtremeCommandBars.PaintManager
            Get
                Return mPaint
            End Get
        End Property

        Public ReadOnly Property KeyBindings As XtremeCommandBars.KeyBindings
            Get
                Return mTasti
            End Get
        End Property

        Public ReadOnly Property StatusBar As XtremeCommandBars.StatusBar
            Get
                Return mStato
            End Get
        End Property

        Public ReadOnly Property ActiveMenuBar As CommandBar
            Get
                Return mMenu
            End Get
        End Property

        ''' <summary>Office-like themes draw the bars with the professional renderer, the others with the system one.</summary>
        Public Property VisualTheme As XTPVisualTheme
            Get
                Return mTema
            End Get
            Set(ByVal value As XTPVisualTheme)
                mTema = value
                ApplicaAspetto()
            End Set
        End Property

        Public ReadOnly Property Count As Integer Implements XtremeCommandBars.CommandBars.Count
            Get
                Return mBarre.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As CommandBar Implements XtremeCommandBars.CommandBars.Item
            Get
                Return mBarre(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mBarre.ToArray().GetEnumerator()
        End Function

        Public Function GetDispatch() As Object
            Return Me
        End Function

        Public Sub DeleteAll()
            For Each b In mBarre
                If b.Type = XTPBarType.xtpBarTypePopup Then b.mStrip.Dispose() Else Controls.Remove(b.mStrip)
            Next
            mBarre.Clear()
            mMenu = Nothing
            DisponiBarre()
        End Sub

        Public Function AddMenuBar(ByVal Caption As String) As CommandBar
            mMenu = NuovaBarra(New MenuStrip(), XTPBarType.xtpBarTypeMenuBar, Caption)
            Return mMenu
        End Function

        Public Function Add(ByVal Caption As String, ByVal Position As XTPBarPosition) As CommandBar
            If Position = XTPBarPosition.xtpBarPopup Then Return NuovaBarra(New ContextMenuStrip(), XTPBarType.xtpBarTypePopup, Caption)
            Return NuovaBarra(New ToolStrip(), XTPBarType.xtpBarTypeNormal, Caption)
        End Function

        Private Function NuovaBarra(ByVal Strip As ToolStrip, ByVal Tipo As XTPBarType, ByVal Caption As String) As CommandBar
            Dim b As New CommandBar(Me, Strip, Tipo) With {.BarID = mBarre.Count, .Title = Caption}
            mBarre.Add(b)
            If Tipo <> XTPBarType.xtpBarTypePopup Then
                Strip.Dock = DockStyle.Top
                Strip.ShowItemToolTips = True
                Controls.Add(Strip)
                Strip.BringToFront()
                AddHandler Strip.SizeChanged, Sub() DisponiBarre()
            End If
            ApplicaAspetto()
            DisponiBarre()
            Return b
        End Function

        Public Function FindControl(ByVal Type As XTPControlType, ByVal Id As Integer, Optional ByVal Visible As Boolean = False, Optional ByVal Recursive As Boolean = False) As CommandBarControl
            For Each b In mBarre
                Dim c = b.FindControl(Type, Id, Visible, Recursive)
                If c IsNot Nothing Then Return c
            Next
            Return Nothing
        End Function

        Public Sub RecalcLayout()
            For Each b In mBarre
                b.AdattaLarghezze()
            Next
            DisponiBarre()
            CalcolaArea(True)
        End Sub

        ''' <summary>
        ''' As with an ActiveX control, an exception in the handler goes back to the control, which
        ''' drops it (here after writing it to the standard error).
        ''' </summary>
        Friend Sub SollevaExecute(ByVal Controllo As CommandBarControl)
            Try
                RaiseEvent Execute(Me, New _DCommandBarsEvents_ExecuteEvent(Controllo))
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
        End Sub

        ''' <summary>
        ''' A key in a combo or edit box: CommandBarKeyDown first; keyCode set to 0, or a text the handler
        ''' rewrote, drops the key; Enter then runs the control.
        ''' </summary>
        Friend Sub TastoPremuto(ByVal Controllo As CommandBarControl, ByVal e As KeyEventArgs)
            Controllo.mBar.mSelezionato = Controllo
            Dim a As New _DCommandBarsEvents_CommandBarKeyDownEvent(Controllo.mBar, CInt(e.KeyCode), CInt(e.Modifiers) >> 16)
            Dim prima As String = Controllo.Text
            RaiseEvent CommandBarKeyDown(Me, a)
            If a.keyCode = 0 OrElse Controllo.Text <> prima Then
                e.Handled = True
                e.SuppressKeyPress = True
                Dim casella = DirectCast(Controllo.mItem, ToolStripControlHost).Control
                If TypeOf casella Is TextBoxBase Then DirectCast(casella, TextBoxBase).SelectionStart = Controllo.Text.Length
                If TypeOf casella Is ComboBox AndAlso DirectCast(casella, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList Then DirectCast(casella, ComboBox).SelectionStart = Controllo.Text.Length
            ElseIf a.keyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                SollevaExecute(Controllo)
            End If
        End Sub

        ''' <summary>Key bindings are read from the form's keys (KeyPreview).</summary>
        Friend Sub AgganciaTastiera()
            Dim f = FindForm()
            If f Is Nothing OrElse f Is mForm Then Return
            If mForm IsNot Nothing Then RemoveHandler mForm.KeyDown, AddressOf Form_KeyDown
            mForm = f
            mForm.KeyPreview = True
            AddHandler mForm.KeyDown, AddressOf Form_KeyDown
        End Sub

        Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Dim id = mTasti.Comando(e)
            If id < 0 Then Return
            Dim c As CommandBarControl = Nothing
            For Each b In mBarre
                c = b.CercaId(id)
                If c IsNot Nothing Then Exit For
            Next
            If c IsNot Nothing AndAlso Not c.Enabled Then Return
            If c Is Nothing Then
                ' A binding with no control on the bars runs a bare button with that id.
                Dim tmp = New CommandBar(Me, New ToolStrip(), XTPBarType.xtpBarTypeNormal)
                c = tmp.Controls.Add(XTPControlType.xtpControlButton, id, String.Empty)
            End If
            e.Handled = True
            SollevaExecute(c)
        End Sub

        Friend Sub ApplicaAspetto()
            Dim sistema = (mTema = XTPVisualTheme.xtpThemeNativeWinXP OrElse mTema = XTPVisualTheme.xtpThemeOffice2000)
            Dim modo = If(sistema, ToolStripRenderMode.System, ToolStripRenderMode.Professional)
            For Each b In mBarre
                b.mStrip.RenderMode = modo
                If b.Type = XTPBarType.xtpBarTypeNormal Then b.mStrip.ImageScalingSize = mOpzioni.DimensioneIcone
                For Each c As CommandBarControl In b.Controls
                    c.ApplicaStile()
                Next
            Next
            mStato.mStrip.RenderMode = modo
        End Sub

        ''' <summary>Own height from the visible bars; bars and status bar outermost in the parent's docking.</summary>
        Friend Sub DisponiBarre()
            Dim h As Integer = 0
            For Each b In mBarre
                If b.Type <> XTPBarType.xtpBarTypePopup AndAlso b.Visible Then h += b.mStrip.Height
            Next
            If Height <> h Then Height = h
            If mGenitore IsNot Nothing Then
                SendToBack()
                If mStato.mStrip.Parent IsNot mGenitore Then mGenitore.Controls.Add(mStato.mStrip)
                mStato.mStrip.SendToBack()
            End If
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If mGenitore IsNot Nothing Then
                RemoveHandler mGenitore.Layout, AddressOf Genitore_Layout
                RemoveHandler mGenitore.VisibleChanged, AddressOf Genitore_Cambiato
                mGenitore.Controls.Remove(mStato.mStrip)
            End If
            mGenitore = Parent
            If mGenitore IsNot Nothing Then
                AddHandler mGenitore.Layout, AddressOf Genitore_Layout
                AddHandler mGenitore.VisibleChanged, AddressOf Genitore_Cambiato
            End If
        End Sub

        Private Sub Genitore_Layout(ByVal sender As Object, ByVal e As LayoutEventArgs)
            CalcolaArea(False)
        End Sub

        Private Sub Genitore_Cambiato(ByVal sender As Object, ByVal e As EventArgs)
            CalcolaArea(False)
        End Sub

        ''' <summary>
        ''' The parent's display area less every visible docked control (in docking order), raised as
        ''' ResizeClient when it changed or when forced.
        ''' </summary>
        Private Sub CalcolaArea(ByVal Forza As Boolean)
            If mGenitore Is Nothing OrElse mInArea Then Return
            Dim r = mGenitore.DisplayRectangle
            For i = mGenitore.Controls.Count - 1 To 0 Step -1
                Dim c = mGenitore.Controls(i)
                If Not c.Visible Then Continue For
                Select Case c.Dock
                    Case DockStyle.Top
                        r.Y += c.Height : r.Height -= c.Height
                    Case DockStyle.Bottom
                        r.Height -= c.Height
                    Case DockStyle.Left
                        r.X += c.Width : r.Width -= c.Width
                    Case DockStyle.Right
                        r.Width -= c.Width
                End Select
            Next
            r.Width = Math.Max(0, r.Width)
            r.Height = Math.Max(0, r.Height)
            If r = mArea AndAlso Not Forza Then Return
            mArea = r
            mInArea = True
            Try
                RaiseEvent ResizeClient(Me, New _DCommandBarsEvents_ResizeClientEvent(r.Left, r.Top, r.Right, r.Bottom))
            Finally
                mInArea = False
            End Try
        End Sub
    End Class

End Namespace
