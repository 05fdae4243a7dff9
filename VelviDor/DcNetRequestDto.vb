''' <summary>
''' Holds a client's GUID, machine name, preview IP and port, and assigned local IPs, with strings
''' defaulting to empty.
''' </summary>
Public Class DcNetRequestDto
    Public Property ClientGuid As String = String.Empty
    Public Property NomeMacchina As String = String.Empty

    Public Property AnteprimaIP As String = String.Empty
    Public Property AnteprimaPorta As Integer
    Public Property IpLocaliAssegnati As New List(Of IpLocaleDto)

End Class
