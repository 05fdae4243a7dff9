' Stand-in for the Codejock Xtreme ReportControl ActiveX control, data part (XtremeReportControl):
' records and their items, columns, the rows that Populate builds from the records, the selection,
' the paint options, the global settings and the enums the program names. The control is in
' AxReportControl.vb.
Imports AxXtremeReportControl

Namespace XtremeReportControl

    Public Enum XTPReportHitTestInfoCode
        xtpHitTestUnknown = 0
        xtpHitTestHeader = 1
        xtpHitTestReportArea = 2
    End Enum

    Public Enum XTPColumnAlignment
        xtpAlignmentLeft = 0
        xtpAlignmentCenter = 1
        xtpAlignmentRight = 2
    End Enum

    Public Enum XTPReportColumnStyle
        xtpColumnShaded = 0
        xtpColumnFlat = 1
        xtpColumnOffice2003 = 2
        xtpColumnOffice2007 = 3
    End Enum

    Public Enum XTPReportTreeStructureStyle
        xtpReportTreeStructureNone = 0
        xtpReportTreeStructureDots = 1
    End Enum

    Public Enum XTPReportGridStyle
        xtpReportGridNoLines = 0
        xtpReportGridSolid = 1
    End Enum

    ' The enums below are only imported by the program (DocumentClient.Inizializzazione.vb); none of their members is used.
    Public Enum XTPReportGridLines
        xtpReportGridLinesNone = 0
    End Enum
    Public Enum XTPReportMergeStyle
        xtpReportMergeNone = 0
    End Enum
    Public Enum XTPItemLayout
        xtpItemLayoutDefault = 0
    End Enum
    Public Enum XTPReportSubListShowItemState
        xtpReportSubListShowAll = 0
    End Enum
    Public Enum XTPScrollBarMode
        xtpScrollBarModeAuto = 0
    End Enum
    Public Enum XTPColumnSortDirection
        xtpColumnSortAscending = 0
        xtpColumnSortDescending = 1
    End Enum
    Public Enum XTPColumnIconAlignment
        xtpColumnIconLeft = 0
    End Enum
    Public Enum XTPItemMetricsMask
        xtpItemMetricsNone = 0
    End Enum

    ''' <summary>Licence, resource file and title are only stored.</summary>
    Public Class ReportControlGlobalSettings
        Public Property License As String
        Public Property ResourceFile As String
        Public Property Title As String
    End Class

    Public Class ReportControlGlobalSettingsClass
        Inherits ReportControlGlobalSettings
    End Class

    ''' <summary>One cell of a record: the value, shown through Format ("%s", or date fields such as "%a %d/%m/%Y  %H:%M").</summary>
    Public Class ReportRecordItem
        Public Property Value As Object
        Public Property Format As String = "%s"
        Public Property Icon As Integer
        Public Property Tag As Object
        Public Property GroupCaption As String

        ''' <summary>The shown text: %s is the value; on a date %a %A %b %B %d %m %y %Y %H %I %M %S %p are its fields.</summary>
        Public Function Testo() As String
            Dim f As String = If(Format, "%s")
            Dim sb As New System.Text.StringBuilder()
            Dim i As Integer = 0
            While i < f.Length
                If f(i) = "%"c AndAlso i + 1 < f.Length Then
                    i += 1
                    sb.Append(Campo(f(i)))
                Else
                    sb.Append(f(i))
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

        Private Function Campo(ByVal c As Char) As String
            If c = "%"c Then Return "%"
            If c = "s"c OrElse Not TypeOf Value Is Date Then Return Convert.ToString(Value)
            Dim d As Date = CDate(Value)
            Select Case c
                Case "a"c : Return d.ToString("ddd")
                Case "A"c : Return d.ToString("dddd")
                Case "b"c : Return d.ToString("MMM")
                Case "B"c : Return d.ToString("MMMM")
                Case "d"c : Return d.ToString("dd")
                Case "m"c : Return d.ToString("MM")
                Case "y"c : Return d.ToString("yy")
                Case "Y"c : Return d.ToString("yyyy")
                Case "H"c : Return d.ToString("HH")
                Case "I"c : Return d.ToString("hh")
                Case "M"c : Return d.ToString("mm")
                Case "S"c : Return d.ToString("ss")
                Case "p"c : Return d.ToString("tt")
                Case Else : Return "%" & c
            End Select
        End Function

        ''' <summary>Sort order of two items: dates and numbers by value, anything else by the shown text; a missing item first.</summary>
        Friend Shared Function Confronta(ByVal a As ReportRecordItem, ByVal b As ReportRecordItem) As Integer
            If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, 0, 1) - If(b Is Nothing, 0, 1)
            If TypeOf a.Value Is Date AndAlso TypeOf b.Value Is Date Then Return Date.Compare(CDate(a.Value), CDate(b.Value))
            If IsNumeric(a.Value) AndAlso IsNumeric(b.Value) AndAlso Not TypeOf a.Value Is String Then Return CDbl(a.Value).CompareTo(CDbl(b.Value))
            Return String.Compare(a.Testo(), b.Testo(), StringComparison.CurrentCultureIgnoreCase)
        End Function
    End Class

    Public Class ReportRecord
        Private ReadOnly mItems As New List(Of ReportRecordItem)
        Friend Padre As ReportRecords

        Public Property Tag As Object
        Public ReadOnly Property Childs As New ReportRecords()

        Public Function AddItem(ByVal Value As Object) As ReportRecordItem
            Dim it As New ReportRecordItem() With {.Value = Value}
            mItems.Add(it)
            Return it
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Integer) As ReportRecordItem
            Get
                Return mItems(Index)
            End Get
        End Property

        Public ReadOnly Property ItemCount As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        ''' <summary>The position of the record in the collection that holds it (-1 once removed).</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(Padre Is Nothing, -1, Padre.IndexOf(Me))
            End Get
        End Property

        Friend Function Cella(ByVal i As Integer) As ReportRecordItem
            Return If(i >= 0 AndAlso i < mItems.Count, mItems(i), Nothing)
        End Function
    End Class

    Public Class ReportRecords
        Implements IEnumerable(Of ReportRecord)
        Private ReadOnly mLista As New List(Of ReportRecord)

        Public Function Add() As ReportRecord
            Dim r As New ReportRecord() With {.Padre = Me}
            mLista.Add(r)
            Return r
        End Function

        Public Sub DeleteAll()
            For Each r In mLista : r.Padre = Nothing : Next
            mLista.Clear()
        End Sub

        Public Sub RemoveAt(ByVal Index As Integer)
            mLista(Index).Padre = Nothing
            mLista.RemoveAt(Index)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        Default Public ReadOnly Property Record(ByVal Index As Integer) As ReportRecord
            Get
                Return mLista(Index)
            End Get
        End Property

        Friend Function IndexOf(ByVal r As ReportRecord) As Integer
            Return mLista.IndexOf(r)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ReportRecord) Implements IEnumerable(Of ReportRecord).GetEnumerator
            Return mLista.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.GetEnumerator()
        End Function
    End Class

    Public Class ReportColumn
        Friend Controllo As AxReportControl

        Public Property ItemIndex As Integer
        Public Property Caption As String
        Public Property Width As Integer
        Public Property Resizable As Boolean = True
        ''' <summary>
        ''' TreeColumn and AutoSize are only stored. Unlike Codejock, no column draws the tree lines
        ''' of child records, and no column is stretched when the control's width changes.
        ''' </summary>
        Public Property TreeColumn As Boolean
        Public Property AutoSize As Boolean
        Public Property Visible As Boolean = True
        Public Property Editable As Boolean
        Public Property Tooltip As String
        Public Property Alignment As XTPColumnAlignment
        Public Property SortAscending As Boolean = True

        ''' <summary>Widens or narrows the column to its caption and the texts of the rows shown.</summary>
        Public Sub BestFit()
            If Controllo IsNot Nothing Then Controllo.Adatta(Me)
        End Sub
    End Class

    ''' <summary>The list behind Columns and SortOrder: count, position (0-based), clear, enumerate.</summary>
    Public MustInherit Class ElencoColonne
        Implements IEnumerable(Of ReportColumn)
        Protected ReadOnly mLista As New List(Of ReportColumn)

        Public Sub DeleteAll()
            mLista.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mLista.Count
            End Get
        End Property

        ''' <summary>The column at position Index (0-based).</summary>
        Default Public ReadOnly Property Column(ByVal Index As Integer) As ReportColumn
            Get
                Return mLista(Index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ReportColumn) Implements IEnumerable(Of ReportColumn).GetEnumerator
            Return mLista.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mLista.GetEnumerator()
        End Function
    End Class

    Public Class ReportColumns
        Inherits ElencoColonne
        Friend Controllo As AxReportControl

        ''' <summary>A column that shows the record item number ItemIndex.</summary>
        Public Function Add(ByVal ItemIndex As Integer, ByVal Caption As String, ByVal Width As Integer, ByVal Resizable As Boolean) As ReportColumn
            Dim c As New ReportColumn() With {.Controllo = Controllo, .ItemIndex = ItemIndex, .Caption = Caption, .Width = Width, .Resizable = Resizable}
            mLista.Add(c)
            Return c
        End Function
    End Class

    ''' <summary>The columns the rows are sorted by, first one first.</summary>
    Public Class ReportColumnOrder
        Inherits ElencoColonne

        Public Sub Add(ByVal Column As ReportColumn)
            mLista.Remove(Column)
            mLista.Add(Column)
        End Sub
    End Class

    ''' <summary>A shown row: one record. The program does not group, so no row is a group row.</summary>
    Public Class ReportRow
        Private ReadOnly mControllo As AxReportControl
        Friend Voce As ListViewItem

        Friend Sub New(ByVal Controllo As AxReportControl, ByVal Record As ReportRecord, ByVal Index As Integer)
            mControllo = Controllo
            Me.Record = Record
            Me.Index = Index
        End Sub

        Public ReadOnly Property Record As ReportRecord
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property GroupRow As Boolean = False
        ''' <summary>
        ''' Expanded is only stored: a row's child rows stay listed whatever its value. In the
        ''' Codejock control, collapsing a row hides its children.
        ''' </summary>
        Public Property Expanded As Boolean = True

        ''' <summary>Selects or deselects the row without raising SelectionChanged.</summary>
        Public Property Selected As Boolean
            Get
                Return Voce IsNot Nothing AndAlso Voce.Selected
            End Get
            Set(ByVal value As Boolean)
                If Voce IsNot Nothing Then mControllo.Seleziona(Voce, value)
            End Set
        End Property
    End Class

    Public Class ReportRows
        Implements IEnumerable(Of ReportRow)
        Friend Lista As New List(Of ReportRow)

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Default Public ReadOnly Property Row(ByVal Index As Integer) As ReportRow
            Get
                Return Lista(Index)
            End Get
        End Property

        ''' <summary>The row that shows Record, or Nothing when it has none (not populated yet).</summary>
        Public Function FindRow(ByVal Record As ReportRecord) As ReportRow
            Return Lista.FirstOrDefault(Function(r) r.Record Is Record)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ReportRow) Implements IEnumerable(Of ReportRow).GetEnumerator
            Return Lista.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Lista.GetEnumerator()
        End Function
    End Class

    ''' <summary>The selected rows in row order; changes made here raise no SelectionChanged.</summary>
    Public Class ReportSelectedRows
        Private ReadOnly mControllo As AxReportControl

        Friend Sub New(ByVal Controllo As AxReportControl)
            mControllo = Controllo
        End Sub

        Private ReadOnly Property Lista As List(Of ReportRow)
            Get
                Return mControllo.Rows.Where(Function(r) r.Selected).ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Default Public ReadOnly Property Row(ByVal Index As Integer) As ReportRow
            Get
                Return Lista(Index)
            End Get
        End Property

        Public Sub Add(ByVal Row As ReportRow)
            Row.Selected = True
        End Sub

        Public Sub DeleteAll()
            For Each r In Lista : r.Selected = False : Next
        End Sub
    End Class

    ''' <summary>Header rows are kept but never take the focus here.</summary>
    Public Class ReportNavigator
        Public ReadOnly Property CurrentFocusInHeadersRows As Boolean = False
    End Class

    Public Class ReportHitTestInfo
        Public Property ht As XTPReportHitTestInfoCode = XTPReportHitTestInfoCode.xtpHitTestUnknown
        Public Property Row As ReportRow
        Public Property Column As ReportColumn
        Public Property Item As ReportRecordItem
    End Class

    ''' <summary>Look options: stored; CaptionFont is the font the control draws with.</summary>
    Public Class ReportPaintManager
        Private ReadOnly mControllo As Control

        Friend Sub New(ByVal Controllo As Control)
            mControllo = Controllo
        End Sub

        Public ReadOnly Property CaptionFont As Font
            Get
                Return mControllo.Font
            End Get
        End Property
        ''' <summary>
        ''' These options change nothing on screen. The plain list keeps its own look, whereas
        ''' Codejock draws the column style, tree structure and grid lines as set here.
        ''' </summary>
        Public Property ColumnStyle As XTPReportColumnStyle
        Public Property ShadeGroupHeadings As Boolean
        Public Property FixedRowHeight As Boolean
        Public Property TreeStructureStyle As XTPReportTreeStructureStyle
        Public Property TreeIndent As Integer
        Public Property HorizontalGridStyle As XTPReportGridStyle
        Public Property VerticalGridStyle As XTPReportGridStyle
    End Class

End Namespace
