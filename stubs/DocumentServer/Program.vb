' Stand-in for the document server: serves DcTcp's TCP protocol on a loopback port and sends documents made
' from folders of files; a person or a test drives it with control lines on standard input.
Module Program

    ''' <summary>
    ''' DocumentServer --tcp PORT --documenti FOLDER [--nome NAME] [--http PORT [--aggiornamenti FOLDER]]. Port 0 takes a free port; the
    ''' line "tcp 127.0.0.1:PORT" (and "http 127.0.0.1:PORT") tells which. Control lines: see README.
    ''' </summary>
    Function Main(ByVal args As String()) As Integer
        Dim intPortaTcp As Integer = 0
        Dim intPortaHttp As Integer = -1
        Dim strDocumenti As String = Environment.CurrentDirectory
        Dim strNome As String = "DocumentServer"
        Dim strAggiornamenti As String = Nothing
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--tcp" : intPortaTcp = CInt(args(i + 1))
                Case "--http" : intPortaHttp = CInt(args(i + 1))
                Case "--documenti" : strDocumenti = args(i + 1)
                Case "--nome" : strNome = args(i + 1)
                Case "--aggiornamenti" : strAggiornamenti = args(i + 1)
            End Select
        Next

        Dim server As New ServerTcp(intPortaTcp, strDocumenti, strNome)
        server.Avvia()
        Dim web As ServerWeb = Nothing
        If intPortaHttp >= 0 Then web = New ServerWeb(intPortaHttp, strDocumenti, strNome, intPortaTcp) With {.Aggiornamenti = strAggiornamenti} : web.Avvia()

        Do
            Dim strRiga As String = Console.ReadLine()
            ' Without a control input (stdin closed) the server goes on serving.
            If strRiga Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
            strRiga = strRiga.Trim()
            If strRiga = String.Empty Then Continue Do
            Dim intSpazio As Integer = strRiga.IndexOf(" "c)
            Dim strComando As String = If(intSpazio < 0, strRiga, strRiga.Substring(0, intSpazio)).ToLowerInvariant()
            Dim strArgomento As String = If(intSpazio < 0, String.Empty, strRiga.Substring(intSpazio + 1).Trim())
            If strComando = "esci" Then Return 0
            If web IsNot Nothing AndAlso web.Comando(strComando, strArgomento) Then Continue Do
            server.Comando(strComando, strArgomento)
        Loop
    End Function

    Public Sub Log(ByVal Testo As String)
        Console.WriteLine(Testo)
    End Sub

End Module
