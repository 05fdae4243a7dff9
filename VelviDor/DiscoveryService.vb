' The discovery service's client: with no address set it tells the program which route to take (TCP endpoint
' or preview server URL), and it is told which route was taken.
Imports System.Net.Http
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports Newtonsoft.Json

''' <summary>
''' Talks JSON to the service at the DsNetDiscoveryServerUrl setting: POST api/dcnet/discovery
''' (DcNetRequestDto -> DiscoveryResponseDto) and POST api/dcnet/conferma-rotta (ConfermaRottaDto).
''' Failures are logged and leave the settings as they were.
''' </summary>
Public Module DiscoveryService

    ''' <summary>
    ''' A TCP endpoint in the answer is set as IndirizzoRemoto / PortaRemota with no preview URL;
    ''' otherwise its PreviewServerUrl is set as DsNetPreviewServerUrl. The values are held in
    ''' memory only.
    ''' </summary>
    Public Async Function InterrogaDiscovery() As Task
        Try
            Dim richiesta As New DcNetRequestDto With {
                .ClientGuid = My.ApplicationSettings.DcSettings.Licenza.ToString,
                .NomeMacchina = Environment.MachineName,
                .AnteprimaIP = My.ApplicationSettings.DcSettings.IndirizzoRemoto,
                .AnteprimaPorta = My.ApplicationSettings.DcSettings.PortaRemota
            }
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                For Each ua As UnicastIPAddressInformation In nic.GetIPProperties().UnicastAddresses
                    If ua.Address.AddressFamily = AddressFamily.InterNetwork Then
                        richiesta.IpLocaliAssegnati.Add(New IpLocaleDto With {.Ip = ua.Address.ToString, .Subnet = ua.IPv4Mask.ToString})
                    End If
                Next
            Next

            Dim risposta As DiscoveryResponseDto = JsonConvert.DeserializeObject(Of DiscoveryResponseDto)(Await Invia("/api/dcnet/discovery", richiesta))
            With My.ApplicationSettings.DcSettings
                If Not String.IsNullOrWhiteSpace(risposta.AnteprimaIP) AndAlso risposta.AnteprimaPorta <> 0 Then
                    .IndirizzoRemoto = risposta.AnteprimaIP
                    .PortaRemota = risposta.AnteprimaPorta
                    .DsNetPreviewServerUrl = String.Empty
                Else
                    .DsNetPreviewServerUrl = risposta.PreviewServerUrl
                End If
            End With
            pDsLog?.EventoLog($"InterrogaDiscovery> Strategia '{risposta.Strategia}' {risposta.AnteprimaIP}:{risposta.AnteprimaPorta} {risposta.PreviewServerUrl}", FenroDor.Log.enmTipoEvento.tev_SoloLog)
        Catch ex As Exception
            pDsLog?.EventoLog("InterrogaDiscovery> Exception", ex)
        End Try
    End Function

    Public Async Function InviaConfermaRotta(ByVal Conferma As ConfermaRottaDto) As Task
        Try
            Await Invia("/api/dcnet/conferma-rotta", Conferma)
        Catch ex As Exception
            pDsLog?.EventoLog("InviaConfermaRotta> Exception", ex)
        End Try
    End Function

    Private Async Function Invia(ByVal Percorso As String, ByVal Dati As Object) As Task(Of String)
        Using client As New HttpClient()
            client.Timeout = TimeSpan.FromSeconds(8.0)
            Dim contenuto As New StringContent(JsonConvert.SerializeObject(Dati), Text.Encoding.UTF8, "application/json")
            Dim risposta As HttpResponseMessage = Await client.PostAsync(My.ApplicationSettings.DcSettings.DsNetDiscoveryServerUrl.TrimEnd("/"c) & Percorso, contenuto)
            risposta.EnsureSuccessStatusCode()
            Return Await risposta.Content.ReadAsStringAsync()
        End Using
    End Function

End Module
