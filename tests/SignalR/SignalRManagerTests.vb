' VelviDor.SignalR: SignalRManager against the stand-in document server's hub.
Imports System.Collections.Concurrent
Imports System.Net
Imports VelviDor.SignalR
Imports VelviDor.SignalR.Models
Imports VelviDor.SignalR.Payloads

Public Class SignalRManagerTests
   Implements IDisposable

   ''' <summary>
   ''' Port 0 lets the server choose its own TCP port; this class uses only its HTTP URL.
   ''' </summary>
   Private mServer As New ServerProva(0)
   ''' <summary>
   ''' WithEvents binds the Handles methods below to this instance.
   ''' </summary>
   Private WithEvents mManager As New SignalRManager()
   ''' <summary>
   ''' The handlers run on SignalR's threads, so each kind of event goes into a blocking queue that
   ''' the test thread takes from with a timeout.
   ''' </summary>
   Private mEventi As New BlockingCollection(Of String)
   Private mNotifiche As New BlockingCollection(Of String)
   Private mErrori As New BlockingCollection(Of Exception)
   ''' <summary>
   ''' Read when the instance is built, so Dispose can restore the shared work-folder setting that
   ''' New changes.
   ''' </summary>
   Private mstrPercorsoLavoro As String = VelviDor.My.MySettings.Default.PercorsoLavoro

   ''' <summary>
   ''' A two-page document in srv\doc1; the documents folder in a fresh work folder.
   ''' </summary>
   Public Sub New()
      Dim strDoc As String = Path.Combine(mServer.Cartella, "srv", "doc1")
      Directory.CreateDirectory(strDoc)
      File.WriteAllText(Path.Combine(strDoc, "doc1.dsa"), "[Proprieta]" & vbCrLf & "Id=DOC1" & vbCrLf & "Descrizione=Prova" & vbCrLf)
      ' A 20000-byte page whose bytes follow i Mod 251, so the byte comparison at the end would
      ' catch a dropped or reordered block; p2 is a three-byte second page.
      File.WriteAllBytes(Path.Combine(strDoc, "p1.vds"), Enumerable.Range(0, 20000).Select(Function(i) CByte(i Mod 251)).ToArray())
      File.WriteAllBytes(Path.Combine(strDoc, "p2.vds"), {1, 2, 3})
      VelviDor.My.MySettings.Default.PercorsoLavoro = Path.Combine(mServer.Cartella, "lavoro")
      mManager.PreviewServerUrl = mServer.Url
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      ' The wait is capped at five seconds so that a disconnect that never completes cannot hold
      ' up teardown.
      mManager.Disconnect().Wait(5000)
      VelviDor.My.MySettings.Default.PercorsoLavoro = mstrPercorsoLavoro
      mServer.Dispose()
   End Sub

   Private Function Attendi(Of T)(ByVal Coda As BlockingCollection(Of T)) As T
      Dim elemento As T = Nothing
      Assert.True(Coda.TryTake(elemento, 20000), "SignalRManager raised no event")
      Return elemento
   End Function

   Private Function Documenti(ParamArray Parti() As String) As String
      ' Builds lavoro\Documenti\<parts> under the server folder, the same work folder that New
      ' points PercorsoLavoro to.
      Return Path.Combine({mServer.Cartella, "lavoro", "Documenti"}.Concat(Parti).ToArray())
   End Function

   Private Sub mManager_InizioRicezioneDocumento(sender As Object, e As PayloadInfoDocumento) Handles mManager.InizioRicezioneDocumento
      ' File.Exists records whether the header was already on disk when the event was raised, so
      ' the assertion checks the order of the write and the event.
      mEventi.Add("Inizio " & e.DocId & " " & e.NomeIntestazione & " " & File.Exists(Documenti(e.NomeIntestazione)))
   End Sub

   Private Sub mManager_PaginaRicevuta(sender As Object, e As PayloadInfoFile) Handles mManager.PaginaRicevuta
      ' In the same way, each page must already be in a folder named after the document id when
      ' its event is raised.
      mEventi.Add("Pagina " & e.DocId & " " & e.NomeFile & " " & File.Exists(Documenti(e.DocId, e.NomeFile)))
   End Sub

   Private Sub mManager_FineRicezioneDocumento(sender As Object, e As PayloadFineDocumento) Handles mManager.FineRicezioneDocumento
      mEventi.Add("Fine " & e.DocId & " " & e.DocumentoVuoto & " " & e.DocDescrizione)
   End Sub

   Private Sub mManager_NotificaMessaggio(sender As Object, e As String) Handles mManager.NotificaMessaggio
      mNotifiche.Add(e)
   End Sub

   Private Sub mManager_ExceptionOccurred(sender As Object, e As ErrorEventArgs) Handles mManager.ExceptionOccurred
      mErrori.Add(e.GetException())
   End Sub

   <Fact>
   Public Async Function RiceveDocumentoDiDuePagine() As Task
      Await mManager.Connect("utente", "utente")
      Assert.True(mManager.Connected)
      Await mManager.RegisterClient(New DcNetInfo With {.Utente = "utente", .NomeMacchina = "pc"})
      ' The server's acceptance arrives as a notification message carrying JSON, which is checked
      ' for the command and the server name.
      Dim strBenvenuto As String = Attendi(mNotifiche)
      Assert.Contains("""Command"":""%$ISC_UTENTEACCETTATO""", strBenvenuto)
      Assert.Contains("""NomeServer"":""Prova""", strBenvenuto)

      mServer.Invia("invia doc1")
      ' Each take waits up to 20 seconds, and the events must come in this order: start, p1, p2,
      ' end.
      Assert.Equal("Inizio DOC1 doc1.dsa True", Attendi(mEventi))
      Assert.Equal("Pagina DOC1 p1.vds True", Attendi(mEventi))
      Assert.Equal("Pagina DOC1 p2.vds True", Attendi(mEventi))
      ' "False" is DocumentoVuoto and "Prova" is the description taken from the header file.
      Assert.Equal("Fine DOC1 False Prova", Attendi(mEventi))
      Assert.Equal(File.ReadAllBytes(Path.Combine(mServer.Cartella, "srv", "doc1", "p1.vds")), File.ReadAllBytes(Documenti("DOC1", "p1.vds")))
      Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(Documenti("DOC1", "p2.vds")))
      Assert.Empty(mErrori)
   End Function

   <Fact>
   Public Async Function UtenteRifiutato_401() As Task
      ' The server echoes the control line, so waiting for the echo shows that the refusal is in
      ' place before the connection attempt.
      mServer.Invia("rifiuta rifiutato")
      mServer.AttendiRiga(Function(r) r = "rifiutato: rifiutato")
      Await mManager.Connect("rifiutato", "rifiutato")
      ' Connect does not throw; the 401 comes back through ExceptionOccurred as a
      ' SignalRResponseException, and the manager stays disconnected.
      Dim ex = Assert.IsType(Of SignalRResponseException)(Attendi(mErrori))
      Assert.Equal(HttpStatusCode.Unauthorized, ex.StatusCode)
      Assert.False(mManager.Connected)
   End Function
End Class
