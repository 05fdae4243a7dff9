' Stand-in for the Codejock Xtreme PropertyGrid ActiveX control, Windows Forms part
' (AxXtremePropertyGrid): AxPropertyGrid shows the categories (click to fold) and one row per
' item, a caption and an editor (text box, combo box, text box with a "..." button), and a
' description line. A user edit raises AfterEdit (which can cancel it), then ValueChanged;
' the "..." button raises InplaceButtonDown.
Imports System.ComponentModel
Imports XtremePropertyGrid

Namespace AxXtremePropertyGrid

    Public Class _DPropertyGridEvents_AfterEditEvent
        Inherits EventArgs
        Public item As PropertyGridItem
        Public newValue As String
        Public cancel As Boolean

        Public Sub New(ByVal item As PropertyGridItem, ByVal newValue As String)
            Me.item = item : Me.newValue = newValue
        End Sub
    End Class

    Public Class _DPropertyGridEvents_ValueChangedEvent
        Inherits EventArgs
        Public item As PropertyGridItem

        Public Sub New(ByVal item As PropertyGridItem)
            Me.item = item
        End Sub
    End Class

    Public Class _DPropertyGridEvents_InplaceButtonDownEvent
        Inherits EventArgs
        Public button As InplaceButton

        Public Sub New(ByVal button As InplaceButton)
            Me.button = button
        End Sub
    End Class

    Public Class AxPropertyGrid
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly mPannello As New Panel() With {.Dock = DockStyle.Fill, .AutoScroll = True, .BackColor = SystemColors.Window}
        Private ReadOnly mDescrizione As New Label() With {.Dock = DockStyle.Bottom, .Height = 48, .BorderStyle = BorderStyle.FixedSingle}
        Private mAggiornamenti As Integer
        Private mBloccato, mSporco, mInAttesa, mInModifica As Boolean

        Public Event AfterEdit(ByVal sender As Object, ByVal e As _DPropertyGridEvents_AfterEditEvent)
        Public Event InplaceButtonDown(ByVal sender As Object, ByVal e As _DPropertyGridEvents_InplaceButtonDownEvent)
        Public Event ValueChanged(ByVal sender As Object, ByVal e As _DPropertyGridEvents_ValueChangedEvent)

        Public Sub New()
            Categories = New PropertyGridItems(AddressOf Invalida)
            Controls.Add(mPannello)
            Controls.Add(mDescrizione)
        End Sub

        ''' <summary>The designer's saved control state: stored, not read.</summary>
        Public Property OcxState As AxHost.State
        Public Property VisualTheme As XTPPropertyGridVisualTheme
        Public Property VariableItemsHeight As Boolean
        Public ReadOnly Property Categories As PropertyGridItems

        ''' <summary>While True the rows are not rebuilt; setting False shows the changes.</summary>
        Public Property LockRedraw As Boolean
            Get
                Return mBloccato
            End Get
            Set(ByVal value As Boolean)
                mBloccato = value
                Invalida()
            End Set
        End Property

        Public Function BeginUpdate() As PropertyGridUpdateContext
            mAggiornamenti += 1
            Return New PropertyGridUpdateContext()
        End Function

        Public Sub EndUpdate(ByVal Context As PropertyGridUpdateContext)
            mAggiornamenti = Math.Max(0, mAggiornamenti - 1)
            Invalida()
        End Sub

        Public Function AddCategory(ByVal Title As String) As PropertyGridItem
            Dim it As New PropertyGridItem()
            it.Prepara(Me, PropertyItemType.xtpItemTypeCategory, Title, Nothing)
            Categories.Aggiungi(it)
            Return it
        End Function

        ''' <summary>The first item (depth first) with this Id, or Nothing.</summary>
        Public Function FindItem(ByVal Id As Integer) As PropertyGridItem
            Return Cerca(Categories, Id)
        End Function

        Private Shared Function Cerca(ByVal items As PropertyGridItems, ByVal id As Integer) As PropertyGridItem
            For Each it In items
                If it.Id = id Then Return it
                Dim f As PropertyGridItem = Cerca(it.Childs, id)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function

        ''' <summary>Rebuilds the rows once the updates are over and the window exists.</summary>
        Friend Sub Invalida()
            mSporco = True
            If mAggiornamenti > 0 OrElse mBloccato OrElse mInAttesa OrElse Not IsHandleCreated Then Exit Sub
            mInAttesa = True
            BeginInvoke(New MethodInvoker(AddressOf Ricostruisci))
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            Invalida()
        End Sub

        Private Sub Ricostruisci()
            mInAttesa = False
            If IsDisposed OrElse Not mSporco OrElse mAggiornamenti > 0 OrElse mBloccato Then Exit Sub
            mSporco = False
            Dim scorrimento As Point = mPannello.AutoScrollPosition
            mPannello.SuspendLayout()
            mInModifica = True ' an editor losing the focus while it goes is no user edit
            For Each c As Control In mPannello.Controls.Cast(Of Control)().ToList()
                c.Dispose()
            Next
            mInModifica = False
            mPannello.AutoScrollPosition = Point.Empty
            Dim y As Integer = 0
            For Each it In Categories
                Riga(it, 0, y)
            Next
            mPannello.ResumeLayout()
            mPannello.AutoScrollPosition = New Point(-scorrimento.X, -scorrimento.Y)
        End Sub

        Private Sub Riga(ByVal it As PropertyGridItem, ByVal livello As Integer, ByRef y As Integer)
            If it.Hidden Then Exit Sub
            Dim w As Integer = mPannello.ClientSize.Width
            Dim h As Integer = Font.Height + 10
            Dim x As Integer = livello * 12
            Dim meta As Integer = w * 2 \ 5
            If it.Type = PropertyItemType.xtpItemTypeCategory Then
                Dim l As New Label() With {.Text = If(it.Expandable, If(it.Expanded, "- ", "+ "), "") & it.Caption, .Font = New Font(Font, FontStyle.Bold),
                                           .BackColor = SystemColors.Control, .TextAlign = ContentAlignment.MiddleLeft,
                                           .Bounds = New Rectangle(x, y, w - x, h), .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right}
                AddHandler l.Click, Sub()
                                        MostraDescrizione(it)
                                        If it.Expandable Then it.Expanded = Not it.Expanded
                                    End Sub
                mPannello.Controls.Add(l)
            Else
                mPannello.Controls.Add(New Label() With {.Text = it.Caption, .AutoEllipsis = True, .TextAlign = ContentAlignment.MiddleLeft,
                                                         .Bounds = New Rectangle(x + 4, y, Math.Max(1, meta - x - 4), h)})
                Dim ed As Control = Editore(it)
                ed.Bounds = New Rectangle(meta, y + 2, Math.Max(1, w - meta - 2), h - 4)
                ed.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
                AddHandler ed.Enter, Sub() MostraDescrizione(it)
                mPannello.Controls.Add(ed)
            End If
            y += h
            If it.Type <> PropertyItemType.xtpItemTypeCategory OrElse it.Expanded OrElse Not it.Expandable Then
                For Each c In it.Childs
                    Riga(c, livello + 1, y)
                Next
            End If
        End Sub

        Private Function Editore(ByVal it As PropertyGridItem) As Control
            If it.ReadOnly Then Return New TextBox() With {.Text = it.Testo(), .ReadOnly = True}
            Dim scrivibile As Boolean = (it.Flags And PropertyItemFlags.xtpItemHasEdit) <> 0
            If (it.Flags And PropertyItemFlags.xtpItemHasComboButton) <> 0 OrElse it.Constraints.Count > 0 OrElse it.UsaDati Then
                Dim cb As New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown}
                For Each c In it.Constraints
                    cb.Items.Add(c.Caption)
                Next
                cb.Text = it.Testo()
                If Not scrivibile Then AddHandler cb.KeyPress, Sub(s, e) e.Handled = True
                AddHandler cb.SelectionChangeCommitted, Sub() Conferma(it, cb, cb.SelectedIndex)
                AddHandler cb.Leave, Sub() Conferma(it, cb, cb.FindStringExact(cb.Text))
                Return cb
            End If
            Dim tb As New TextBox() With {.Text = it.Testo()}
            AddHandler tb.Leave, Sub() Conferma(it, tb, -1)
            AddHandler tb.KeyDown, Sub(s, e)
                                       If e.KeyCode = Keys.Enter Then Conferma(it, tb, -1)
                                   End Sub
            If (it.Flags And PropertyItemFlags.xtpItemHasExpandButton) = 0 Then Return tb
            Dim p As New Panel()
            Dim b As New Button() With {.Text = "...", .Dock = DockStyle.Right, .Width = 26}
            AddHandler b.Click, Sub() RaiseEvent InplaceButtonDown(Me, New _DPropertyGridEvents_InplaceButtonDownEvent(New InplaceButton(it)))
            tb.Dock = DockStyle.Fill
            p.Controls.Add(tb)
            p.Controls.Add(b)
            Return p
        End Function

        ''' <summary>A user edit: AfterEdit may cancel it (the old value comes back), else the value is kept and ValueChanged follows.</summary>
        Private Sub Conferma(ByVal it As PropertyGridItem, ByVal ed As Control, ByVal indice As Integer)
            If mInModifica Then Exit Sub
            Dim testo As String = If(indice >= 0, it.Constraints.Elemento(indice).Caption, ed.Text)
            If testo = it.Testo() Then Exit Sub
            mInModifica = True
            Try
                Dim e As New _DPropertyGridEvents_AfterEditEvent(it, testo)
                RaiseEvent AfterEdit(Me, e)
                If e.cancel Then
                    ed.Text = it.Testo()
                Else
                    it.ValoreUtente(testo, indice)
                    ed.Text = it.Testo()
                    RaiseEvent ValueChanged(Me, New _DPropertyGridEvents_ValueChangedEvent(it))
                End If
            Finally
                mInModifica = False
            End Try
        End Sub

        Private Sub MostraDescrizione(ByVal it As PropertyGridItem)
            mDescrizione.Text = it.Caption & vbCrLf & it.Description
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Empty in this stub, so nothing is created or loaded when the designer's initialization
        ''' ends; AxHost, the base of Windows Forms ActiveX wrappers, uses EndInit to bring up the
        ''' ActiveX control and apply its saved OcxState.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
