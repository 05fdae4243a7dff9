' Stand-in for the Codejock Xtreme ReportControl ActiveX control, Windows Forms part
' (AxXtremeReportControl): AxReportControl shows the rows in a ListView in Details view (sortable by
' a header click, single or multiple selection) and raises MouseUpEvent, RowDblClick,
' SelectionChanged, ValueChanged and PreviewKeyDown.
Imports System.ComponentModel
Imports XtremeReportControl

Namespace AxXtremeReportControl

    Public Class _DReportControlEvents_MouseUpEvent
        Inherits EventArgs
        Public button As MouseButtons
        Public shift As Integer
        Public x, y As Integer

        Public Sub New(ByVal button As MouseButtons, ByVal shift As Integer, ByVal x As Integer, ByVal y As Integer)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class _DReportControlEvents_RowDblClickEvent
        Inherits EventArgs
        Public row As ReportRow
        Public item As ReportRecordItem

        Public Sub New(ByVal row As ReportRow, ByVal item As ReportRecordItem)
            Me.row = row : Me.item = item
        End Sub
    End Class

    Public Class _DReportControlEvents_ValueChangedEvent
        Inherits EventArgs
        Public row As ReportRow
        Public column As ReportColumn
        Public item As ReportRecordItem

        Public Sub New(ByVal row As ReportRow, ByVal column As ReportColumn, ByVal item As ReportRecordItem)
            Me.row = row : Me.column = column : Me.item = item
        End Sub
    End Class

    Public Class AxReportControl
        Inherits UserControl
        Implements ISupportInitialize

        Private WithEvents mLista As New ListView() With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False, .Dock = DockStyle.Fill}
        Private mVisibili As New List(Of ReportColumn)
        Private mSilenzio As Integer
        Private mSelezioneInAttesa As Boolean

        Public Event MouseUpEvent(ByVal sender As Object, ByVal e As _DReportControlEvents_MouseUpEvent)
        Public Event RowDblClick(ByVal sender As Object, ByVal e As _DReportControlEvents_RowDblClickEvent)
        Public Event SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Public Event ValueChanged(ByVal sender As Object, ByVal e As _DReportControlEvents_ValueChangedEvent)

        Public Sub New()
            Columns = New ReportColumns() With {.Controllo = Me}
            SelectedRows = New ReportSelectedRows(Me)
            PaintManager = New ReportPaintManager(Me)
            Controls.Add(mLista)
        End Sub

        ''' <summary>The designer's saved control state: stored, not read.</summary>
        Public Property OcxState As AxHost.State
        ''' <summary>
        ''' AllowColumnRemove, EditOnClick, ShowGroupBox, FocusSubItems,
        ''' SendContextMenuForWholeHeaderArea and HeaderRowsAllowEdit are only stored and nothing
        ''' here reads them. Unlike the Codejock control, no column can be dragged off the header,
        ''' no group box is shown, a click starts no edit, and the focus stays on whole rows rather
        ''' than single cells.
        ''' </summary>
        Public Property AllowColumnRemove As Boolean
        Public Property AllowColumnResize As Boolean = True
        Public Property AllowColumnSort As Boolean = True
        Public Property AllowEdit As Boolean
        Public Property EditOnClick As Boolean
        Public Property SendContextMenuForWholeHeaderArea As Boolean
        Public Property ShowGroupBox As Boolean
        Public Property FocusSubItems As Boolean
        Public Property HeaderRowsAllowEdit As Boolean

        Public Property MultipleSelection As Boolean
            Get
                Return mLista.MultiSelect
            End Get
            Set(ByVal value As Boolean)
                mLista.MultiSelect = value
            End Set
        End Property

        Public ReadOnly Property Records As New ReportRecords()
        ''' <summary>Header records are kept; this plain list does not show them.</summary>
        Public ReadOnly Property HeaderRecords As New ReportRecords()
        Public ReadOnly Property Columns As ReportColumns
        Public ReadOnly Property SortOrder As New ReportColumnOrder()
        Public ReadOnly Property Rows As New ReportRows()
        Public ReadOnly Property SelectedRows As ReportSelectedRows
        Public ReadOnly Property PaintManager As ReportPaintManager
        Public ReadOnly Property Navigator As New ReportNavigator()

        Public ReadOnly Property FocusedRow As ReportRow
            Get
                Dim v As ListViewItem = mLista.FocusedItem
                Return If(v Is Nothing, Nothing, TryCast(v.Tag, ReportRow))
            End Get
        End Property

        ''' <summary>Builds the rows from the records (children after their parent), sorted by SortOrder. The selection is dropped, the focused record keeps the focus.</summary>
        Public Sub Populate()
            Mostra(True, False)
        End Sub

        ''' <summary>Shows the rows again with the current columns, keeping selection and focus.</summary>
        Public Sub Redraw()
            Mostra(False, True)
        End Sub

        Private Sub Mostra(ByVal ricostruisci As Boolean, ByVal tieniSelezione As Boolean)
            Dim fuoco As ReportRecord = If(FocusedRow Is Nothing, Nothing, FocusedRow.Record)
            Dim scelti As New List(Of ReportRecord)
            If tieniSelezione Then scelti = Rows.Where(Function(r) r.Selected).Select(Function(r) r.Record).ToList()
            If ricostruisci Then
                Rows.Lista.Clear()
                AggiungiRighe(Records)
            End If
            mSilenzio += 1
            mLista.BeginUpdate()
            Try
                mLista.Items.Clear()
                mLista.Columns.Clear()
                mVisibili = Columns.Where(Function(c) c.Visible).ToList()
                For Each c In mVisibili
                    mLista.Columns.Add(c.Caption, c.Width, If(c.Alignment = XTPColumnAlignment.xtpAlignmentCenter, HorizontalAlignment.Center, If(c.Alignment = XTPColumnAlignment.xtpAlignmentRight, HorizontalAlignment.Right, HorizontalAlignment.Left)))
                Next
                For Each r In Rows
                    r.Voce = New ListViewItem(mVisibili.Select(Function(c) Testo(r, c)).ToArray()) With {.Tag = r}
                    mLista.Items.Add(r.Voce)
                Next
                For Each r In Rows
                    If scelti.Contains(r.Record) Then r.Voce.Selected = True
                    If r.Record Is fuoco Then r.Voce.Focused = True
                Next
            Finally
                mLista.EndUpdate()
                mSilenzio -= 1
            End Try
        End Sub

        ''' <summary>
        ''' Child records become plain rows right after their parent, and all of them are always
        ''' listed. In the Codejock control they form an expandable tree under the TreeColumn, which
        ''' this stub never draws. Each level is sorted on its own by SortOrder.
        ''' </summary>
        Private Sub AggiungiRighe(ByVal recs As ReportRecords)
            For Each rec In recs.OrderBy(Function(r) r, Comparer(Of ReportRecord).Create(AddressOf Confronta)).ToList()
                Rows.Lista.Add(New ReportRow(Me, rec, Rows.Lista.Count))
                AggiungiRighe(rec.Childs)
            Next
        End Sub

        Private Function Confronta(ByVal a As ReportRecord, ByVal b As ReportRecord) As Integer
            For Each c In SortOrder
                Dim n As Integer = ReportRecordItem.Confronta(a.Cella(c.ItemIndex), b.Cella(c.ItemIndex))
                If n <> 0 Then Return If(c.SortAscending, n, -n)
            Next
            Return 0
        End Function

        Private Shared Function Testo(ByVal r As ReportRow, ByVal c As ReportColumn) As String
            Dim it As ReportRecordItem = r.Record.Cella(c.ItemIndex)
            Return If(it Is Nothing, String.Empty, it.Testo())
        End Function

        Friend Sub Seleziona(ByVal v As ListViewItem, ByVal valore As Boolean)
            mSilenzio += 1
            Try
                v.Selected = valore
            Finally
                mSilenzio -= 1
            End Try
        End Sub

        Friend Sub Adatta(ByVal c As ReportColumn)
            Dim larghezza As Integer = TextRenderer.MeasureText(If(c.Caption, ""), Font).Width
            For Each r In Rows
                larghezza = Math.Max(larghezza, TextRenderer.MeasureText(Testo(r, c), Font).Width)
            Next
            c.Width = larghezza + 16
            Dim k As Integer = mVisibili.IndexOf(c)
            If k >= 0 AndAlso k < mLista.Columns.Count Then
                mSilenzio += 1
                mLista.Columns(k).Width = c.Width
                mSilenzio -= 1
            End If
        End Sub

        ''' <summary>
        ''' The result's ht is only ever xtpHitTestUnknown or xtpHitTestReportArea. Unlike the
        ''' Codejock control, a point on the column header is never reported as xtpHitTestHeader.
        ''' </summary>
        Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As ReportHitTestInfo
            Dim info As New ReportHitTestInfo()
            If Not mLista.ClientRectangle.Contains(x, y) Then Return info
            info.ht = XTPReportHitTestInfoCode.xtpHitTestReportArea
            Dim h As ListViewHitTestInfo = mLista.HitTest(x, y)
            If h.Item IsNot Nothing Then
                info.Row = TryCast(h.Item.Tag, ReportRow)
                Dim k As Integer = If(h.SubItem Is Nothing, 0, h.Item.SubItems.IndexOf(h.SubItem))
                If info.Row IsNot Nothing AndAlso k >= 0 AndAlso k < mVisibili.Count Then
                    info.Column = mVisibili(k)
                    info.Item = info.Row.Record.Cella(info.Column.ItemIndex)
                End If
            End If
            Return info
        End Function

        ''' <summary>Edits the item of an editable column in a text box over the cell; Enter or leaving keeps the text and raises ValueChanged, Esc drops it.</summary>
        Public Sub EditItem(ByVal Row As ReportRow, ByVal Column As ReportColumn)
            If Not AllowEdit OrElse Row Is Nothing OrElse Column Is Nothing OrElse Not Column.Editable OrElse Row.Voce Is Nothing Then Exit Sub
            Dim k As Integer = mVisibili.IndexOf(Column)
            Dim it As ReportRecordItem = Row.Record.Cella(Column.ItemIndex)
            If k < 0 OrElse it Is Nothing Then Exit Sub
            Dim box As New TextBox() With {.Text = Convert.ToString(it.Value), .Bounds = Row.Voce.SubItems(k).Bounds}
            Dim chiuso As Boolean = False
            Dim chiudi = Sub(salva As Boolean)
                             If chiuso Then Exit Sub
                             chiuso = True
                             If salva AndAlso box.Text <> Convert.ToString(it.Value) Then
                                 it.Value = box.Text
                                 Row.Voce.SubItems(k).Text = it.Testo()
                                 RaiseEvent ValueChanged(Me, New _DReportControlEvents_ValueChangedEvent(Row, Column, it))
                             End If
                             mLista.Controls.Remove(box)
                             box.Dispose()
                         End Sub
            AddHandler box.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter Then chiudi(True)
                                        If e.KeyCode = Keys.Escape Then chiudi(False)
                                    End Sub
            AddHandler box.Leave, Sub(s, e) chiudi(True)
            mLista.Controls.Add(box)
            box.Focus()
        End Sub

        Private Sub mLista_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mLista.SelectedIndexChanged
            ' One SelectionChanged per user action, after the list has settled.
            If mSilenzio > 0 OrElse mSelezioneInAttesa Then Exit Sub
            If IsHandleCreated Then
                mSelezioneInAttesa = True
                BeginInvoke(New MethodInvoker(Sub()
                                                  mSelezioneInAttesa = False
                                                  RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                                              End Sub))
            Else
                RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub mLista_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mLista.MouseUp
            RaiseEvent MouseUpEvent(Me, New _DReportControlEvents_MouseUpEvent(e.Button, CInt(ModifierKeys) >> 16, e.X, e.Y))
        End Sub

        Private Sub mLista_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mLista.MouseDoubleClick
            Dim h As ReportHitTestInfo = HitTest(e.X, e.Y)
            If h.Row IsNot Nothing Then RaiseEvent RowDblClick(Me, New _DReportControlEvents_RowDblClickEvent(h.Row, h.Item))
        End Sub

        Private Sub mLista_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles mLista.PreviewKeyDown
            OnPreviewKeyDown(e)
        End Sub

        Private Sub mLista_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles mLista.ColumnClick
            If Not AllowColumnSort OrElse e.Column >= mVisibili.Count Then Exit Sub
            Dim c As ReportColumn = mVisibili(e.Column)
            If SortOrder.Count > 0 AndAlso SortOrder(0) Is c Then
                c.SortAscending = Not c.SortAscending
            Else
                SortOrder.DeleteAll()
                SortOrder.Add(c)
            End If
            Mostra(True, True)
        End Sub

        Private Sub mLista_ColumnWidthChanging(ByVal sender As Object, ByVal e As ColumnWidthChangingEventArgs) Handles mLista.ColumnWidthChanging
            If mSilenzio = 0 AndAlso e.ColumnIndex < mVisibili.Count AndAlso (Not AllowColumnResize OrElse Not mVisibili(e.ColumnIndex).Resizable) Then
                e.Cancel = True
                e.NewWidth = mLista.Columns(e.ColumnIndex).Width
            End If
        End Sub

        Private Sub mLista_ColumnWidthChanged(ByVal sender As Object, ByVal e As ColumnWidthChangedEventArgs) Handles mLista.ColumnWidthChanged
            If mSilenzio = 0 AndAlso e.ColumnIndex < mVisibili.Count Then mVisibili(e.ColumnIndex).Width = mLista.Columns(e.ColumnIndex).Width
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
