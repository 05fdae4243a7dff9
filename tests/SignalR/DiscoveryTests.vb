' 002: DiscoveryService against the stand-in document server's discovery and route-confirmation endpoints.
Imports System.Net
Imports System.Net.Sockets

Public Class DiscoveryTests
   Implements IDisposable

   ''' <summary>
   ''' Field initializers run in order before the body of New, so the port is chosen before the
   ''' server starts on it, and the settings are saved before New overwrites them.
   ''' </summary>
   Private mintPortaTcp As Integer = PortaLibera()
   Private mServer As New ServerProva(mintPortaTcp)
   Private mSalvate As Object() = Impostazioni()

   ''' <summary>
   ''' No address set; the discovery service is the stand-in server.
   ''' </summary>
   Public Sub New()
      With VelviDor.My.MySettings.Default
         .DsNetDiscoveryServerUrl = mServer.Url
         .IndirizzoRemoto = String.Empty
         .PortaRemota = 0
         .DsNetPreviewServerUrl = String.Empty
      End With
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      With VelviDor.My.MySettings.Default
         .DsNetDiscoveryServerUrl = CStr(mSalvate(0)) : .IndirizzoRemoto = CStr(mSalvate(1)) : .PortaRemota = CInt(mSalvate(2)) : .DsNetPreviewServerUrl = CStr(mSalvate(3))
      End With
      mServer.Dispose()
   End Sub

   Private Shared Function Impostazioni() As Object()
      With VelviDor.My.MySettings.Default
         Return {.DsNetDiscoveryServerUrl, .IndirizzoRemoto, .PortaRemota, .DsNetPreviewServerUrl}
      End With
   End Function

   ''' <summary>
   ''' The TCP route names a port: the server is started on one that is free.
   ''' </summary>
   Private Shared Function PortaLibera() As Integer
      ' Port 0 lets the system pick a free loopback port; the listener is stopped at once so the
      ' server process can bind that port.
      Dim l As New TcpListener(IPAddress.Loopback, 0)
      l.Start()
      Dim intPorta As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
      l.Stop()
      Return intPorta
   End Function

   <Fact>
   Public Async Function RottaAnteprima_ImpostaUrlDelServer() As Task
      ' No "rotta tcp" command has been sent, so discovery should store the server's own URL as
      ' the preview URL and leave the TCP address empty, as New set it.
      Await VelviDor.DiscoveryService.InterrogaDiscovery()
      Assert.Equal(mServer.Url, VelviDor.My.MySettings.Default.DsNetPreviewServerUrl)
      Assert.Equal(String.Empty, VelviDor.My.MySettings.Default.IndirizzoRemoto)
   End Function

   <Fact>
   Public Async Function RottaTcp_ImpostaIndirizzoEPorta_PoiConferma() As Task
      ' The server echoes the control line on its output, so waiting for the echo shows the route
      ' changed before discovery is queried.
      mServer.Invia("rotta tcp")
      mServer.AttendiRiga(Function(r) r = "rotta tcp")
      Await VelviDor.DiscoveryService.InterrogaDiscovery()
      With VelviDor.My.MySettings.Default
         Assert.Equal("127.0.0.1", .IndirizzoRemoto)
         Assert.Equal(mintPortaTcp, .PortaRemota)
         ' Still empty: with a TCP route, discovery fills only the address and the port.
         Assert.Equal(String.Empty, .DsNetPreviewServerUrl)
      End With

      Await VelviDor.DiscoveryService.InviaConfermaRotta(New VelviDor.ConfermaRottaDto With {.ClientGuid = "G1", .AnteprimaIP = "127.0.0.1", .AnteprimaPorta = mintPortaTcp})
      ' The server prints the body it received after "rotta confermata: ", so finding the
      ' ClientGuid field shows the DTO was serialized and sent.
      Assert.Contains("""ClientGuid"":""G1""", mServer.AttendiRiga(Function(r) r.StartsWith("rotta confermata: ")))
   End Function
End Class
