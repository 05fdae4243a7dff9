''' <summary>
''' Property containers for discovery data: an IP with its subnet, a discovery response with
''' Strategia, preview server URLs, AnteprimaIP and AnteprimaPorta, and a confirmation repeating
''' that preview endpoint with ClientGuid and NomeMacchina.
''' </summary>
Public Class IpLocaleDto
    ''' <summary>
    ''' Strings start empty rather than Nothing, so they can be read without null checks.
    ''' </summary>
    Public Property Ip As String = String.Empty
    Public Property Subnet As String = String.Empty
End Class

Public Class DiscoveryResponseDto
    Public Property Strategia As String = String.Empty
    Public Property PreviewLocalServerUrl As String = String.Empty
    Public Property PreviewGlobalServerUrl As String = String.Empty
    Public Property PreviewServerUrl As String = String.Empty
    Public Property AnteprimaIP As String = String.Empty
    ''' <summary>
    ''' If unset, the port keeps Integer's default of 0.
    ''' </summary>
    Public Property AnteprimaPorta As Integer
End Class

Public Class ConfermaRottaDto
    Public Property ClientGuid As String = String.Empty
    Public Property NomeMacchina As String = String.Empty
    Public Property PreviewServerUrl As String = String.Empty
    Public Property AnteprimaIP As String = String.Empty
    Public Property AnteprimaPorta As Integer
End Class
