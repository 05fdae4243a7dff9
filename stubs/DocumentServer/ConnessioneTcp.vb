' Stand-in for the document server: one client's connection, run as notes/tcp-protocol.md says (the server leads;
' files go as raw bytes only when the client asks for them).
Imports System.Collections.Concurrent
Imports System.Net.Sockets
Imports System.Text
Imports FenroDor.TcpUdt

Public Class ConnessioneTcp
    Private Const mcstSeparatore As String = "[%$&]"
    Private Const mintAttesaMassima As Integer = 60000
    Private mServer As ServerTcp
    Private mClient As TcpClient
    Private mStream As NetworkStream
    Private mMessaggi As New BlockingCollection(Of String)
    ' The exchanges run one at a time in the order given, so a notice never falls inside a
    ' file's raw bytes.
    Private mAzioni As New BlockingCollection(Of Action(Of ConnessioneTcp))
    Private mComandi As New DsTcpUdtComandi()
    Private mblnAnnullato As Boolean
    Public Property Accettato As Boolean

    Public Sub New(ByVal Server As ServerTcp, ByVal Client As TcpClient)
        mServer = Server
        mClient = Client
        mStream = Client.GetStream()
    End Sub

    Public Sub Avvia()
        Log("connesso " & mClient.Client.RemoteEndPoint.ToString())
        Dim th As New Threading.Thread(AddressOf Leggi) With {.IsBackground = True}
        th.Start()
        Accoda(AddressOf Handshake)
        Dim thAzioni As New Threading.Thread(AddressOf Esegui) With {.IsBackground = True}
        thAzioni.Start()
    End Sub

    Private Sub Leggi()
        Dim buffer(8191) As Byte
        Dim strResto As String = String.Empty
        Try
            Do
                Dim intLetti As Integer = mStream.Read(buffer, 0, buffer.Length)
                If intLetti = 0 Then Exit Do
                Dim parti As String() = (strResto & Encoding.UTF8.GetString(buffer, 0, intLetti)).Split(mcstSeparatore)
                For i As Integer = 0 To parti.Length - 2
                    Log("< " & parti(i))
                    mMessaggi.Add(parti(i))
                Next
                strResto = parti(parti.Length - 1)
            Loop
        Catch ex As Exception
        End Try
        Log("disconnesso")
        Accettato = False
        mMessaggi.CompleteAdding()
        mAzioni.CompleteAdding()
        mServer.Rimuovi(Me)
        mClient.Close()
    End Sub

    Public Sub Accoda(ByVal azione As Action(Of ConnessioneTcp))
        Try
            mAzioni.Add(azione)
        Catch ex As InvalidOperationException
            ' The client has gone.
        End Try
    End Sub

    Private Sub Esegui()
        For Each azione As Action(Of ConnessioneTcp) In mAzioni.GetConsumingEnumerable()
            Try
                azione(Me)
            Catch ex As Exception
                Log("errore: " & ex.Message)
            End Try
        Next
    End Sub

    Private Sub Invia(ByVal Messaggio As String)
        Log("> " & Messaggio)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(Messaggio & mcstSeparatore)
        mStream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Sub InviaFile(ByVal File As FileInfo)
        Log("> [" & File.Name & " " & File.Length & " byte]")
        Dim bytes As Byte() = IO.File.ReadAllBytes(File.FullName)
        mStream.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>
    ''' Waits for the client's message with this tag (the text up to and including "=") and
    ''' returns its value. Pings are passed over; a cancel is remembered.
    ''' </summary>
    Private Function Attendi(ByVal Tag As String) As String
        Do
            Dim strMessaggio As String = Nothing
            If Not mMessaggi.TryTake(strMessaggio, mintAttesaMassima) Then Throw New TimeoutException("atteso " & Tag)
            If strMessaggio = mComandi.ClientToServer.Informa.AnnullaOperazione Then mblnAnnullato = True
            Dim intPos As Integer = strMessaggio.IndexOf("="c)
            Dim strTag As String = If(intPos < 0, strMessaggio, strMessaggio.Substring(0, intPos + 1))
            If strTag = Tag Then Return If(intPos < 0, String.Empty, strMessaggio.Substring(intPos + 1))
        Loop
    End Function

    Private Sub Handshake(ByVal c As ConnessioneTcp)
        With mComandi
            Invia(.ServerToClient.Richieste.Utente)
            Dim strUtente As String = Attendi(.ClientToServer.Risposte.Utente)
            Invia(.ServerToClient.Richieste.MacAddress)
            Dim strMac As String = Attendi(.ClientToServer.Risposte.MacAddress)
            Invia(.ServerToClient.Richieste.Licenza)
            Dim strLicenza As String = Attendi(.ClientToServer.Risposte.Licenza)
            Invia(.ServerToClient.Richieste.Versione)
            Attendi(.ClientToServer.Risposte.Versione)
            If mServer.RifiutaUtenti Then
                Invia(.ServerToClient.Informa.UtenteNonAccettato)
                Return
            End If
            ' The name goes first, so the client knows it when it reports the connection.
            Invia(.ServerToClient.Informa.NomeServer & mServer.NomeServer)
            Invia(.ServerToClient.Informa.UtenteAccettato)
            Attendi(.ClientToServer.Informa.ConfermoConnessione)
            Accettato = True
            Log("utente accettato: " & strUtente & " " & strMac & " " & strLicenza)
        End With
    End Sub

    Public Sub InviaAvviso(ByVal Messaggio As String)
        Invia(Messaggio)
    End Sub

    ''' <summary>
    ''' The folder holds one header *.dsa, pages *.vds / *.dpg (sent in name order), an optional
    ''' script *.htm / *.html and an optional body (any other file). With no page the document is
    ''' reported empty.
    ''' </summary>
    Public Sub InviaDocumento(ByVal Cartella As String)
        Dim files As FileInfo() = New DirectoryInfo(Cartella).GetFiles().OrderBy(Function(f) f.Name, StringComparer.Ordinal).ToArray()
        Dim Estensione = Function(f As FileInfo) f.Extension.ToLowerInvariant()
        Dim fIntestazione As FileInfo = files.Single(Function(f) Estensione(f) = ".dsa")
        Dim pagine As FileInfo() = files.Where(Function(f) Estensione(f) = ".vds" OrElse Estensione(f) = ".dpg").ToArray()
        Dim fScript As FileInfo = files.FirstOrDefault(Function(f) Estensione(f) = ".htm" OrElse Estensione(f) = ".html")
        Dim fCorpo As FileInfo = files.FirstOrDefault(Function(f) f IsNot fIntestazione AndAlso f IsNot fScript AndAlso Not pagine.Contains(f))

        Dim info As New DsTcpUdtInfoDocumento1()
        info.ImpostaIntestazioneDaOggettoFile(fIntestazione)
        If fCorpo IsNot Nothing Then info.ImpostaCorpoDaOggettoFile(fCorpo)
        If fScript IsNot Nothing Then info.ImpostaScriptDaOggettoFile(fScript)
        info.Pagine = pagine.Length
        info.Destinazione = DsTcpUdtInfoDocumento1.enmDsTcpUdtDestinazioneDocumento.dtudd_Anteprima

        Dim ack As String = mComandi.ClientToServer.Informa.FileRicevutoCorrettamente
        With mComandi.ClientToServer.Richieste
            While mMessaggi.TryTake(Nothing)
            End While
            mblnAnnullato = False
            Invia(mComandi.ServerToClient.Richieste.RichiestaInvioDocumento)
            Attendi(.InfoDocumento1DaRicevere)
            Invia(mComandi.ServerToClient.Risposte.InfoDocumento1 & info.ConvertiInStringa())
            If fScript IsNot Nothing Then
                Attendi(.InviamiScript)
                InviaFile(fScript)
                Attendi(ack)
            End If
            If fCorpo IsNot Nothing Then
                Attendi(.InviamiCorpo)
                InviaFile(fCorpo)
                Attendi(ack)
            End If
            Attendi(.InviamiIntestazione)
            InviaFile(fIntestazione)
            Attendi(ack)
            For Each fPagina As FileInfo In pagine
                ' A page every 300 ms, as on the hub, so that a person can cancel.
                Threading.Thread.Sleep(300)
                Invia(mComandi.ServerToClient.Richieste.RichiestaInvioFile)
                Attendi(.InfoFile1DaRicevere)
                Dim infoFile As New DsTcpUdtInfoFile1()
                infoFile.ImpostaDaOggettoFile(fPagina)
                Invia(mComandi.ServerToClient.Risposte.InfoFile1 & infoFile.ConvertiInStringa())
                Attendi(.InviamiFile)
                InviaFile(fPagina)
                Attendi(ack)
                ' A cancel comes before the acknowledgment: the pages left are not sent.
                If mblnAnnullato Then
                    Log("annullato")
                    Exit For
                End If
            Next
            ' A document with no pages is reported empty before its end.
            If pagine.Length = 0 Then Invia(mComandi.ServerToClient.Informa.DocumentoVuoto & fIntestazione.Name)
            Invia(mComandi.ServerToClient.Informa.FineInvioDocumento)
        End With
        Log("documento inviato: " & fIntestazione.Name)
    End Sub
End Class
