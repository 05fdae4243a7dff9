' 002: the document list of the main window (CaricaListaDocumenti, EliminaDocumenti) on a documents folder made here.
Imports System.Reflection
Imports System.Windows.Forms

Public Class DocumentiTests
   Implements IDisposable

   Private ReadOnly mstrLavoro As String = Path.Combine(Path.GetTempPath(), "DocumentiTests" & Guid.NewGuid().ToString("N"))
   Private ReadOnly mstrPercorso, mstrDiscovery As String
   Private Shared ReadOnly mfiLog As FieldInfo = GetType(Global.VelviDor.DocumentClient).Assembly.GetType("VelviDor.modGenerale").GetField("pDsLog")
   Private ReadOnly mLog As Object = mfiLog.GetValue(Nothing)
   Private ReadOnly mForm As Global.VelviDor.DocumentClient
   Private ReadOnly mMessaggi As New List(Of Form)
   Private mRisposta As New Timer

   Public Sub New()
      With Global.VelviDor.My.MySettings.Default
         mstrPercorso = .PercorsoLavoro
         mstrDiscovery = .DsNetDiscoveryServerUrl
         .PercorsoLavoro = mstrLavoro
         ' The server list of the toolbar is asked of a closed port.
         .DsNetDiscoveryServerUrl = "http://127.0.0.1:1"
         Directory.CreateDirectory(.DirectoryCorpi)
         mfiLog.SetValue(Nothing, New FenroDor.Log.DsLog(mstrLavoro, "test"))
      End With
      mForm = New Global.VelviDor.DocumentClient()
      Chiama("InizializzaToolBar")
      Chiama("InizializzaReportDocumenti")
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      mRisposta.Dispose()
      mForm.Dispose()
      mfiLog.SetValue(Nothing, mLog)
      Global.VelviDor.My.MySettings.Default.PercorsoLavoro = mstrPercorso
      Global.VelviDor.My.MySettings.Default.DsNetDiscoveryServerUrl = mstrDiscovery
      Directory.Delete(mstrLavoro, True)
   End Sub

   Private Sub Chiama(ByVal Metodo As String)
      GetType(Global.VelviDor.DocumentClient).GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing).Invoke(mForm, Nothing)
   End Sub

   Private Function Documenti() As String
      Return Global.VelviDor.My.MySettings.Default.DirectoryDocumenti
   End Function

   Private Sub Intestazione(ByVal Nome As String, ByVal Id As String, ByVal Data As String)
      File.WriteAllLines(Path.Combine(Documenti(), Nome & ".dsa"), {"[Proprieta]", "Id=" & Id, "Descrizione=Doc " & Id, "Data=" & Data})
   End Sub

   ''' <summary>Answers every message box shown from now on with Risposta and records each one.</summary>
   Private Sub Rispondi(ByVal Risposta As DialogResult)
      mRisposta = New Timer With {.Interval = 100}
      AddHandler mRisposta.Tick, Sub()
                            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name.Contains("MessageBox")).ToList()
                               If Not mMessaggi.Contains(f) Then mMessaggi.Add(f)
                               f.DialogResult = Risposta
                            Next
                         End Sub
      mRisposta.Start()
   End Sub

   Private Function Report() As AxXtremeReportControl.AxReportControl
      Return CType(GetType(Global.VelviDor.DocumentClient).GetProperty("xrpDocumenti", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mForm), AxXtremeReportControl.AxReportControl)
   End Function

   Private Function Records() As List(Of XtremeReportControl.ReportRecord)
      Return Report().Records.Cast(Of XtremeReportControl.ReportRecord)().ToList()
   End Function

   <Fact>
   Public Sub Caricamento_DueIntestazioni_DueRecordConIdDescrizioneData()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      Intestazione("b", "ID2", "2026-12-11 09:15:00")
      Chiama("CaricaListaDocumenti")
      Dim lista = Records().OrderBy(Function(r) r(0).Value.ToString).ToList()
      Assert.Equal({"ID1", "ID2"}, lista.Select(Function(r) r(0).Value.ToString))
      Assert.Equal("Doc ID2", lista(1)(1).Value)
      Assert.Equal(New Date(2026, 12, 10, 10, 30, 0), lista(0)(2).Value)
   End Sub

   <Fact>
   Public Sub Aggiorna_DueVolte_NessunDuplicatoNeMessaggio()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
      Rispondi(DialogResult.Cancel)
      Chiama("CaricaListaDocumenti")
      Chiama("CaricaListaDocumenti")
      Assert.Empty(mMessaggi)
      Assert.Single(Records())
   End Sub

   <Fact>
   Public Sub IntestazioneDanneggata_Segnalata_NessunRecordEFileTenuto()
      Intestazione("a", "ID1", "2026-12-10 10:30:00")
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
      Dim strCorpo = Path.Combine(Global.VelviDor.My.MySettings.Default.DirectoryCorpi, "a.txt")
      Dim strScript = Path.Combine(Global.VelviDor.My.MySettings.Default.DirectoryCorpi, "a.htm")
      File.WriteAllText(strCorpo, "corpo")
      File.WriteAllText(strScript, "<p>script</p>")
      Directory.CreateDirectory(Path.Combine(Documenti(), "ID1"))
      Chiama("CaricaListaDocumenti")
      Dim lista = CType(Report().Controls.Cast(Of Control)().OfType(Of ListView)().Single(), ListView)
      Assert.NotEqual(IntPtr.Zero, lista.Handle)
      lista.Items(0).Selected = True
      lista.FocusedItem = lista.Items(0)
      Rispondi(DialogResult.OK)
      Chiama("EliminaDocumenti")
      Assert.Single(mMessaggi)
      Assert.Empty(Records())
      Assert.False(File.Exists(Path.Combine(Documenti(), "a.dsa")) OrElse Directory.Exists(Path.Combine(Documenti(), "ID1")) OrElse File.Exists(strCorpo) OrElse File.Exists(strScript))
   End Sub
End Class
