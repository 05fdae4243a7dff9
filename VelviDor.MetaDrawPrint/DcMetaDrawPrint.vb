' Prints a list of MetaDraw picture files, or saves them as one PDF, with one file per page.
' StampaDocumento and SalvaPdf store the list in mFilesVds and start a background thread. Neither
' starts a job while either thread field is set, and each thread clears its own field when it
' ends. Printing drives a PrintDocument whose PrintPage handler, StampaPagine, loads the next file
' on each call. PDF export loads each file the same way and draws it into the PDF document's
' device context. A file that fails to load becomes a blank picture of fixed size, so the job
' continues.
Imports PDFDocScout
Imports BTIS.MetaDraw

Public Class DcMetaDrawPrint

    ''' <summary>
    ''' Bundles the chosen PDF layout so it can travel as the single object argument of
    ''' SalvaPdfThread; Width and Height are in dots and are used only for a custom page size.
    ''' </summary>
    Private Structure PDFParams

        Public Orientation As FenroDor.Localize.DsLocalize.DsLocalizePageOrientation
        Public Size As DsLocalizePageSize
        Public Width As Integer
        Public Height As Integer

    End Structure


    ''' <summary>
    ''' One MetaDraw instance is shared by the print and PDF paths; each page is loaded, exported
    ''' and cleared before the next one.
    ''' </summary>
    Private mMetaDraw As New BTIS.MetaDraw.MetaDraw
    Private mPDFDocument As PDFDocument
    Private mPrinterSettings As Printing.PrinterSettings
    ''' <summary>
    ''' Set by StampaDocumento or SalvaPdf before its thread starts, then read by that thread;
    ''' element i is drawn on page i + 1.
    ''' </summary>
    Private mFilesVds() As String
    Private mDocumentName As String
    Private mMaximumPage As Integer
    Private mLandscape As Boolean
    ''' <summary>
    ''' One-based count of pages already printed; it is reset to 0 before each print job, and
    ''' StampaPagine increments it before indexing.
    ''' </summary>
    Private iCurrentPage As Integer
    ''' <summary>
    ''' These thread fields also serve as busy flags: a new job starts only while both are Nothing.
    ''' </summary>
    Private mthStampaDocument As Threading.Thread
    Private mthSalvaPdf As Threading.Thread

    Public Property PrinterSettings() As Printing.PrinterSettings
        Get
            Return mPrinterSettings
        End Get
        Set(ByVal value As Printing.PrinterSettings)
            mPrinterSettings = value
        End Set
    End Property

    Public Property DocumentName() As String
        Get
            Return mDocumentName
        End Get
        Set(ByVal value As String)
            mDocumentName = value
        End Set
    End Property


    ''' <summary>
    ''' Used only to fill the page range in ShowPrinterDialog when no printer settings are stored
    ''' yet.
    ''' </summary>
    Public Property MaximumPage() As Integer
        Get
            Return mMaximumPage
        End Get
        Set(ByVal value As Integer)
            mMaximumPage = value
        End Set
    End Property

    Public Property Landscape() As Boolean
        Get
            Return mLandscape
        End Get
        Set(ByVal value As Boolean)
            mLandscape = value
        End Set
    End Property

    ''' <summary>
    ''' Called once per file. With 3 files, calls 1 and 2 leave HasMorePages True, and call 3
    ''' computes 3 &lt; 3 = False, which ends the job.
    ''' </summary>
    Private Sub StampaPagine(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        iCurrentPage = iCurrentPage + 1
        ' With pixel page units, VisibleClipBounds below is reported in device pixels, matching
        ' the export size MetaDraw expects.
        e.Graphics.PageUnit = GraphicsUnit.Pixel
        With mMetaDraw
            Try
                .LoadPicture(mFilesVds(iCurrentPage - 1))
            Catch ex As Exception
                ' An unreadable file becomes an empty canvas with a fixed original size, so the
                ' page is still emitted and the page count stays in step with the file list.
                .Clear()
                .PicWidth = 0
                .OrigWidth = 37200
                .OrigHeight = 52620
                .PicWidth = .OrigWidth
                .PicHeight = .OrigHeight
            End Try
            ' The whole image is exported from the origin to fill the visible area of the page.
            .Current = ObjHandle.Image
            .ExportOptions = ExportFlags.EX_DEFAULT
            .ExportLeft = 0
            .ExportTop = 0
            .ExportWidth = e.Graphics.VisibleClipBounds.Width
            .ExportHeight = e.Graphics.VisibleClipBounds.Height
            ' A print system that reports no clip (Mono with CUPS) gives the page size in pixels instead.
            If .ExportWidth = 0 Then .ExportWidth = e.PageBounds.Width * e.Graphics.DpiX / 100 : .ExportHeight = e.PageBounds.Height * e.Graphics.DpiY / 100

            .ExportDC(e.Graphics)

            ' Emptying the drawing after export leaves the shared MetaDraw with nothing loaded
            ' between pages and between jobs.
            .Clear()
        End With
        e.HasMorePages = iCurrentPage < mFilesVds.Length
    End Sub

    ''' <summary>
    ''' Sets up MetaDraw to draw on white with a gray border and to raise no events, then creates
    ''' and initialises the PDF document object reused by every export.
    ''' </summary>
    Public Sub New()
        With mMetaDraw
            .PicBackColor = Color.White
            .PicBorderColor = Color.Gray
            .EventMask = EventMasks.NoEvents
            .WarningForUnsupportedOperatingSystem = False

        End With

        mPDFDocument = New PDFDocumentClass
        mPDFDocument.InitLibrary("licensee@company.example", "YOUR-LICENSE-KEY")
    End Sub

    ''' <summary>
    ''' Reuses the stored settings if there are any; otherwise it seeds the dialog with Landscape
    ''' and the range 1 to MaximumPage. The settings are kept only on OK, so Cancel leaves the
    ''' previous ones in place.
    ''' </summary>
    Public Function ShowPrinterDialog() As System.Windows.Forms.DialogResult
        Dim printDlg As New System.Windows.Forms.PrintDialog
        Dim iResult As DialogResult
        If mPrinterSettings Is Nothing = False Then
            printDlg.PrinterSettings = mPrinterSettings
        Else
            With printDlg.PrinterSettings
                .DefaultPageSettings.Landscape = mLandscape
                .MinimumPage = 1
                .MaximumPage = mMaximumPage
                .FromPage = 1
                .ToPage = mMaximumPage
            End With
        End If
        printDlg.AllowCurrentPage = True
        printDlg.AllowSelection = False
        printDlg.AllowSomePages = True
        printDlg.UseEXDialog = True
        iResult = printDlg.ShowDialog()
        If iResult = DialogResult.OK Then
            mPrinterSettings = printDlg.PrinterSettings

        End If
        Return iResult

    End Function

    ''' <summary>
    ''' An empty list, or a print or PDF job already running, makes this return without doing
    ''' anything or reporting anything.
    ''' </summary>
    Public Sub StampaDocumento(ByVal FilesVds As String())

        If FilesVds.Length > 0 Then

            If mthStampaDocument Is Nothing Then
                If mthSalvaPdf Is Nothing Then
                    mFilesVds = FilesVds
                    mthStampaDocument = New Threading.Thread(AddressOf StampaDocumentoThread)
                    mthStampaDocument.Start()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Without stored settings, a fresh PrinterSettings uses only the Landscape property. A print
    ''' error is shown as a message box, and the handler removal and busy-flag reset run either way.
    ''' </summary>
    Private Sub StampaDocumentoThread()
        Dim pd As New System.Drawing.Printing.PrintDocument
        If mPrinterSettings Is Nothing Then
            Dim psd As New System.Drawing.Printing.PrinterSettings

            psd.DefaultPageSettings.Landscape = mLandscape
            pd.PrinterSettings = psd
        Else
            pd.PrinterSettings = mPrinterSettings
        End If
        pd.DocumentName = mDocumentName
        ' Must be zero before Print, because StampaPagine derives both the file index and
        ' HasMorePages from this counter.
        iCurrentPage = 0
        AddHandler pd.PrintPage, AddressOf StampaPagine
        Try
            pd.Print()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        RemoveHandler pd.PrintPage, AddressOf StampaPagine
        mthStampaDocument = Nothing
    End Sub

    ''' <summary>
    ''' Asks through three dialogs in turn: the licence form, the PDF options form and the save-file
    ''' dialog. Cancelling any of them returns without starting a thread.
    ''' </summary>
    Public Sub SalvaPdf(ByVal FilesVds As String())
        Dim Frm As frmSalvaPdf = Nothing
        Dim oExportPdfParams As PDFParams
        Dim iHeight As Single
        Dim iWidth As Single
        Dim iOrientation As FenroDor.Localize.DsLocalize.DsLocalizePageOrientation
        Dim iPageSize As DsLocalizePageSize
        Dim iCompressione As enmDcPdfCompressione
        Dim iTipoConversione As enmDcPdfTipoConversione
        Dim oDialogSalva As SaveFileDialog

        If FilesVds.Length > 0 Then
            If mthStampaDocument Is Nothing Then

                If mthSalvaPdf Is Nothing Then
                    mFilesVds = FilesVds

                    Dim frmLicenza As New frmLicenzaPdf
                    If frmLicenza.ShowDialog() = DialogResult.OK Then
                        Frm = New frmSalvaPdf
                        With Frm
                            ' The options form opens with its orientation taken from Landscape,
                            ' and its title and subject taken from DocumentName.
                            .rdb_Verticale.Checked = (Landscape = False)
                            .rdb_Orizzontale.Checked = Landscape
                            .txtTitolo.Text = mDocumentName
                            .txtOggetto.Text = mDocumentName
                            If .ShowDialog = DialogResult.OK Then
                                ' The combo box texts are turned back into enum values by
                                ' pDsLocalize.GetEnumValue.
                                iPageSize = pDsLocalize.GetEnumValue(.cmbDimensionePagina.Text, GetType(DsLocalizePageSize))
                                iOrientation = IIf(.rdb_Verticale.Checked, FenroDor.Localize.DsLocalize.DsLocalizePageOrientation.dslpo_Portrait, FenroDor.Localize.DsLocalize.DsLocalizePageOrientation.dslpo_Landscape)
                                iTipoConversione = pDsLocalize.GetEnumValue(.cmbTipoConversione.Text, GetType(enmDcPdfTipoConversione))
                                iCompressione = pDsLocalize.GetEnumValue(.cmbCompressione.Text, GetType(enmDcPdfCompressione))
                                ' The sizes are implicit conversions from text to Single; they are
                                ' read here on the calling thread, before the export thread
                                ' exists.
                                iWidth = .txtLarghezza.Text
                                iHeight = .txtAltezza.Text
                                oDialogSalva = New SaveFileDialog
                                With oDialogSalva
                                    .DefaultExt = ".pdf"
                                    .CheckPathExists = True
                                    .OverwritePrompt = True
                                    .Title = pDsLocalize.GetString("frmSalvaPdf")
                                    .Filter = "Pdf|*.pdf"
                                    .FileName = NormalizzaNomeDocumento(Frm.txtTitolo.Text) & ".pdf"
                                    If .ShowDialog = DialogResult.OK Then
                                        ' All options are written to the shared mPDFDocument
                                        ' before the thread starts; the thread then reads
                                        ' PageWidth, PageHeight and OutputFileName from it.
                                        With mPDFDocument
                                            .OutputFileName = oDialogSalva.FileName
                                            .AutoOpenGeneratedPDF = Frm.chk_VisualizzaRisultato.Checked
                                            .GenerateInMemoryFile = False
                                            .OnePassWriting = True
                                            .HDC_UseScreenAsReference = True
                                            ' The resolution is set first because the custom page
                                            ' size below is converted to dots using this value.
                                            .Resolution = Frm.cmbDpi.Text
                                            .Compression = iCompressione
                                            With .DocumentInfo
                                                .Author = Frm.txtAutore.Text
                                                .Subject = Frm.txtOggetto.Text
                                                .Title = Frm.txtTitolo.Text
                                            End With
                                        End With
                                        With oExportPdfParams
                                            .Orientation = iOrientation
                                            .Size = iPageSize
                                            ' The entered size, in centimetres, becomes dots at the
                                            ' resolution. For example, 21.59 at 300 gives 2550. The
                                            ' result is stored as Integer, so fractions are rounded.
                                            .Width = iWidth / 2.54 * mPDFDocument.Resolution
                                            .Height = iHeight / 2.54 * mPDFDocument.Resolution
                                        End With
                                        ' The structure is passed as an Object, so the thread
                                        ' receives a boxed copy of the layout.
                                        mthSalvaPdf = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf SalvaPdfThread))
                                        mthSalvaPdf.Start(oExportPdfParams)
                                    End If
                                End With

                            End If
                        End With
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a progress form, begins the PDF document, and draws each file across a full page. A
    ''' page is added only between files. The loop stops when the Abort button has disabled itself.
    ''' The document is then either finished with EndDocument or discarded with Abort.
    ''' </summary>
    Private Sub SalvaPdfThread(ByVal oParametri As Object)
        Dim iCurrentFilePage As Integer
        Dim oExportPdfParams As PDFParams = CType(oParametri, PDFParams)
        Dim Frm As New frmAvanzamento


        With Frm.prgAvanzamento
            .Minimum = 0
            ' The bar's maximum is the last zero-based index, so with 4 files it runs from 0 to 3
            ' and fills on the last file.
            .Maximum = mFilesVds.Length - 1
            .Value = 0
        End With
        With Frm
            .Text = pDsLocalize.GetString("str_GenerazionePdf")
            .Icon = My.Resources.GenerazionePdf
            .Show()
        End With
        ' The form belongs to this thread, so DoEvents is what lets it paint and lets the Abort
        ' click reach its handler.
        Application.DoEvents()
        Try
            With mPDFDocument
                .BeginDocument()
                For iCurrentFilePage = 0 To mFilesVds.Length - 1

                    ' The layout is set again at the start of each pass, so the page added at the
                    ' end of the previous pass gets the same orientation and size.
                    With .Page
                        .Orientation = oExportPdfParams.Orientation
                        .Size = oExportPdfParams.Size
                        If .Size = PageSize.CustomPageSize Then
                            .Width = oExportPdfParams.Width
                            .Height = oExportPdfParams.Height
                        End If
                    End With

                    With mMetaDraw
                        Try
                            .LoadPicture(mFilesVds(iCurrentFilePage))
                        Catch exCaricamento As Exception
                            .Clear()
                            .PicWidth = 0
                            .OrigWidth = 37200
                            .OrigHeight = 52620
                            .PicWidth = .OrigWidth
                            .PicHeight = .OrigHeight
                        End Try

                        .Current = ObjHandle.Image
                        .ExportOptions = ExportFlags.EX_DEFAULT
                        .ExportLeft = 0
                        .ExportTop = 0
                        ' The export size is the PDF page size, so each picture is scaled to fill
                        ' the whole page.
                        .ExportWidth = (mPDFDocument.PageWidth)
                        .ExportHeight = mPDFDocument.PageHeight
                        .ExportDC(mPDFDocument.hDC)
                        .Clear()
                        ' Adding a page only before another file follows gives N files exactly N
                        ' pages, with no blank page at the end.
                        If iCurrentFilePage < mFilesVds.Length - 1 Then
                            mPDFDocument.AddPage()
                        End If
                    End With
                    With Frm
                        .prgAvanzamento.Value = iCurrentFilePage
                        .lblAvanzamento.Text = pDsLocalize.GetString("str_AvanzamentoPdf", .prgAvanzamento.Value.ToString, .prgAvanzamento.Maximum.ToString)
                    End With
                    Application.DoEvents()
                    ' btnAbort_Click disables the button, so a disabled button means the user
                    ' asked to stop; it is checked once per finished page.
                    If Frm.btnAbort.Enabled = False Then
                        Exit For
                    End If
                Next
                ' The button is still enabled only if the loop ran to the end; EndDocument then
                ' writes the file, and Abort otherwise discards the partial document.
                If Frm.btnAbort.Enabled = True Then
                    .EndDocument()
                Else
                    .Abort()
                End If
                Frm.Hide()
                Frm.Close()
            End With
        Catch ex As Exception
            ' The begun document is dropped and the progress form closed, as after an abort.
            mPDFDocument.Abort()
            Frm.Close()
            System.Windows.Forms.MessageBox.Show(pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonError.GENERIC_ERROR, mPDFDocument.OutputFileName), My.Application.Info.Title, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        ' Cleared after success, abort or error alike, so a later StampaDocumento or SalvaPdf call
        ' can start.
        mthSalvaPdf = Nothing
    End Sub


End Class
