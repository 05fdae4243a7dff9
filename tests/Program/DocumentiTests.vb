' 002: the document list of the main window (CaricaListaDocumenti, EliminaDocumenti) on a documents folder made here.
Imports System.Windows.Forms

''' <summary>
''' The base class's constructor runs first, so each test gets its own form and work folder.
''' </summary>
Public Class DocumentiTests
   Inherits FinestraProva

   Public Sub New()
      Chiama("InizializzaToolBar")
      Chiama("InizializzaReportDocumenti")
   End Sub

   <Fact>
   Public Sub Caricamento_DueIntestazioni_DueRecordConIdDescrizioneData()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      Intestazione("b", "ID2", "2026-12-11 09:15:00")
      Chiama("CaricaListaDocumenti")
      ' The test does not rely on the order of the records, so it sorts them by Id. Column 0 holds
      ' the Id, column 1 the Descrizione ("Doc " & Id, as Intestazione writes it) and column 2 the
      ' Data read as a Date.
      Dim lista = Records().OrderBy(Function(r) r(0).Value.ToString).ToList()
      Assert.Equal({"ID1", "ID2"}, lista.Select(Function(r) r(0).Value.ToString))
      Assert.Equal("Doc ID2", lista(1)(1).Value)
      Assert.Equal(New Date(2026, 12, 10, 10, 30, 0), lista(0)(2).Value)
   End Sub

   <Fact>
   Public Sub Aggiorna_DueVolte_NessunDuplicatoNeMessaggio()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      ' Cancel answers any box that opens, so a stray box cannot block the test; the test then
      ' expects that none was recorded.
      Rispondi(DialogResult.Cancel)
      Chiama("CaricaListaDocumenti")
      ' The second load must replace the list, not append to it, so exactly one record is left.
      Chiama("CaricaListaDocumenti")
      Assert.Empty(mMessaggi)
      Assert.Single(Records())
   End Sub

   <Fact>
   Public Sub Invio_SenzaRigaAFuoco_NessunDocumento()
      Chiama("CaricaListaDocumenti")
      ' The Enter handler is called directly while no row has the focus; no preview window may
      ' open.
      GetType(Global.VelviDor.DocumentClient).GetMethod("xrpDocumenti_PreviewKeyDown", mcstFlags).Invoke(mForm, {Report(), New PreviewKeyDownEventArgs(Keys.Enter)})
      Assert.Empty(Application.OpenForms.OfType(Of Global.VelviDor.Anteprima.frmDocumento)())
   End Sub

   <Fact>
   Public Sub IntestazioneDanneggata_Segnalata_NessunRecordEFileTenuto()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      ' A header whose Data cannot be read as a date is reported once and left out of the list,
      ' and its file stays on disk.
      Intestazione("rotto", "ID9", "non una data")
      Rispondi(DialogResult.Cancel)
      Chiama("CaricaListaDocumenti")
      Assert.Single(mMessaggi)
      Assert.Equal("ID1", Assert.Single(Records())(0).Value)
      Assert.True(File.Exists(Path.Combine(Documenti(), "rotto.dsa")))
   End Sub

   <Fact>
   Public Sub Elimina_Confermato_TogliFileEPagine()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      ' The body and script files are named after the header file "a", not after the Id "ID1".
      Dim strCorpo = Path.Combine(Global.VelviDor.My.MySettings.Default.DirectoryCorpi, "a.txt")
      Dim strScript = Path.Combine(Global.VelviDor.My.MySettings.Default.DirectoryCorpi, "a.htm")
      File.WriteAllText(strCorpo, "corpo")
      File.WriteAllText(strScript, "<p>script</p>")
      Directory.CreateDirectory(Path.Combine(Documenti(), "ID1"))
      Chiama("CaricaListaDocumenti")
      Dim lista = CType(Report().Controls.Cast(Of Control)().OfType(Of ListView)().Single(), ListView)
      ' Reading Handle creates the ListView's window, so selecting and focusing the row take
      ' effect.
      Assert.NotEqual(IntPtr.Zero, lista.Handle)
      lista.Items(0).Selected = True
      lista.FocusedItem = lista.Items(0)
      ' OK answers the deletion question, which is the single message the test expects.
      Rispondi(DialogResult.OK)
      Chiama("EliminaDocumenti")
      Assert.Single(mMessaggi)
      Assert.Empty(Records())
      ' All four must be gone: the header, the page folder named by the Id, the body and the
      ' script.
      Assert.False(File.Exists(Path.Combine(Documenti(), "a.dsa")) OrElse Directory.Exists(Path.Combine(Documenti(), "ID1")) OrElse File.Exists(strCorpo) OrElse File.Exists(strScript))
   End Sub
End Class
