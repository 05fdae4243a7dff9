' 006/003: the preview window on a three-page document made here: page moves, save as PDF, print of a range.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports VelviDor.Anteprima
Imports UglyToad.PdfPig

Public Class AnteprimaTests
   Implements IDisposable

   Private Const CHIAVE As String = "Software\Microsoft\Windows NT\CurrentVersion"
   Private Const TUTTI As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
   Private ReadOnly mstrCartella As String = Path.Combine(Path.GetTempPath(), "AnteprimaTests" & Guid.NewGuid().ToString("N"))
   Private ReadOnly mobjNomeWindows As Object
   Private ReadOnly mForm As frmDocumento

   ''' <summary>
   ''' An older Windows name in the registry (it offers Save as PDF), read again by the preview; then
   ''' the document DOC3 with pages "Pagina 1".."Pagina 3", opened as from the list.
   ''' </summary>
   Public Sub New()
      Using k = Registry.LocalMachine.CreateSubKey(CHIAVE)
         mobjNomeWindows = k.GetValue("ProductName")
         k.SetValue("ProductName", "Windows 7 Professional")
      End Using
      LeggiVersioneWindows()

      Directory.CreateDirectory(Path.Combine(mstrCartella, "DOC3"))
      File.WriteAllLines(Path.Combine(mstrCartella, "DOC3.dsa"), {"[Proprieta]", "Id=DOC3", "Descrizione=Prova", "Data=01/02/2025"})
      For i = 1 To 3
         Using bmp As New Bitmap(210, 297), g = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.DrawString("Pagina " & i, SystemFonts.DefaultFont, Brushes.Black, 10, 10)
            bmp.Save(Path.Combine(mstrCartella, "DOC3", i.ToString("000000") & ".vds"), Imaging.ImageFormat.Png)
         End Using
      Next
      Dim doc As New DsNetDocumenti.DsDocAnteprima
      doc.Carica(mstrCartella, "DOC3.dsa")
      ' Gives this thread its message queue first: Mono starts a Windows Forms timer only on such a thread.
      Application.DoEvents()
      mForm = New frmDocumento(True) With {.Documento = doc}
      mForm.Show()
      Dim fine = Date.Now.AddSeconds(10)
      Do While Pagina() = "" AndAlso Date.Now < fine
         Application.DoEvents()
      Loop
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      mForm.Close()
      Using k = Registry.LocalMachine.CreateSubKey(CHIAVE)
         If mobjNomeWindows Is Nothing Then k.DeleteValue("ProductName", False) Else k.SetValue("ProductName", mobjNomeWindows)
      End Using
      LeggiVersioneWindows()
      Directory.Delete(mstrCartella, True)
   End Sub

   Private Shared Sub LeggiVersioneWindows()
      Dim asm = GetType(frmDocumento).Assembly
      asm.GetType("VelviDor.Anteprima.modGenerale").GetField("pWindowsVersion").SetValue(Nothing, asm.GetType("VelviDor.Anteprima.modWindowVersion").GetMethod("GetWindowsVersion").Invoke(Nothing, Nothing))
   End Sub

   Private Shared Function Campo(ByVal Oggetto As Object, ByVal Nome As String) As Object
      Return Oggetto.GetType().GetField(Nome, TUTTI).GetValue(Oggetto)
   End Function

   Private Function Controllo(ByVal Id As Integer, Optional ByVal Tipo As XtremeCommandBars.XTPControlType = XtremeCommandBars.XTPControlType.xtpControlButton) As XtremeCommandBars.CommandBarControl
      Dim xcb = CType(GetType(frmDocumento).GetProperty("xcbMain", TUTTI).GetValue(mForm), AxXtremeCommandBars.AxCommandBars)
      Return xcb.FindControl(Tipo, Id, False, True)
   End Function

   ''' <summary>The page box of the toolbar, e.g. "Pagina 2 di 3".</summary>
   Private Function Pagina() As String
      Return Controllo(10102, XtremeCommandBars.XTPControlType.xtpControlEdit).Text
   End Function

   Private Function PaginaMostrata() As String
      Return Path.GetFileName(CStr(GetType(frmDocumento).GetProperty("NomeFile", TUTTI).GetValue(mForm)))
   End Function

   <Fact>
   Public Sub PagineSuccessivaUltimaPrecedente()
      Assert.Equal("Pagina 1 di 3", Pagina())
      Assert.Equal("000001.vds", PaginaMostrata())
      Controllo(10103).Execute()
      Assert.Equal("Pagina 2 di 3", Pagina())
      Assert.Equal("000002.vds", PaginaMostrata())
      Controllo(10104).Execute()
      Assert.Equal("Pagina 3 di 3", Pagina())
      Controllo(10101).Execute()
      Assert.Equal("Pagina 2 di 3", Pagina())
      Assert.Equal("000002.vds", PaginaMostrata())
   End Sub

   ''' <summary>Windows 11 names itself Windows 10 in ProductName; its build number tells it apart.</summary>
   <Fact>
   Public Sub VersioneWindows_UndiciDalBuild()
      Dim versione As Object
      Using k = Registry.LocalMachine.CreateSubKey(CHIAVE)
         k.SetValue("ProductName", "Windows 10 Pro")
         k.SetValue("CurrentBuildNumber", "22631")
         Try
            versione = GetType(frmDocumento).Assembly.GetType("VelviDor.Anteprima.modWindowVersion").GetMethod("GetWindowsVersion").Invoke(Nothing, Nothing)
         Finally
            k.DeleteValue("CurrentBuildNumber", False)
         End Try
      End Using
      Assert.Equal("wv_Eleven", versione.ToString())
   End Sub

   ''' <summary>The PDF thread of 003 as Save as PDF starts it after its dialogs: A4, portrait, the three pages.</summary>
   <Fact>
   Public Sub SalvaPdfTrePagine()
      Assert.NotNull(Controllo(10003))
      Dim stampa = Campo(mForm, "mMetaDrawPrint")
      Dim strPdf = Path.Combine(mstrCartella, "DOC3.pdf")
      stampa.GetType().GetField("mFilesVds", TUTTI).SetValue(stampa, CType(Campo(mForm, "mfrmMiniature"), frmMiniature).FileArray(Nothing))
      With CType(Campo(stampa, "mPDFDocument"), PDFDocScout.PDFDocument)
         .OutputFileName = strPdf
         .Resolution = 72
         .DocumentInfo.Author = "Autore" : .DocumentInfo.Subject = "Prova" : .DocumentInfo.Title = "Prova"
      End With
      Dim tipo = stampa.GetType().GetNestedType("PDFParams", TUTTI)
      ' As ValueType, not Object: Visual Basic would set the field on a copy of the boxed structure.
      Dim parametri As ValueType = CType(Activator.CreateInstance(tipo), ValueType)
      tipo.GetField("Size").SetValue(parametri, [Enum].ToObject(tipo.GetField("Size").FieldType, PDFDocScout.PageSize.A4))
      ' An error box of the thread would wait for a click: it is closed, and the checks below fail.
      Using chiudi As New Timer With {.Interval = 500, .Enabled = True}
         AddHandler chiudi.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
         stampa.GetType().GetMethod("SalvaPdfThread", TUTTI).Invoke(stampa, {parametri})
      End Using

      Using pdf = PdfDocument.Open(strPdf)
         Assert.Equal(3, pdf.NumberOfPages)
         Assert.All(pdf.GetPages(), Sub(p) Assert.Single(p.GetImages()))
      End Using
   End Sub

   ''' <summary>Quick print with the settings of a range 2-3: two pages go to the printer (stubs/printer).</summary>
   <Fact>
   Public Sub StampaIntervallo()
      Dim stampa = Campo(mForm, "mMetaDrawPrint")
      CType(stampa, MetaDrawPrint.DcMetaDrawPrint).PrinterSettings = New PrinterSettings With {.PrintRange = PrintRange.SomePages, .FromPage = 2, .ToPage = 3}
      Controllo(10001).Execute()
      Dim fine = Date.Now.AddSeconds(30)
      Do While Campo(stampa, "mthStampaDocument") IsNot Nothing AndAlso Date.Now < fine
         Threading.Thread.Sleep(100)
      Loop
      Assert.Null(Campo(stampa, "mthStampaDocument"))
      Assert.Equal(2, CInt(Campo(stampa, "iCurrentPage")))
   End Sub

End Class
