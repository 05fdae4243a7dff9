' Shared helpers for the application: path and URL normalisation, localised display of booleans
' and dates, network adapter lookups over WMI, a registry check for installation mode, and uptime.
' The module-level objects below are created when the module is first touched and are shared by
' every caller; the UI helpers and the report-control helpers in this file read their strings from
' the shared localisation object. The second module brings an already running instance's window to
' the front using a handle another process stored in a memory-mapped cache. The third module wraps
' common report-control chores such as searching records by key, refreshing while keeping the
' selection, and building columns and rows.
Imports System.Management

Module modGenerale
#If DEBUG Then
    Public Const pcstXspResIt As String = "Resources\VelviDorXspLngIt.dll"
#Else
    Public Const pcstXspResIt As String = "Resources\VelviDorXspLngIt.dll"
#End If

    Public Const pcstGrigliaLarghezza As Long = 29
    Public Const pcstGrigliaAltezza As Long = 50

    Public pDsLog As FenroDor.Log.DsLog
    ''' <summary>
    ''' A single localiser shared by SiNoUI, BooleanUI, DataUI and the report helpers, so they all
    ''' resolve text the same way.
    ''' </summary>
    Public pDsLocalize As New FenroDor.Localize.DsLocalize()
    Public pDsDocumenti As DsNetDocumenti.DsDocumenti = New DsNetDocumenti.DsDocumentiClass()

    ''' <summary>
    ''' These settings objects are created eagerly at module initialisation, once per process, and
    ''' live for as long as the process does.
    ''' </summary>
    Public pSuiteControlsGlobalSettings As XtremeSuiteControls.SuiteControlsGlobalSettings = New XtremeSuiteControls.SuiteControlsGlobalSettingsClass()
    Public pCommandBarsGlobalSettings As XtremeCommandBars.CommandBarsGlobalSettings = New XtremeCommandBars.CommandBarsGlobalSettingsClass()
    Public pDockingPaneGlobalSettings As XtremeDockingPane.DockingPaneGlobalSettings = New XtremeDockingPane.DockingPaneGlobalSettingsClass()
    Public pPropertyGridGlobalSettings As XtremePropertyGrid.PropertyGridGlobalSettings = New XtremePropertyGrid.PropertyGridGlobalSettingsClass()
    Public pReportControlGlobalSettings As XtremeReportControl.ReportControlGlobalSettings = New XtremeReportControl.ReportControlGlobalSettingsClass()

    Public Const pcstEstensioneAnteprima As String = ".dsa"
    Public Const pcstEstensioneVettoriale As String = ".vds"
    Public Const pcstEstensionePagina As String = ".dpg"

    Public Const pcstFileIniStampanti As String = "Stampanti.ini"

    Public Const pcstDcNetUpdateCode As String = "{E7C19C82-8A81-4263-B5BE-9DA00355EB38}"
    Public Const pcstDcNetInstalledProductName As String = "Document Client .NET"
    Public Const pcstCfgDcNet As String = "dcnetupdate.txt"
    Public Const pcstZipDcNet As String = "dcnetupdate.zip"
    Public Const pcstMsiDcNet As String = "Document Client .NET.msi"
    Public Const pcstZipDcNetUpdate As String = "dcnetupd.zip"
    Public Const pcstExeDcNetUpdate As String = "DcNetUpdate.exe"

    Public Const pcstXmlDsNetServers As String = "dsnetservers.xml"

    ''' <summary>
    ''' Expands environment variables, then drops at most one trailing backslash, e.g. "C:\Dati\"
    ''' becomes "C:\Dati" and "C:\Dati\\" becomes "C:\Dati\". An empty input comes back empty.
    ''' </summary>
    Public Function NormalizzaPercorso(ByVal Percorso As String) As String
        Dim tmpStr As String = Environment.ExpandEnvironmentVariables(Percorso)
        If Not Right(Percorso, 1) = "\" Then
            NormalizzaPercorso = tmpStr
        Else
            NormalizzaPercorso = Left(tmpStr, Len(tmpStr) - 1)
        End If
    End Function

    Public Function NormalizzaURL(ByVal URL As String) As String
        Dim tmpStr As String = URL.Replace("\", "/")
        If Not Right(tmpStr, 1) = "/" Then
            NormalizzaURL = tmpStr
        Else
            NormalizzaURL = Left(tmpStr, Len(tmpStr) - 1)
        End If
    End Function

    ''' <summary>
    ''' Treats as null anything that is not convertible to a date, the default Date value (midnight,
    ''' 1 January of year 1), and any input whose conversion throws. Nothing is not a date, so it
    ''' also yields True.
    ''' </summary>
    Public Function IsNullDate(ByVal Expression As Object) As Boolean
        Try
            ' Left uninitialised on purpose: it holds Date's default value, the sentinel compared
            ' against below.
            Dim dtmTimestamp As Date

            If Not IsDate(Expression) Then Return True

            If CDate(Expression) = dtmTimestamp Then Return True

            IsNullDate = False
        Catch
            IsNullDate = True
        End Try
    End Function

    ''' <summary>
    ''' CBool accepts "True"/"False" and numeric strings, where any non-zero number is True, so "1"
    ''' gives the localised yes and "0" gives no. Empty or unparseable text makes CBool throw, and
    ''' the Catch maps that to no. The two optional index parameters are not read.
    ''' </summary>
    Public Function SiNoUI(ByVal strBoolean As String, Optional ByVal lngIndexTrueStringResource As Long = 100, Optional ByVal lngIndexFalseStringResource As Long = 101) As String
        Try
            If CBool(strBoolean) Then
                Return pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si)
            End If
            Return pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonSiNo.dslcyn_No)
        Catch
            Return pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonSiNo.dslcyn_No)
        End Try
    End Function

    ''' <summary>
    ''' Same conversion rules as SiNoUI, but returns the localised true/false words instead of
    ''' yes/no.
    ''' </summary>
    Public Function BooleanUI(ByVal strBoolean As String, Optional ByVal lngIndexTrueStringResource As Long = 100, Optional ByVal lngIndexFalseStringResource As Long = 101) As String
        Try
            If CBool(strBoolean) Then
                Return pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonBoolean.dslcb_Vero)
            End If
            Return pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonBoolean.dslcb_Falso)
        Catch
            Return pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonBoolean.dslcb_Falso)
        End Try
    End Function

    ''' <summary>
    ''' Expects an OLE Automation date serial as text, parsed with CDbl under the current culture.
    ''' For example "1.5" is one day and a half after the OA epoch, giving "31/12/1899 12:00:00".
    ''' Text that does not parse, or lies outside the OA range, falls into the Catch and shows the
    ''' localised null-date string.
    ''' </summary>
    Public Function DataUI(ByVal strData As String, Optional ByVal lngIndexStringResource As Long = 121) As String
        Try
            Dim dtmTimestamp As Date = Date.FromOADate(CDbl(strData))
            If IsNullDate(dtmTimestamp) Then Return pDsLocalize.GetString("str_NullDate")
            ' In a .NET custom format the "/" is replaced by the current culture's date separator,
            ' so the output can differ between machines.
            Return dtmTimestamp.ToString("dd/MM/yyyy HH:mm:ss")
        Catch
            Return pDsLocalize.GetString("str_NullDate")
        End Try
    End Function

    ''' <summary>
    ''' Asks WMI for every adapter configuration and returns the first entry of the first non-null
    ''' IPAddress array found. Adapters without an address report Nothing and are skipped. If none
    ''' has one, the result is an empty string.
    ''' </summary>
    Public Function LocalIp() As String
        Dim mosq As New ManagementObjectSearcher("Select IPAddress From Win32_NetworkAdapterConfiguration")
        Dim moc As ManagementObjectCollection = mosq.Get()

        For Each mo As ManagementObject In moc
            If Not mo("IPAddress") Is Nothing Then
                Return CType(mo("IPAddress"), String())(0)
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Finds the adapter whose first listed address equals Ip and returns its MAC address text.
    ''' Only element 0 of each adapter's address array is compared, so an address listed later for
    ''' the same adapter does not match. The result is empty when nothing matches.
    ''' </summary>
    Public Function MacAddress(ByVal Ip As String) As String
        Dim mosq As New ManagementObjectSearcher("Select IPAddress, MacAddress From Win32_NetworkAdapterConfiguration")
        Dim moc As ManagementObjectCollection = mosq.Get()

        For Each mo As ManagementObject In moc
            If Not mo("IPAddress") Is Nothing Then
                If CType(mo("IPAddress"), String())(0) = Ip Then
                    Return mo("MacAddress").ToString
                End If
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Opens the key read-only. OpenSubKey returns Nothing when the key is missing, so the result
    ''' is True exactly when that installation key does not exist. Using accepts a Nothing resource
    ''' without failing.
    ''' </summary>
    Public Function IsStandalone() As Boolean
        Using Chiave As Microsoft.Win32.RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey("Software\GalroBex\Document Server MT\InstallDir", False)
            Return Chiave Is Nothing
        End Using
    End Function

    ''' <summary>
    ''' Divides the raw high-resolution tick count by ticks per second. The VB "/" is floating
    ''' division, so fractions survive: 3,000,000,000 ticks at 10,000,000 per second give 300
    ''' seconds.
    ''' </summary>
    Public Function GetUpTime() As TimeSpan
        Return TimeSpan.FromSeconds(Stopwatch.GetTimestamp / Stopwatch.Frequency)
    End Function

End Module

Module modActivatePreviousInstance
    ''' <summary>
    ''' Members without an explicit value continue numbering from the previous one, so SW_NORMAL and
    ''' SW_SHOWNORMAL both equal 1, SW_MAXIMIZE repeats 3, SW_SHOW is 5, SW_RESTORE is 9, and
    ''' SW_FORCEMINIMIZE and SW_MAX are both 11. These are the numeric codes the Win32 ShowWindow
    ''' family expects.
    ''' </summary>
    Private Enum ShowWindowConstants
        SW_HIDE                 'Nasconde la finestra.
        SW_SHOWNORMAL           'Attiva e visualizza la finestra. Se la finestra è nascosto o minimizzato, Windows lo riporta al posto precedente. Questo è lo stesso di SW_NORMAL.
        SW_NORMAL = 1           'Attiva e visualizza la finestra. Se è minimizzato o massimizzato, l'applicazione lo riporta alla dimensione e posizione originali. Un'applicazione dovrebbe specificare questo flag quando visualizza la finestra per la prima volta. Questo è lo stesso di SW_SHOWNORMAL.
        SW_SHOWMINIMIZED        'Attiva la finestra e la visualizza minimizzata.
        SW_SHOWMAXIMIZED        'Attiva la finestra e la visualizza massimizzata.
        SW_MAXIMIZE = 3         'Massimizza la finestra specificata. Questo è lo stesso di SW_SHOWMAXIMIZED.
        SW_SHOWNOACTIVATE       'Visualizza la finestra nella più recente dimensioni ed il più recente posizione. La finestra attiva rimane attiva.
        SW_SHOW                 'Attiva la finestra nella sua attuale posizione e dimensioni.
        SW_MINIMIZE             'Minimizza la finestra specificata e attiva la successiva finestra in ordine di Z.
        SW_SHOWMINNOACTIVE      'Visualizza la finestra minimizzata. La finestra attiva rimane attiva.
        SW_SHOWNA               'Visualizza la finestra nella sua attuale posizione ed in quella dimensione. La finestra attiva rimane attiva.
        SW_RESTORE              'Attiva e visualizza la finestra. Se la finestra è minimizzata o massimizzata, Windows la ripristina nella sua dimensione originale.
        SW_SHOWDEFAULT          'Imposta lo stato per mostrare le finestre definite nelle info di avvio del processo.
        SW_FORCEMINIMIZE        'Minimizza una finestra, anche se il thread possieda la finestra non risponda. Questa flag dovrebbe usata solo quando si minimizza finestre da un thread attivo.
        SW_MAX = 11             'Valore max.
    End Enum

    ''' <summary>
    ''' Asynchronous variant: it posts the show request to the window's thread, so a hung target
    ''' does not block this caller.
    ''' </summary>
    <Runtime.InteropServices.DllImport("User32.dll")>
    Private Function ShowWindowAsync(ByVal WindowHandle As IntPtr, ByVal swCommand As Integer) As Integer
    End Function

    <Runtime.InteropServices.DllImport("User32.dll")>
    Private Function SetForegroundWindow(ByVal WindowHandle As IntPtr) As Integer
    End Function

    <STAThread>
    Public Sub RestoreMainInstance()
        Dim hWnd As IntPtr

        Using cache As New MemoryMappedCache.Cache(My.Application.Info.AssemblyName)
            hWnd = cache.Contents("MainWindowHandle")
        End Using

        ' A zero handle means there is no window to restore, so nothing is shown.
        If hWnd <> IntPtr.Zero Then
            ' SW_SHOW first makes a hidden window visible. SW_RESTORE then brings a minimised or
            ' maximised one back to its normal size, and only after that is focus requested.
            ShowWindowAsync(hWnd, ShowWindowConstants.SW_SHOW)
            ShowWindowAsync(hWnd, ShowWindowConstants.SW_RESTORE)
            SetForegroundWindow(hWnd)
        End If
    End Sub

End Module

Module modReportControl

    ''' <summary>
    ''' Depth-first search over the top-level records and their children, matching Key against the
    ''' tag of each record's first item, not the record's own Tag. It returns the first match in
    ''' pre-order, or Nothing. Every visited record needs a non-null tag on item 0, because ToString
    ''' is called on it.
    ''' </summary>
    Public Function xrcFindRecord(ByRef objReportControl As AxXtremeReportControl.AxReportControl, ByVal Key As String) As XtremeReportControl.ReportRecord
        With objReportControl
            Dim _recRecord As XtremeReportControl.ReportRecord
            Dim _recRecordChilds As XtremeReportControl.ReportRecord

            For Each _recRecord In .Records
                If _recRecord.Item(0).Tag.ToString = Key Then
                    Return _recRecord
                Else
                    If _recRecord.Childs.Count > 0 Then
                        _recRecordChilds = xrcFindRecordChilds(_recRecord.Childs, Key)
                        If Not _recRecordChilds Is Nothing Then
                            Return _recRecordChilds
                        End If
                    End If
                End If
            Next
        End With

        Return Nothing
    End Function

    ''' <summary>
    ''' Recursive half of xrcFindRecord for nested child collections. It follows the same matching
    ''' rule and stops at the first hit.
    ''' </summary>
    Private Function xrcFindRecordChilds(ByRef objReportRecords As XtremeReportControl.ReportRecords, ByRef Key As String) As XtremeReportControl.ReportRecord
        Dim _recRecord As XtremeReportControl.ReportRecord
        Dim _recRecordChilds As XtremeReportControl.ReportRecord

        For Each _recRecord In objReportRecords
            If _recRecord.Item(0).Tag.ToString = Key Then
                Return _recRecord
            Else
                If _recRecord.Childs.Count > 0 Then
                    _recRecordChilds = xrcFindRecordChilds(_recRecord.Childs, Key)
                    If Not _recRecordChilds Is Nothing Then
                        Return _recRecordChilds
                    End If
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the rows from the records while keeping the user's selection. If nothing is
    ''' selected, or focus is in the header rows, it simply repopulates, redraws and clears the
    ''' selection. Otherwise it saves the keys of the selected rows, repopulates, then looks each
    ''' key up again and reselects its new row. For example, with rows keyed "A" and "C" selected,
    ''' if "C" no longer exists after Populate, only "A" ends up selected.
    ''' </summary>
    Public Sub xrcRefresh(ByRef objReportControl As AxXtremeReportControl.AxReportControl)

        With objReportControl
            If .SelectedRows.Count = 0 Or .Navigator.CurrentFocusInHeadersRows Then
                .Populate()
                .Redraw()
                .SelectedRows.DeleteAll()
                Exit Sub
            End If
            Dim intIsx As Integer
            Dim strKeys() As String = Nothing
            With .SelectedRows
                ' Sized to the selection count. Entries for group rows stay Nothing, because group
                ' rows have no record key.
                ReDim strKeys(.Count - 1)
                For intIsx = 0 To UBound(strKeys)
                    If Not .Row(intIsx).GroupRow Then
                        strKeys(intIsx) = .Row(intIsx).Record.Item(0).Tag.ToString
                    End If
                Next
            End With
            ' Populate rebuilds the Rows collection, so row objects captured before this point
            ' cannot be reused. That is why keys, not rows, were saved.
            .Populate()
            .SelectedRows.DeleteAll()
            Dim objReportRecord As XtremeReportControl.ReportRecord
            Dim objReportRow As XtremeReportControl.ReportRow
            For intIsx = 0 To UBound(strKeys)
                objReportRecord = xrcFindRecord(objReportControl, strKeys(intIsx))
                If Not objReportRecord Is Nothing Then
                    ' A record may exist yet have no visible row, for instance under a collapsed
                    ' parent or a filter. In that case FindRow returns Nothing and that key is
                    ' skipped.
                    objReportRow = .Rows.FindRow(objReportRecord)
                    If Not objReportRow Is Nothing Then
                        .SelectedRows.Add(objReportRow)
                    End If
                End If
            Next
            .Redraw()
        End With

    End Sub

    ''' <summary>
    ''' Walks the rows from last to first, so if collapsing a group shrinks the Rows collection, the
    ''' indices not yet visited are unaffected.
    ''' </summary>
    Public Sub xrcCollapseGroupRow(ByRef objReportControl As AxXtremeReportControl.AxReportControl)

        Dim intRow As Integer
        With objReportControl
            With .Rows
                For intRow = .Count - 1 To 0 Step -1
                    If .Row(intRow).GroupRow Then .Row(intRow).Expanded = False
                Next
            End With
        End With

    End Sub

    ''' <summary>
    ''' Redraw runs before the loop, so BestFit measures the content the control currently shows.
    ''' Columns marked non-resizable keep their width.
    ''' </summary>
    Public Sub xrcAdjustAllColumns(ByRef objReportControl As AxXtremeReportControl.AxReportControl)
        Dim intColumn As Integer

        With objReportControl
            .Redraw()
            With .Columns
                For intColumn = 0 To .Count - 1
                    If .Column(intColumn).Resizable Then
                        .Column(intColumn).BestFit()
                    End If
                Next
            End With
        End With

    End Sub

    ''' <summary>
    ''' Sets the record-level Tag only. xrcFindRecord matches on the first item's tag, so a record
    ''' meant to be found must also get strTag through xrcAddItemText for its first item.
    ''' </summary>
    Public Function xrcAddRecord(ByRef objReportRecords As XtremeReportControl.ReportRecords, Optional ByVal strTag As String = Nothing) As XtremeReportControl.ReportRecord

        Dim objReportRecord As XtremeReportControl.ReportRecord
        objReportRecord = objReportRecords.Add()
        objReportRecord.Tag = strTag
        Return objReportRecord

    End Function

    ''' <summary>
    ''' The default format "%s" shows the value unchanged. The icon index defaults to 0 and the tag
    ''' defaults to Nothing.
    ''' </summary>
    Public Function xrcAddItemText(ByRef objReport As XtremeReportControl.ReportRecord, ByVal strValue As String, Optional ByVal intIcon As Integer = 0, Optional ByVal strTag As String = Nothing, Optional ByVal strFormat As String = "%s") As XtremeReportControl.ReportRecordItem

        Dim objReportRecordItem As XtremeReportControl.ReportRecordItem
        objReportRecordItem = objReport.AddItem(strValue)
        objReportRecordItem.Format = strFormat
        objReportRecordItem.Icon = intIcon
        objReportRecordItem.Tag = strTag
        Return objReportRecordItem

    End Function

    ''' <summary>
    ''' Null dates, as defined by IsNullDate, become a plain text item holding the localised
    ''' null-date string, with default icon and no tag. Real dates are stored as date values, so
    ''' they sort chronologically, and are displayed with strftime-style codes. The default shows
    ''' abbreviated weekday, day/month/year, then hour:minute.
    ''' </summary>
    Public Function xrcAddItemDate(ByRef objReport As XtremeReportControl.ReportRecord, ByVal dtmValue As Date, Optional ByVal strFormat As String = "%a %d/%m/%Y  %H:%M") As XtremeReportControl.ReportRecordItem
        Dim objReportRecordItem As XtremeReportControl.ReportRecordItem
        If IsNullDate(dtmValue) Then
            objReportRecordItem = xrcAddItemText(objReport, pDsLocalize.GetString("str_NullDate"))
        Else
            objReportRecordItem = objReport.AddItem(dtmValue)
            objReportRecordItem.Format = strFormat
        End If
        Return objReportRecordItem

    End Function

    ''' <summary>
    ''' Starts in-place editing only when a column is given, a row has focus, and the column is
    ''' visible. Hidden columns are never edited.
    ''' </summary>
    Public Sub xrcEditColumn(ByRef objReportControl As AxXtremeReportControl.AxReportControl, ByRef objReportColumn As XtremeReportControl.ReportColumn)
        With objReportControl
            If Not objReportColumn Is Nothing And (Not .FocusedRow Is Nothing) Then
                If objReportColumn.Visible Then .EditItem(.FocusedRow, objReportColumn)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Valid means a focused row exists, focus is not in the header rows, and that row is not a
    ''' group heading. It is False in every other case.
    ''' </summary>
    Public Function xrcIsValidFocusedRow(ByRef objReportControl As AxXtremeReportControl.AxReportControl) As Boolean
        With objReportControl
            If Not .FocusedRow Is Nothing Then
                If Not .Navigator.CurrentFocusInHeadersRows Then
                    Return Not .FocusedRow.GroupRow
                End If
            End If
        End With
        Return False
    End Function

    Public Sub xrcSelectAll(ByRef objReportControl As AxXtremeReportControl.AxReportControl)
        Dim objReportRow As XtremeReportControl.ReportRow

        ' Marks every row in the current Rows collection as selected, including group rows.
        For Each objReportRow In objReportControl.Rows
            objReportRow.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' Toggles each row independently, so selected rows become unselected and the others become
    ''' selected.
    ''' </summary>
    Public Sub xrcInvertSelection(ByRef objReportControl As AxXtremeReportControl.AxReportControl)
        Dim objReportRow As XtremeReportControl.ReportRow
        With objReportControl

            For Each objReportRow In .Rows
                objReportRow.Selected = Not objReportRow.Selected
            Next
        End With
    End Sub

    ''' <summary>
    ''' Sets up a read-only, multi-select list: columns can be sorted and resized but not removed,
    ''' editing is off, and a right-click anywhere in the header area raises the context-menu event.
    ''' The paint settings give fixed row heights, flat group headings, a dotted tree with an indent
    ''' of 8, and vertical grid lines only.
    ''' </summary>
    Public Sub xrcConfiguraListReport(ByRef objReportControl As AxXtremeReportControl.AxReportControl)
        Dim objPaintManager As XtremeReportControl.ReportPaintManager

        With objReportControl
            .AllowColumnRemove = False
            .AllowColumnResize = True
            .AllowColumnSort = True
            .AllowEdit = False
            .EditOnClick = False
            .MultipleSelection = True
            .SendContextMenuForWholeHeaderArea = True

            objPaintManager = .PaintManager
            objPaintManager.ShadeGroupHeadings = False
            objPaintManager.FixedRowHeight = True
            objPaintManager.TreeStructureStyle = XtremeReportControl.XTPReportTreeStructureStyle.xtpReportTreeStructureDots
            objPaintManager.TreeIndent = 8
            objPaintManager.HorizontalGridStyle = XtremeReportControl.XTPReportGridStyle.xtpReportGridNoLines
            objPaintManager.VerticalGridStyle = XtremeReportControl.XTPReportGridStyle.xtpReportGridSolid
        End With

    End Sub

    Public Function xrcAddColumn(ByRef objReportControl As AxXtremeReportControl.AxReportControl, ByVal intIndex As Integer, ByVal strCaption As String, Optional ByVal intWidth As Integer = 50, Optional ByVal blnTreeColumn As Boolean = False, Optional ByVal blnResizable As Boolean = True, Optional ByVal blnAutoSize As Boolean = True, Optional ByVal blnVisible As Boolean = True, Optional ByVal blnEditable As Boolean = False) As XtremeReportControl.ReportColumn
        Dim objReportColumn As XtremeReportControl.ReportColumn
        ' intIndex becomes the column's item index, i.e. which item of each record the column
        ' shows.
        objReportColumn = objReportControl.Columns.Add(intIndex, strCaption, intWidth, blnResizable)
        objReportColumn.TreeColumn = blnTreeColumn
        objReportColumn.AutoSize = blnAutoSize
        objReportColumn.Visible = blnVisible
        objReportColumn.Editable = blnEditable
        Return objReportColumn
    End Function

    ''' <summary>
    ''' Overload that derives everything from an enum member: its underlying numeric value becomes
    ''' the item index, and its localised description and tooltip become the caption and tooltip. A
    ''' member whose value is 3, for example, produces a column showing item 3 of each record.
    ''' </summary>
    Public Function xrcAddColumn(ByRef objReportControl As AxXtremeReportControl.AxReportControl, ByVal ItemId As System.Enum, Optional ByVal intWidth As Integer = 50, Optional ByVal blnTreeColumn As Boolean = False, Optional ByVal blnResizable As Boolean = True, Optional ByVal blnAutoSize As Boolean = True, Optional ByVal blnVisible As Boolean = True, Optional ByVal blnEditable As Boolean = False) As XtremeReportControl.ReportColumn
        Dim objReportColumn As XtremeReportControl.ReportColumn
        ' ToObject followed by CInt yields the member's underlying integer whatever the enum type
        ' is.
        Dim intIndex As Integer = CInt([Enum].ToObject(ItemId.GetType, ItemId))
        objReportColumn = objReportControl.Columns.Add(intIndex, pDsLocalize.GetDescription(ItemId), intWidth, blnResizable)
        objReportColumn.TreeColumn = blnTreeColumn
        objReportColumn.AutoSize = blnAutoSize
        objReportColumn.Visible = blnVisible
        objReportColumn.Editable = blnEditable
        objReportColumn.Tooltip = pDsLocalize.GetToolTip(ItemId)
        Return objReportColumn
    End Function

    ''' <summary>
    ''' Replaces any header records with one editable header record that has an empty item per
    ''' column. The item count is read from Columns.Count at call time, so call this after all
    ''' columns are added, or later columns get no header cell.
    ''' </summary>
    Public Sub xrcAddHeaderRow(ByRef objReportControl As AxXtremeReportControl.AxReportControl)
        Dim intIsx As Integer
        Dim objReportRecord As XtremeReportControl.ReportRecord

        With objReportControl
            .HeaderRowsAllowEdit = True
            .HeaderRecords.DeleteAll()
            objReportRecord = .HeaderRecords.Add
            For intIsx = 0 To objReportControl.Columns.Count - 1
                objReportRecord.AddItem(String.Empty)
            Next
        End With

    End Sub

End Module
