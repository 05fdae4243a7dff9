' The stand-in document server (stubs/DocumentServer) run with dotnet for the tests, in a fresh
' temporary folder that holds the server's documents (srv) and the client's work folder (lavoro).
Imports System.Collections.Concurrent
Imports System.Diagnostics

Friend Class ServerProva
   Implements IDisposable

   Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "server-" & Guid.NewGuid().ToString("N"))
   Private mServer As Process
   Private mRighe As New BlockingCollection(Of String)
   ''' <summary>
   ''' http://127.0.0.1:PORT of the hub and the web endpoints.
   ''' </summary>
   Public ReadOnly Url As String
   ''' <summary>
   ''' The TCP port it listens on (a free one when asked for 0).
   ''' </summary>
   Public ReadOnly PortaTcp As Integer

   Public Sub New(ByVal PortaTcp As Integer)
      Directory.CreateDirectory(Path.Combine(Cartella, "srv"))
      Dim strDll As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs", "DocumentServer", "bin", "Debug", "DocumentServer.dll"))
      mServer = New Process()
      mServer.StartInfo = New ProcessStartInfo("dotnet", """" & strDll & """ --tcp " & PortaTcp & " --http 0 --nome Prova --documenti """ & Path.Combine(Cartella, "srv") & """") With {
         .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
      AddHandler mServer.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then mRighe.Add(e.Data)
      mServer.Start()
      mServer.BeginOutputReadLine()
      Dim strTcp As String = AttendiRiga(Function(r) r.StartsWith("tcp "))
      Me.PortaTcp = CInt(strTcp.Substring(strTcp.LastIndexOf(":"c) + 1))
      Url = "http://" & AttendiRiga(Function(r) r.StartsWith("http ")).Substring(5)
   End Sub

   Public Function AttendiRiga(ByVal Condizione As Func(Of String, Boolean)) As String
      Dim strRiga As String = Nothing
      Do
         Assert.True(mRighe.TryTake(strRiga, 20000), "the server did not answer")
      Loop Until Condizione(strRiga)
      Return strRiga
   End Function

   ''' <summary>
   ''' A control line, as a person types it.
   ''' </summary>
   Public Sub Invia(ByVal Comando As String)
      mServer.StandardInput.WriteLine(Comando)
      mServer.StandardInput.Flush()
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      If Not mServer.HasExited Then mServer.Kill()
      Directory.Delete(Cartella, True)
   End Sub
End Class
