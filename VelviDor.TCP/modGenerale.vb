' Shared state and helpers for the TCP server: the command and localization datasets, the server
' version string and the message separator. TagComando and TagValore split a framed message of the
' form "%$name=value" followed by the separator into its tag and its value. Both return Nothing
' unless the buffer ends with the separator and starts with "%$". LocalIp and MacAddress query the
' WMI Win32_NetworkAdapterConfiguration class to find an adapter address and its MAC.
Imports System.Net.Sockets
Imports System.Management

Module modGenerale
    Public pDsComandiTCP As FenroDor.TcpUdt.DsTcpUdtComandi
    Public pDsLocalize As FenroDor.Localize.DsLocalize
    Public Const pcstVersioneServerTCP As String = "01.00.01"

    ''' <summary>
    ''' Declared as a field rather than a constant, so it can be reassigned at runtime; both parsers
    ''' read its current value and length.
    ''' </summary>
    Public pcstSeparatoreMessaggi As String = "[%$&]"

    Function TagComando(ByVal strBuffer As String) As String
        Dim intPos As Integer

        ' Example: "%$USER=abc[%$&]" is stripped to "%$USER=abc", InStr finds "=" at position 7,
        ' and the result is "%$USER=" with the equals sign kept.
        If Right(strBuffer, pcstSeparatoreMessaggi.Length) = pcstSeparatoreMessaggi Then
            strBuffer = Left(strBuffer, strBuffer.Length - pcstSeparatoreMessaggi.Length)
        Else
            Return Nothing
        End If

        If Left(strBuffer, 2) = "%$" Then
            intPos = InStr(strBuffer, "=")
            If intPos = 0 Then
                ' With no "=", the whole stripped buffer is returned, so "%$PING[%$&]" gives
                ' "%$PING" here and also from TagValore.
                Return strBuffer
            Else
                Return Left(strBuffer, intPos)
            End If
        Else
            Return Nothing
        End If

    End Function

    Public Function TagValore(ByVal strBuffer As String) As String
        Dim intPos As Integer

        If Right(strBuffer, pcstSeparatoreMessaggi.Length) = pcstSeparatoreMessaggi Then
            strBuffer = Left(strBuffer, strBuffer.Length - pcstSeparatoreMessaggi.Length)
        Else
            Return Nothing
        End If

        If Left(strBuffer, 2) = "%$" Then
            intPos = InStr(strBuffer, "=")
            If intPos = 0 Then
                Return strBuffer
            Else
                ' Mid takes everything after the first "=", so later "=" characters stay part of
                ' the value.
                Return Mid(strBuffer, intPos + 1)
            End If
        Else
            Return Nothing
        End If

    End Function

    Public Function LocalIp() As String
        Dim TheOutput As ManagementObjectCollection
        Dim TheSearcher As ManagementObjectSearcher = New ManagementObjectSearcher("Select IPAddress From Win32_NetworkAdapterConfiguration")
        TheOutput = TheSearcher.Get()
        ' Stays empty when no adapter reports an IPAddress array.
        LocalIp = String.Empty
        For Each Outpt As ManagementObject In TheOutput
            If Not Outpt.Item("IPAddress") Is Nothing Then
                Dim vDirecciones As String()
                vDirecciones = Outpt.Item("IPAddress")
                ' Only the first entry of the first adapter, in WMI enumeration order, is used.
                LocalIp = vDirecciones(0)
                Exit For
            End If
        Next
    End Function

    Public Function MacAddress(ByVal Ip As String) As String
        Dim TheOutput As ManagementObjectCollection
        Dim TheSearcher As ManagementObjectSearcher
        TheSearcher = New ManagementObjectSearcher("Select IPAddress, MacAddress From Win32_NetworkAdapterConfiguration")
        TheOutput = TheSearcher.Get
        MacAddress = String.Empty
        For Each Outp As ManagementObject In TheOutput
            If Not Outp.Item("IPAddress") Is Nothing Then
                Dim vDirecciones As String()
                vDirecciones = Outp.Item("IPAddress")
                ' Only each adapter's first address is compared, as an exact string match; no
                ' match leaves the result empty.
                If vDirecciones(0) = Ip Then
                    MacAddress = Outp.Item("MacAddress").ToString
                    Exit For
                End If
            End If
        Next
    End Function

End Module
