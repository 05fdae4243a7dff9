' 002: the main window's TCP handlers receive documents from the stand-in document server (ServerProva), connected
' through the connection timer's tick as in the running program; the form is made, not shown.
Imports System.Diagnostics
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports VelviDor.TCP

Public Class RicezioneTests
   Implements IDisposable

   Private Const mcstFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
   Private mServer As ServerProva
   Private mSalvate As Object()
   Private mForm As Global.VelviDor.DocumentClient
   ' The duplicate flag of each document's end, as DcTcp reports it.
   Private mFine As New Concurrent.BlockingCollection(Of Boolean)

   Public Sub New()
      mServer = New ServerProva(0)
      Documento("doc1", 2)
      Documento("lungo", 10)
      With Global.VelviDor.My.MySettings.Default
         mSalvate = {.PercorsoLavoro, .IndirizzoRemoto, .PortaRemota, .DsNetPreviewServerUrl, .DsNetDiscoveryServerUrl}
         .PercorsoLavoro = Path.Combine(mServer.Cartella, "lavoro")
         .IndirizzoRemoto = "127.0.0.1"
         .PortaRemota = mServer.PortaTcp
         .DsNetPreviewServerUrl = String.Empty
         .DsNetDiscoveryServerUrl = mServer.Url
      End With
      mForm = New Global.VelviDor.DocumentClient()
      Assert.NotEqual(IntPtr.Zero, mForm.Handle)
      Chiama("InizializzaToolBar")
      Chiama("InizializzaReportDocumenti")
      GetType(Global.VelviDor.DocumentClient).GetMethod("tmrConnection_Tick", mcstFlags).Invoke(mForm, {Nothing, EventArgs.Empty})
      mServer.AttendiRiga(Function(r) r.StartsWith("utente accettato"))
      AddHandler Tcp().FineRicezioneDocumento, Sub(id, duplicato, vuoto) mFine.Add(duplicato)
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      Dim dcTcp As DcTcp = Tcp()
      ' Unhooks the form's handlers before the socket goes.
      GetType(Global.VelviDor.DocumentClient).GetProperty("mDcTcp", mcstFlags).SetValue(mForm, Nothing)
      dcTcp.Dispose()
      ' Pages posted before are handed over now, while their folders are still there.
      Application.DoEvents()
      For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "frmDocumento").ToList()
         f.Dispose()
      Next
      mForm.Dispose()
      With Global.VelviDor.My.MySettings.Default
         .PercorsoLavoro = CStr(mSalvate(0)) : .IndirizzoRemoto = CStr(mSalvate(1)) : .PortaRemota = CInt(mSalvate(2))
         .DsNetPreviewServerUrl = CStr(mSalvate(3)) : .DsNetDiscoveryServerUrl = CStr(mSalvate(4))
      End With
      mServer.Dispose()
   End Sub

   ''' <summary>A folder of the server with a header (Id = the name in capitals) and Pagine PNG pages.</summary>
   Private Sub Documento(ByVal Nome As String, ByVal Pagine As Integer)
      Dim strCartella As String = Path.Combine(mServer.Cartella, "srv", Nome)
      Directory.CreateDirectory(strCartella)
      File.WriteAllLines(Path.Combine(strCartella, Nome & ".dsa"), {"[Proprieta]", "Id=" & Nome.ToUpperInvariant(), "Descrizione=Doc " & Nome, "Data=2026-12-15 10:00:00"})
      For i As Integer = 1 To Pagine
         Using bmp As New Bitmap(62, 88)
            bmp.Save(Path.Combine(strCartella, "p" & i.ToString("00") & ".vds"), Imaging.ImageFormat.Png)
         End Using
      Next
   End Sub

   Private Sub Chiama(ByVal Metodo As String)
      GetType(Global.VelviDor.DocumentClient).GetMethod(Metodo, mcstFlags, Nothing, Type.EmptyTypes, Nothing).Invoke(mForm, Nothing)
   End Sub

   Private Function Tcp() As DcTcp
      Return CType(GetType(Global.VelviDor.DocumentClient).GetProperty("mDcTcp", mcstFlags).GetValue(mForm), DcTcp)
   End Function

   Private Function Records() As List(Of XtremeReportControl.ReportRecord)
      Dim rpt = CType(GetType(Global.VelviDor.DocumentClient).GetProperty("xrpDocumenti", mcstFlags).GetValue(mForm), AxXtremeReportControl.AxReportControl)
      Return rpt.Records.Cast(Of XtremeReportControl.ReportRecord)().ToList()
   End Function

   ''' <summary>
   ''' Runs the form's messages (the handlers BeginInvoke their work) until the server has ended a document,
   ''' then once more for what was posted before; gives the duplicate flag.
   ''' </summary>
   Private Function AttendiFine() As Boolean
      Dim blnDuplicato As Boolean
      Dim t As Stopwatch = Stopwatch.StartNew()
      Do
         Application.DoEvents()
         Assert.True(t.ElapsedMilliseconds < 20000, "the document did not end")
      Loop Until mFine.TryTake(blnDuplicato, 50)
      Application.DoEvents()
      Return blnDuplicato
   End Function

   <Fact>
   Public Sub Documento_UnRecordConLePagine_IlDuplicatoNessuno()
      mServer.Invia("invia doc1")
      Assert.False(AttendiFine())
      Assert.Equal("DOC1", Assert.Single(Records())(0).Value)
      Dim strDocumenti As String = Global.VelviDor.My.MySettings.Default.DirectoryDocumenti
      Assert.Equal({"000001.vds", "000002.vds"}, Directory.GetFiles(Path.Combine(strDocumenti, "DOC1")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))

      mServer.Invia("invia doc1")
      Assert.True(AttendiFine())
      Assert.Single(Records())
   End Sub

   <Fact>
   Public Sub Annulla_RaggiungeIlServer()
      mServer.Invia("invia lungo")
      Dim t As Stopwatch = Stopwatch.StartNew()
      Do
         Application.DoEvents()
         Assert.True(t.ElapsedMilliseconds < 20000, "no record for the document")
      Loop Until Records().Count = 1
      Dim btnAnnulla = CType(GetType(Global.VelviDor.DocumentClient).GetField("mcbcAnnullaRicezione", mcstFlags).GetValue(mForm), XtremeCommandBars.CommandBarControl)
      Assert.True(btnAnnulla.Enabled)
      btnAnnulla.Execute()
      mServer.AttendiRiga(Function(r) r = "< %$ICS_ANNULLAOPERAZIONE")
      mServer.AttendiRiga(Function(r) r = "annullato")
      AttendiFine()
      Assert.False(btnAnnulla.Enabled)
   End Sub
End Class
