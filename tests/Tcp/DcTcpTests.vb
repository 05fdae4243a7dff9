' 001: DcTcp receives documents from the stand-in document server (stubs/DocumentServer, started with dotnet).
Imports System.Collections.Concurrent
Imports System.Threading
Imports VelviDor.TCP

Public Class DcTcpTests
   Implements IDisposable

   ''' <summary>
   ''' Port 0 lets the server pick its TCP port; New reads it back from PortaTcp.
   ''' </summary>
   Private mServer As New ServerProva(0)
   Private mCartella As String = mServer.Cartella
   ''' <summary>
   ''' Created in New only after the shared settings point at the server and at the fresh work
   ''' folder.
   ''' </summary>
   Private WithEvents mDcTcp As DcTcp
   Private mEventi As New BlockingCollection(Of String)
   ''' <summary>
   ''' Pages are kept out of mEventi, so the checks on the sequence of events do not depend on how
   ''' many pages arrive.
   ''' </summary>
   Private mPagine As New List(Of String)

   ''' <summary>
   ''' Starts the server on a free loopback port with a two-page document in srv\doc1, points the
   ''' shared settings at it and at a fresh work folder, then connects.
   ''' </summary>
   Public Sub New()
      Dim strDoc As String = Path.Combine(mCartella, "srv", "doc1")
      Directory.CreateDirectory(strDoc)
      File.WriteAllText(Path.Combine(strDoc, "doc1.dsa"), "[Proprieta]" & vbCrLf & "Id=DOC1" & vbCrLf & "Descrizione=Prova" & vbCrLf)
      ' Body and script files; the receiver is expected to put them under Documenti\Corpi.
      File.WriteAllText(Path.Combine(strDoc, "doc1.txt"), "corpo del documento")
      File.WriteAllText(Path.Combine(strDoc, "doc1.htm"), "<html>script</html>")
      File.WriteAllBytes(Path.Combine(strDoc, "p1.vds"), Enumerable.Range(0, 20000).Select(Function(i) CByte(i Mod 251)).ToArray())
      File.WriteAllBytes(Path.Combine(strDoc, "p2.vds"), {1, 2, 3})

      With VelviDor.My.MySettings.Default
         .PercorsoLavoro = Path.Combine(mCartella, "lavoro")
         .IndirizzoRemoto = "127.0.0.1"
         .PortaRemota = mServer.PortaTcp
      End With
      mDcTcp = New DcTcp()
      mDcTcp.Connetti()
      ' The first event must report connected with no error; waiting for "utente accettato" then
      ' shows the login has finished before any test sends a command.
      Assert.Equal("StatoConnessione True False", AttendiEvento())
      mServer.AttendiRiga(Function(r) r.StartsWith("utente accettato"))
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      mDcTcp.Dispose()
      mServer.Dispose()
   End Sub

   Private Function AttendiEvento() As String
      Dim strEvento As String = Nothing
      ' Each event is awaited for at most 20 seconds, so a stalled transfer fails the test instead
      ' of hanging it.
      Assert.True(mEventi.TryTake(strEvento, 20000), "DcTcp raised no event")
      Return strEvento
   End Function

   Private Sub mDcTcp_StatoConnessione(ByVal Connesso As Boolean, ByVal Errore As Boolean) Handles mDcTcp.StatoConnessione
      ' Booleans are concatenated in their "True"/"False" form, which the expected strings match.
      mEventi.Add("StatoConnessione " & Connesso & " " & Errore)
   End Sub

   Private Sub mDcTcp_InizioRicezioneDocumento(ByVal IdDocumento As String, ByVal NomeFileIntestazione As String) Handles mDcTcp.InizioRicezioneDocumento
      mEventi.Add("Inizio " & IdDocumento & " " & NomeFileIntestazione)
   End Sub

   Private Sub mDcTcp_PaginaRicevuta(ByVal IdDocumento As String, ByVal FilePagina As String) Handles mDcTcp.PaginaRicevuta
      mPagine.Add(FilePagina)
   End Sub

   Private Sub mDcTcp_FineRicezioneDocumento(ByVal IdDocumento As String, ByVal DocumentoDuplicato As Boolean, ByVal DocumentoVuoto As Boolean) Handles mDcTcp.FineRicezioneDocumento
      mEventi.Add("Fine " & IdDocumento & " " & DocumentoDuplicato & " " & DocumentoVuoto)
   End Sub

   <Fact>
   Public Sub RiceveDocumentoDiDuePagine()
      Assert.Equal("Prova", mDcTcp.NomeServer)
      mServer.Invia("invia doc1")
      Assert.Equal("Inizio DOC1 doc1.dsa", AttendiEvento())
      ' Duplicate False and empty False: a new document with pages.
      Assert.Equal("Fine DOC1 False False", AttendiEvento())

      Dim strDocumenti As String = Path.Combine(mCartella, "lavoro", "Documenti")
      Assert.True(File.Exists(Path.Combine(strDocumenti, "doc1.dsa")))
      Assert.True(Directory.Exists(Path.Combine(strDocumenti, "DOC1")))
      Assert.Equal("corpo del documento", File.ReadAllText(Path.Combine(strDocumenti, "Corpi", "doc1.txt")))
      Assert.Equal("<html>script</html>", File.ReadAllText(Path.Combine(strDocumenti, "Corpi", "doc1.htm")))
      Assert.Equal(2, mPagine.Count)
      ' Pages are compared by content because the receiver chooses the page file names itself;
      ' only the ".vds" extension of the second page is checked.
      Assert.Equal(File.ReadAllBytes(Path.Combine(mCartella, "srv", "doc1", "p1.vds")), File.ReadAllBytes(mPagine(0)))
      Assert.Equal(New Byte() {1, 2, 3}, File.ReadAllBytes(mPagine(1)))
      Assert.EndsWith(".vds", mPagine(1))
      ' The temporary file that gave the page its name is not left behind.
      Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(mPagine(0)))))
   End Sub

   <Fact>
   Public Sub IntestazioneGiaPresente_DocumentoDuplicato()
      Dim strDocumenti As String = Path.Combine(mCartella, "lavoro", "Documenti")
      ' A header that is already in Documenti marks the incoming document as a duplicate: the end
      ' event reports True, no page is received, and no DOC1 folder is made.
      File.WriteAllText(Path.Combine(strDocumenti, "doc1.dsa"), "[Proprieta]" & vbCrLf & "Id=DOC1" & vbCrLf)
      mServer.Invia("invia doc1")
      Assert.EndsWith(" True False", AttendiEvento())
      Assert.Empty(mPagine)
      Assert.False(Directory.Exists(Path.Combine(strDocumenti, "DOC1")))
   End Sub

   <Fact>
   Public Sub Annulla_InviaAnnullaOperazioneDopoLaPagina()
      ' Sets the cancel flag as soon as the start event is raised.
      AddHandler mDcTcp.InizioRicezioneDocumento, Sub(id, nome) mDcTcp.AnnullaRicezioneDcumento = True
      mServer.Invia("invia doc1")
      mServer.AttendiRiga(Function(r) r = "< %$ICS_ANNULLAOPERAZIONE")
      ' The server logs what it receives from the client with a leading "<"; after the cancel
      ' command, the page in transit is still acknowledged.
      Assert.Equal("< %$ICS_FILERICEVUTOCORRETTAMENTE", mServer.AttendiRiga(Function(r) r.StartsWith("<")))
      ' Discards the start event, which was queued before the cancellation.
      AttendiEvento()
      Assert.Equal("Fine DOC1 False False", AttendiEvento())
      ' Exactly one page arrives before the transfer ends.
      Assert.Single(mPagine)
   End Sub

   <Theory>
   <InlineData("%$ISC_NOMESERVER=a=b[%$&]", "%$ISC_NOMESERVER=", "a=b")>
   <InlineData("%$ISC_DOCUMENTOVUOTO=[%$&]", "%$ISC_DOCUMENTOVUOTO=", "")>
   <InlineData("%$ICS_PING[%$&]", "%$ICS_PING", "%$ICS_PING")>
   <InlineData("%$ICS_PING", Nothing, Nothing)>
   <InlineData("ICS_PING=1[%$&]", Nothing, Nothing)>
   Public Sub TagComandoETagValore(ByVal Messaggio As String, ByVal Comando As String, ByVal Valore As String)
      ' As the cases show, the command runs up to and including the first "=", and the value is
      ' the text between that "=" and the "[%$&]" ending. A message with no "=" gives its whole
      ' text for both. A message without the ending, or not starting with "%$", gives Nothing.
      Assert.Equal(Comando, modGenerale.TagComando(Messaggio))
      Assert.Equal(Valore, modGenerale.TagValore(Messaggio))
   End Sub
End Class
