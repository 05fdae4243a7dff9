Imports System.Net.Sockets

Module TcpIPUTILs
    Public Function RemoteAddressInfoFromTCPClient(ByVal theClient As TcpClient) As winTCPIPUtils.AddressInfo
        ' Use reflection ... Ugly as hell but works for me ... 
        Dim mySocketPI As Reflection.PropertyInfo
        Dim mySocket As System.Net.Sockets.Socket
        ' NetworkStream does not expose its Socket publicly, so it is read by reflection.
        ' GetStream throws if the client is not connected.
        mySocketPI = theClient.GetStream().GetType.GetProperty( _
            "Socket", _
            Reflection.BindingFlags.Instance Or _
            Reflection.BindingFlags.NonPublic _
        )
        mySocket = mySocketPI.GetValue( _
                        theClient.GetStream(), _
                        Nothing)
        ' Now we should be able to query the socket object for 
        '   the port number ...
        Dim vAdr As System.Net.EndPoint
        vAdr = mySocket.RemoteEndPoint()

        ' Expects the "address:port" form of an IPv4 endpoint, with element 0 the address and
        ' element 1 the port, both as strings.
        Dim vIpInfo As String() = vAdr.ToString().Split(New Char() {":"c})
        Return New winTCPIPUtils.AddressInfo(vIpInfo(0), vIpInfo(1))
    End Function
    Public Function LocalAddressInfoFromTCPClient(ByVal theClient As TcpClient) As winTCPIPUtils.AddressInfo
        ' Use reflection ... Ugly as hell but works for me ... 
        Dim mySocketPI As Reflection.PropertyInfo
        Dim mySocket As System.Net.Sockets.Socket
        mySocketPI = theClient.GetStream().GetType.GetProperty( _
            "Socket", _
            Reflection.BindingFlags.Instance Or _
            Reflection.BindingFlags.NonPublic _
        )
        mySocket = mySocketPI.GetValue( _
                        theClient.GetStream(), _
                        Nothing)
        ' Now we should be able to query the socket object for 
        '   the port number ...
        Dim vAdr As System.Net.EndPoint
        vAdr = mySocket.LocalEndPoint()

        ' Same "address:port" split as for the remote endpoint.
        Dim vIpInfo As String() = vAdr.ToString().Split(New Char() {":"c})
        Return New winTCPIPUtils.AddressInfo(vIpInfo(0), vIpInfo(1))
    End Function
End Module
