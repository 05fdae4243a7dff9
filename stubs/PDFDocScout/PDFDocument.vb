' Stand-in for the PDFDocScout PDF library (PDFDocument / PDFDocumentClass): the caller draws each
' page on hDC, the device context of a page-sized bitmap at Resolution dpi; AddPage and EndDocument
' place that bitmap on a PDFsharp page, and EndDocument writes OutputFileName. Page sizes are in
' dots at Resolution. InitLibrary checks nothing.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
' VB names are case-insensitive: PdfSharp's PdfDocument would clash with PDFDocument below.
Imports DocumentoPdf = PdfSharp.Pdf.PdfDocument

Public Enum PageSize
    CustomPageSize = 0
    A4 = 2
    A3 = 3
    B5 = 5
    B4 = 8
    A5 = 9
End Enum

Public Enum PageOrientation
    Portrait = 0
    Landscape = 1
End Enum

Public Enum CompressionType
    None = 0
    Flate = 1
End Enum

Public Class DocumentInfo
    Public Property Author As String
    Public Property Subject As String
    Public Property Title As String
End Class

''' <summary>Settings of the page being drawn. Width and Height (dots) count for CustomPageSize only.</summary>
Public Class Page
    Public Property Orientation As PageOrientation
    Public Property Size As PageSize = PageSize.A4
    Public Property Width As Integer
    Public Property Height As Integer

    ''' <summary>Page size in dots at the resolution; the named sizes in millimetres, turned for landscape.</summary>
    Friend Function Dimensioni(ByVal Risoluzione As Integer) As Size
        Dim mm As SizeF
        Select Case Size
            Case PageSize.CustomPageSize : Return New Size(Width, Height)
            Case PageSize.A3 : mm = New SizeF(297, 420)
            Case PageSize.A5 : mm = New SizeF(148, 210)
            Case PageSize.B4 : mm = New SizeF(250, 353)
            Case PageSize.B5 : mm = New SizeF(176, 250)
            Case Else : mm = New SizeF(210, 297)
        End Select
        If Orientation = PageOrientation.Landscape Then mm = New SizeF(mm.Height, mm.Width)
        Return New Size(CInt(mm.Width / 25.4 * Risoluzione), CInt(mm.Height / 25.4 * Risoluzione))
    End Function
End Class

Public Class PDFDocument
    Private mPdf As DocumentoPdf
    Private mFoglio As Bitmap
    Private mGrafica As Graphics
    Private mhDC As IntPtr

    Public Property OutputFileName As String
    Public Property AutoOpenGeneratedPDF As Boolean
    Public Property GenerateInMemoryFile As Boolean
    Public Property OnePassWriting As Boolean
    Public Property HDC_UseScreenAsReference As Boolean
    Public Property Resolution As Integer = 72
    Public Property Compression As CompressionType
    Public ReadOnly Property DocumentInfo As New DocumentInfo
    Public ReadOnly Property Page As Page

    Public Sub InitLibrary(ByVal Licenziatario As String, ByVal Chiave As String)
    End Sub

    Public ReadOnly Property PageWidth As Integer
        Get
            Return Page.Dimensioni(Resolution).Width
        End Get
    End Property

    Public ReadOnly Property PageHeight As Integer
        Get
            Return Page.Dimensioni(Resolution).Height
        End Get
    End Property

    ''' <summary>Device context of the current page, made white at the page's size on first use.</summary>
    Public ReadOnly Property hDC As IntPtr
        Get
            If mGrafica Is Nothing Then
                mFoglio = New Bitmap(PageWidth, PageHeight)
                mFoglio.SetResolution(Resolution, Resolution)
                mGrafica = Graphics.FromImage(mFoglio)
                mGrafica.Clear(Color.White)
                mhDC = mGrafica.GetHdc()
            End If
            Return mhDC
        End Get
    End Property

    Public Sub BeginDocument()
        ChiudiFoglio()
        mPdf = New DocumentoPdf()
        _Page = New Page
    End Sub

    Public Sub AddPage()
        AggiungiPagina()
        _Page = New Page
    End Sub

    Public Sub EndDocument()
        AggiungiPagina()
        With mPdf
            .Info.Author = DocumentInfo.Author
            .Info.Subject = DocumentInfo.Subject
            .Info.Title = DocumentInfo.Title
            .Options.NoCompression = (Compression = CompressionType.None)
            .Options.CompressContentStreams = (Compression = CompressionType.Flate)
            .Save(OutputFileName)
        End With
        mPdf = Nothing
        If AutoOpenGeneratedPDF Then
            ' The file is written; a machine without a PDF viewer just leaves it there.
            Try
                Process.Start(OutputFileName)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>Drops the document: no file is written.</summary>
    Public Sub Abort()
        ChiudiFoglio()
        mPdf = Nothing
    End Sub

    ''' <summary>Puts the current page (the drawing on hDC, or a blank page of the set size) into the PDF.</summary>
    Private Sub AggiungiPagina()
        Dim dimensioni As Size = If(mFoglio IsNot Nothing, mFoglio.Size, Page.Dimensioni(Resolution))
        Dim pagina As PdfPage = mPdf.AddPage()
        pagina.Width = XUnit.FromPoint(dimensioni.Width * 72.0 / Resolution)
        pagina.Height = XUnit.FromPoint(dimensioni.Height * 72.0 / Resolution)
        If mFoglio IsNot Nothing Then
            mGrafica.ReleaseHdc(mhDC)
            mhDC = IntPtr.Zero
            Using flusso As New MemoryStream, grafica As XGraphics = XGraphics.FromPdfPage(pagina)
                mFoglio.Save(flusso, Imaging.ImageFormat.Png)
                flusso.Position = 0
                Using immagine As XImage = XImage.FromStream(flusso)
                    grafica.DrawImage(immagine, 0, 0, pagina.Width.Point, pagina.Height.Point)
                End Using
            End Using
        End If
        ChiudiFoglio()
    End Sub

    Private Sub ChiudiFoglio()
        If mGrafica IsNot Nothing Then
            If mhDC <> IntPtr.Zero Then mGrafica.ReleaseHdc(mhDC)
            mGrafica.Dispose()
            mFoglio.Dispose()
        End If
        mGrafica = Nothing
        mFoglio = Nothing
        mhDC = IntPtr.Zero
    End Sub
End Class

Public Class PDFDocumentClass
    Inherits PDFDocument
End Class
