' Stand-in for the BTIS MetaDraw renderer control: a plain Windows Forms control that loads a page
' file GDI+ can read (e.g. PNG, BMP), shows it with scroll bars and zoom, and draws it onto a
' Graphics or an hDC for printing and PDF export. A loaded picture is one image with no drawing
' objects. Units: 15 logical units per pixel (of the image for PicWidth/OrigWidth, of the screen
' for PicXSize/PicXOfs/ClientHeight).
Imports System.ComponentModel

Public Class MetaDraw
    Inherits Control
    Implements ISupportInitialize

    Private Const UNITA As Integer = 15

    Private mImmagine As Image
    Private mColoriMarker As New Dictionary(Of MarkerType, Color)
    Private mScrollBars As ScrollBarStyle
    Private mPicWidth, mPicHeight, mPicXSize, mPicYSize, mPicXOfs, mPicYOfs As Integer
    Private mAreaLarghezza, mAreaAltezza As Integer
    Private mAggiornaBarre As Boolean
    Private WithEvents mBarraO As New HScrollBar
    Private WithEvents mBarraV As New VScrollBar

    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = SystemColors.AppWorkspace
        PicBackColor = Color.White
        PicBorderColor = Color.Gray
        ' An empty A4 page (at 300 dpi / 15) until a picture is loaded, so a zoom is never computed on a zero size.
        OrigWidth = 37200 : OrigHeight = 52620
        mBarraO.Visible = False
        mBarraV.Visible = False
        Controls.Add(mBarraO)
        Controls.Add(mBarraV)
    End Sub

#Region " Impostazioni senza effetto su un'immagine "
    Public Property ScrollMouse As ScrollType
    Public Property TextVAlign As TextVAlign
    Public Property WarningForUnsupportedOperatingSystem As Boolean
    Public Property PictureChanged As Boolean
    Public Property AutoScale As AutoScaleMode
    Public Property MarkerSize As Integer
    Public Property EditFlags As EditFlags
    Public Property ScrollCheck As Boolean
    Public Property ScrollKeyboard As Boolean
    Public Property ShowInvisible As Boolean
    Public Property GridWidth As Integer
    Public Property GridHeight As Integer
    Public Property UndoLevels As Integer
    Public Property EditMode As Integer
    Public Property Current As Integer
    Public Property ObjSelected As Boolean
    Public Property ObjType As Integer
    Public Property EventMask As Integer
    Public Property ExportOptions As ExportFlags

    Public Sub set_MarkerColor(ByVal Marker As MarkerType, ByVal Colore As Color)
        mColoriMarker(Marker) = Colore
    End Sub
#End Region

    Public Property PicBackColor As Color
    Public Property PicBorderColor As Color
    Public Property OrigWidth As Integer
    Public Property OrigHeight As Integer
    Public Property ExportLeft As Integer
    Public Property ExportTop As Integer
    Public Property ExportWidth As Integer
    Public Property ExportHeight As Integer

    Public Property ScrollBars As ScrollBarStyle
        Get
            Return mScrollBars
        End Get
        Set(ByVal value As ScrollBarStyle)
            mScrollBars = value
            AggiornaBarre()
        End Set
    End Property

    ''' <summary>Logical width of the picture (image pixels x 15).</summary>
    Public Property PicWidth As Integer
        Get
            Return mPicWidth
        End Get
        Set(ByVal value As Integer)
            mPicWidth = value
            Invalidate()
        End Set
    End Property

    Public Property PicHeight As Integer
        Get
            Return mPicHeight
        End Get
        Set(ByVal value As Integer)
            mPicHeight = value
            Invalidate()
        End Set
    End Property

    ''' <summary>Shown width of the picture (screen pixels x 15): PicWidth at this size is the zoom.</summary>
    Public Property PicXSize As Integer
        Get
            Return mPicXSize
        End Get
        Set(ByVal value As Integer)
            mPicXSize = Math.Max(1, value)
            AggiornaBarre()
        End Set
    End Property

    Public Property PicYSize As Integer
        Get
            Return mPicYSize
        End Get
        Set(ByVal value As Integer)
            mPicYSize = Math.Max(1, value)
            AggiornaBarre()
        End Set
    End Property

    ''' <summary>Scroll position (screen pixels x 15), kept within the shown picture.</summary>
    Public Property PicXOfs As Integer
        Get
            Return mPicXOfs
        End Get
        Set(ByVal value As Integer)
            mPicXOfs = value
            AggiornaBarre()
        End Set
    End Property

    Public Property PicYOfs As Integer
        Get
            Return mPicYOfs
        End Get
        Set(ByVal value As Integer)
            mPicYOfs = value
            AggiornaBarre()
        End Set
    End Property

    ''' <summary>Height of the area left by the scroll bars (screen pixels x 15).</summary>
    Public ReadOnly Property ClientHeight As Integer
        Get
            Return mAreaAltezza * UNITA
        End Get
    End Property

    Public ReadOnly Property ZoomFactor As Single
        Get
            If mPicWidth <= 0 Then Return 1
            Return CSng(mPicXSize / mPicWidth)
        End Get
    End Property

    ''' <summary>
    ''' Loads a page file that GDI+ reads. Backslashes are taken as folder separators. On failure
    ''' the current picture stays and CMetaDrawException is raised.
    ''' </summary>
    Public Sub LoadPicture(ByVal NomeFile As String)
        Dim immagine As Image
        Try
            immagine = Image.FromStream(New MemoryStream(File.ReadAllBytes(NomeFile.Replace("\"c, Path.DirectorySeparatorChar))))
        Catch ex As Exception
            Throw New CMetaDrawException(NomeFile & ": " & ex.Message, ex)
        End Try
        Clear()
        mImmagine = immagine
        OrigWidth = immagine.Width * UNITA
        OrigHeight = immagine.Height * UNITA
        mPicWidth = OrigWidth
        mPicHeight = OrigHeight
        mPicXSize = OrigWidth
        mPicYSize = OrigHeight
        AggiornaBarre()
    End Sub

    ''' <summary>Removes the picture; the page size stays.</summary>
    Public Sub Clear()
        If mImmagine IsNot Nothing Then mImmagine.Dispose()
        mImmagine = Nothing
        mPicXOfs = 0
        mPicYOfs = 0
        AggiornaBarre()
    End Sub

    Public Function ClientToLogicX(ByVal X As Integer) As Integer
        If mPicXSize <= 0 Then Return X * UNITA
        Return CInt((CLng(X) * UNITA + mPicXOfs) * mPicWidth / mPicXSize)
    End Function

    Public Function ClientToLogicY(ByVal Y As Integer) As Integer
        If mPicYSize <= 0 Then Return Y * UNITA
        Return CInt((CLng(Y) * UNITA + mPicYOfs) * mPicHeight / mPicYSize)
    End Function

    ''' <summary>Number of drawing objects at the point: a picture holds none.</summary>
    Public Function ObjectsHitTest(ByVal X As Integer, ByVal Y As Integer, ByVal Flags As HitTestFlags) As Integer
        Return 0
    End Function

    ''' <summary>Draws the picture onto the Graphics in ExportLeft/Top/Width/Height (the Graphics' units).</summary>
    Public Sub ExportDC(ByVal Grafica As Graphics)
        Disegna(Grafica, New Rectangle(ExportLeft, ExportTop, ExportWidth, ExportHeight))
    End Sub

    ''' <summary>Draws onto a device context, e.g. the page of the PDF stand-in.</summary>
    Public Sub ExportDC(ByVal hDC As IntPtr)
        Using grafica As Graphics = Graphics.FromHdc(hDC)
            ExportDC(grafica)
        End Using
    End Sub

    Private Sub Disegna(ByVal Grafica As Graphics, ByVal Area As Rectangle)
        Using pennello As New SolidBrush(PicBackColor)
            Grafica.FillRectangle(pennello, Area)
        End Using
        If mImmagine IsNot Nothing Then Grafica.DrawImage(mImmagine, Area)
    End Sub

    ''' <summary>
    ''' Shows the scroll bars the shown picture needs, keeps the offsets inside it and repaints.
    ''' </summary>
    Private Sub AggiornaBarre()
        Dim larghezza As Integer = mPicXSize \ UNITA
        Dim altezza As Integer = mPicYSize \ UNITA
        Dim conBarre As Boolean = (mScrollBars <> 0)
        Dim vediV As Boolean = conBarre AndAlso altezza > Height
        Dim vediO As Boolean = conBarre AndAlso larghezza > Width - If(vediV, mBarraV.Width, 0)
        If vediO AndAlso Not vediV Then vediV = conBarre AndAlso altezza > Height - mBarraO.Height
        mAreaLarghezza = Math.Max(0, Width - If(vediV, mBarraV.Width, 0))
        mAreaAltezza = Math.Max(0, Height - If(vediO, mBarraO.Height, 0))
        mPicXOfs = Math.Max(0, Math.Min(mPicXOfs, mPicXSize - mAreaLarghezza * UNITA))
        mPicYOfs = Math.Max(0, Math.Min(mPicYOfs, mPicYSize - mAreaAltezza * UNITA))
        ' The hidden instance used for printing is driven from worker threads: its bars stay untouched.
        If IsHandleCreated Then
            mAggiornaBarre = True
            ImpostaBarra(mBarraO, vediO, New Rectangle(0, mAreaAltezza, mAreaLarghezza, mBarraO.Height), larghezza, mAreaLarghezza, mPicXOfs)
            ImpostaBarra(mBarraV, vediV, New Rectangle(mAreaLarghezza, 0, mBarraV.Width, mAreaAltezza), altezza, mAreaAltezza, mPicYOfs)
            mAggiornaBarre = False
            Invalidate()
        End If
    End Sub

    Private Sub ImpostaBarra(ByVal Barra As ScrollBar, ByVal Visibile As Boolean, ByVal Posizione As Rectangle, ByVal Totale As Integer, ByVal Pagina As Integer, ByVal Scostamento As Integer)
        Barra.Visible = Visibile
        If Visibile Then
            Barra.Bounds = Posizione
            Barra.Maximum = Math.Max(0, Totale - 1)
            Barra.LargeChange = Math.Max(1, Pagina)
            Barra.SmallChange = 20
            Barra.Value = Math.Min(Scostamento \ UNITA, Barra.Maximum)
        End If
    End Sub

    Private Sub mBarraO_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mBarraO.ValueChanged
        If Not mAggiornaBarre Then PicXOfs = mBarraO.Value * UNITA
    End Sub

    Private Sub mBarraV_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mBarraV.ValueChanged
        If Not mAggiornaBarre Then PicYOfs = mBarraV.Value * UNITA
    End Sub

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        AggiornaBarre()
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        AggiornaBarre()
        MyBase.OnResize(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim area As New Rectangle(-mPicXOfs \ UNITA, -mPicYOfs \ UNITA, mPicXSize \ UNITA, mPicYSize \ UNITA)
        Disegna(e.Graphics, area)
        Using penna As New Pen(PicBorderColor)
            e.Graphics.DrawRectangle(penna, area)
        End Using
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        Focus()
        MyBase.OnMouseDown(e)
    End Sub

    ''' <summary>The wheel scrolls; with Ctrl it zooms by a quarter. Then the MouseWheel event is raised.</summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If (ModifierKeys And Keys.Control) = Keys.Control Then
            Dim fattore As Double = If(e.Delta > 0, 1.25, 0.8)
            mPicXSize = Math.Max(1, CInt(mPicXSize * fattore))
            PicYSize = CInt(mPicYSize * fattore)
        Else
            PicYOfs = mPicYOfs - CInt(e.Delta / 120 * 48 * UNITA)
        End If
        MyBase.OnMouseWheel(e)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

End Class
