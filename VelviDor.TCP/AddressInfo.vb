Namespace winTCPIPUtils
    ''' <summary>
    ''' An endpoint as TcpIPUTILs splits it from "address:port".
    ''' </summary>
    Public Class AddressInfo
        Public ReadOnly Property Address() As String
        Public ReadOnly Property Port() As Integer

        Public Sub New(ByVal Address As String, ByVal Port As Integer)
            Me.Address = Address
            Me.Port = Port
        End Sub
    End Class
End Namespace
