' Client side of a text-and-file TCP protocol: it logs in to a document server, answers the
' server's requests, and receives documents as files in the receive folder. Connetti opens the
' socket and CallBackConnection starts the read loop. Each read then passes through
' CallBackDataArrival to ElaboraComando, which acts on the mode held in mAttivita. In text modes
' it splits the bytes into messages on pcstSeparatoreMessaggi; in file modes it writes them raw to
' disk until the announced size is reached. A document arrives as an optional script, an optional
' body and then a header, which NuovoDocumento files away; pages follow one at a time, each
' announced by InfoFile1, while InviaMessaggio sends replies and a 30-second timer pings while
' idle.
Imports System.Net.Sockets
Imports FenroDor

Public Class DcTcp
    Implements IDisposable
    ''' <summary>
    ''' Raised with (False, True) when connecting, reading or sending fails, and with (False, False)
    ''' when the server closes its side. True is reported after UtenteAccettato and the client's
    ''' confirmation, not when the socket first connects.
    ''' </summary>
    Public Event StatoConnessione(ByVal Connesso As Boolean, ByVal Errore As Boolean)
    ''' <summary>
    ''' Both arguments are running byte totals, not kilobytes; raised whenever either counter is
    ''' set.
    ''' </summary>
    Public Event AggiornamentoTraffico(ByVal ByteRicevuti As UInteger, ByVal ByteInviati As UInteger)
    Public Event NotificaMessaggio(ByVal Messaggio As String, ByVal Valore As String)
    Public Event InizioRicezioneDocumento(ByVal IdDocumento As String, ByVal NomeFileIntestazione As String)
    Public Event PaginaRicevuta(ByVal IdDocumento As String, ByVal FilePagina As String)
    ''' <summary>
    ''' DocumentoDuplicato is True when the header already existed in the documents folder, so no
    ''' pages were saved; DocumentoVuoto is True when the server sent DocumentoVuoto during the
    ''' transfer.
    ''' </summary>
    Public Event FineRicezioneDocumento(ByVal IdDocumento As String, ByVal DocumentoDuplicato As Boolean, ByVal DocumentoVuoto As Boolean)
    ''' <summary>
    ''' Declared as the array's upper bound, the buffer holds 8192 bytes, but each read asks for at
    ''' most 8191.
    ''' </summary>
    Private Const mcstREAD_BUFFER_SIZE As Integer = 8191
    Private mTcp As New TcpClient()
    Private mAttivita As New DcTcpAttività()
    Private mbytReadBuffer(mcstREAD_BUFFER_SIZE) As Byte
    ''' <summary>
    ''' Text after the last separator of the previous read, put in front of the next read so that a
    ''' message split across two reads is rebuilt.
    ''' </summary>
    Private mstrIncompleteBuffer As String = Nothing
    Private mstrData As String = Nothing
    Private muintByteRicevuti As UInteger = 0
    Private muintByteInviati As UInteger = 0
    ''' <summary>
    ''' Name and size of the page being received, filled from the InfoFile1 reply.
    ''' </summary>
    Private mInfoFile1 As New TcpUdt.DsTcpUdtInfoFile1
    ''' <summary>
    ''' Names and sizes of the current document's script, body and header, filled from the
    ''' InfoDocumento1 reply; NuovoDocumento later replaces its IdDocumento with the Id read from
    ''' the header.
    ''' </summary>
    Private mInfoDocumento1 As New TcpUdt.DsTcpUdtInfoDocumento1
    ''' <summary>
    ''' Cleared for every document; set only in NuovoDocumento for a document that is not linked, so
    ''' a linked document keeps its pages.
    ''' </summary>
    Private mblnDocumentoDuplicato As Boolean = False
    Private mblnDocumentoVuoto As Boolean = False
    ''' <summary>
    ''' Set through AnnullaRicezioneDcumento; while it is set, each completed page is answered with
    ''' AnnullaOperazione ahead of its acknowledgement. Only RichiestaInvioDocumento and
    ''' FineInvioDocumento clear it.
    ''' </summary>
    Private mblnAnnullaRicezioneDocumento As Boolean = False
#Region "Socket Class Callback"
    ''' <summary>
    ''' Completes the BeginConnect from Connetti. On success the text buffers are cleared and
    ''' reading starts, but StatoConnessione is not raised as connected here; that waits for the
    ''' server's UtenteAccettato.
    ''' </summary>
    Private Sub CallBackConnection(ByVal ar As IAsyncResult)
        Dim isocket As Socket = mTcp.Client
        Try
            If isocket.Connected Then
                isocket.EndConnect(ar)
                mstrData = Nothing
                mstrIncompleteBuffer = Nothing
                ' A transfer cut off by the drop is not resumed: the new session starts idle.
                mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_Idle
                ' Starts the read loop; CallBackDataArrival issues each following read itself.
                mTcp.GetStream.BeginRead(mbytReadBuffer, 0, mcstREAD_BUFFER_SIZE, AddressOf CallBackDataArrival, Nothing)
                tmrPing.Enabled = True
            Else
                tmrPing.Enabled = False
                RaiseEvent StatoConnessione(False, True)
            End If
        Catch
            If mTcp.Client.Connected Then mTcp.Client.Close()
            tmrPing.Enabled = False
            RaiseEvent StatoConnessione(False, True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs once per completed read. A positive count is added to the received total and handed to
    ''' ElaboraComando, and only then is the next read issued, so mbytReadBuffer is not refilled
    ''' while it is still being processed. A count of zero means the server closed its side,
    ''' reported without error; an exception while processing drops the socket and is reported as an
    ''' error.
    ''' </summary>
    Private Sub CallBackDataArrival(ByVal ar As IAsyncResult)
        If mTcp IsNot Nothing Then
            Dim BytesRead As Integer
            Try
                BytesRead = mTcp.GetStream.EndRead(ar)
                If BytesRead > 0 Then
                    Try
                        ' The private setter takes a byte total despite the property name; only
                        ' the getter divides by 1024.
                        KbRicevuti = muintByteRicevuti + CUInt(BytesRead)
                        ElaboraComando(BytesRead)
                        mTcp.GetStream.BeginRead(mbytReadBuffer, 0, mcstREAD_BUFFER_SIZE, AddressOf CallBackDataArrival, Nothing)
                    Catch
                        If mTcp.Client.Connected Then
                            mTcp.Client.Disconnect(True)
                            tmrPing.Enabled = False
                            RaiseEvent StatoConnessione(False, True)
                        End If
                    End Try
                Else
                    tmrPing.Enabled = False
                    RaiseEvent StatoConnessione(False, False)
                End If
            Catch
                tmrPing.Enabled = False
                RaiseEvent StatoConnessione(False, True)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Reports the socket's state after the disconnect, without error; it runs from the Completed
    ''' event or directly from DisconnettiAsync.
    ''' </summary>
    Private Sub CallBackDisconnection(ByVal Sender As Object, ByVal e As System.Net.Sockets.SocketAsyncEventArgs)
        RaiseEvent StatoConnessione(CType(e.UserToken, Socket).Connected, False)
    End Sub
#End Region
#Region "Protocollo Tcp"
    ''' <summary>
    ''' Handles one read according to the current mode. The four file modes append the raw bytes to
    ''' the file the server named and count them in sintCurrent. When the count equals the announced
    ''' size exactly, the file is complete, the counter returns to zero, and either the next file is
    ''' requested or the client goes idle. Every byte of a read taken in a file mode goes into that
    ''' file, so the server must send nothing past a file's end until it is acknowledged. All other
    ''' modes treat the bytes as ASCII messages.
    ''' </summary>
    Private Sub ElaboraComando(ByVal BytesRead As Integer)
        ' Bytes of the current file received so far, kept across reads by Static (one counter per
        ' instance). At 0 the file is opened with Create, truncating any old file of that name;
        ' otherwise with Append. Example: a 20000-byte page read as 8191, 8191 and 3618 bytes
        ' reaches 20000 on the third read.
        Static sintCurrent As Integer
        If mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneInCorso Then
            ' For a duplicate document the page bytes are still counted and acknowledged, but
            ' nothing is written and no PaginaRicevuta is raised.
            If Not mblnDocumentoDuplicato Then
                ' NomeFileLocale keeps only the file-name part of the server's name, so the file
                ' is written directly in the receive folder.
                Using f As New System.IO.FileStream(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoFile1.Nome), IIf(sintCurrent > 0, IO.FileMode.Append, IO.FileMode.Create), System.IO.FileAccess.Write)
                f.Write(mbytReadBuffer, 0, BytesRead)
                End Using
            End If
            sintCurrent += BytesRead
            If sintCurrent = mInfoFile1.Dimensione Then
                sintCurrent = 0
                If Not mblnDocumentoDuplicato Then
                    ' GetTempFileName creates an empty file in the temp folder. Only its name is
                    ' reused here, plus the page's own extension, to give a unique name:
                    ' "tmp1A2B.tmp" with "page.pdf" gives "tmp1A2B.tmp.pdf". The empty file is then deleted.
                    Dim strTempFileName As String = System.IO.Path.GetTempFileName
                    Dim strNewFileName As String = My.ApplicationSettings.DirectoryRicezione & "\" & System.IO.Path.GetFileName(strTempFileName) & System.IO.Path.GetExtension(mInfoFile1.Nome)
                    IO.File.Delete(strTempFileName)
                    ' Renaming to the unique name means a later page with the same server name
                    ' starts a new file instead of overwriting this one.
                    IO.File.Move(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoFile1.Nome), strNewFileName)
                    RaiseEvent PaginaRicevuta(mInfoDocumento1.IdDocumento, strNewFileName)
                End If
                ' A cancel request goes out with the page acknowledgement: AnnullaOperazione is
                ' sent first, then the usual FileRicevutoCorrettamente.
                If mblnAnnullaRicezioneDocumento Then
                    InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.AnnullaOperazione)
                End If
                InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.FileRicevutoCorrettamente)
                mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_Idle
            End If
        ElseIf mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileScriptDocumentoInCorso Then
            Using f As New System.IO.FileStream(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoDocumento1.NomeScript), IIf(sintCurrent > 0, IO.FileMode.Append, IO.FileMode.Create), System.IO.FileAccess.Write)
            f.Write(mbytReadBuffer, 0, BytesRead)
            End Using
            sintCurrent += BytesRead
            If sintCurrent = mInfoDocumento1.DimensioneScript Then
                sintCurrent = 0
                InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.FileRicevutoCorrettamente)
                ' With a body the order is script, body, header; without one it is script, then
                ' header.
                If mInfoDocumento1.NomeCorpo <> Nothing Then
                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileCorpoDocumentoInCorso
                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiCorpo)
                Else
                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileIntestazioneDocumentoInCorso
                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiIntestazione)
                End If
            End If
        ElseIf mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileCorpoDocumentoInCorso Then
            Using f As New System.IO.FileStream(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo), IIf(sintCurrent > 0, IO.FileMode.Append, IO.FileMode.Create), System.IO.FileAccess.Write)
            f.Write(mbytReadBuffer, 0, BytesRead)
            End Using
            sintCurrent += BytesRead
            If sintCurrent = mInfoDocumento1.DimensioneCorpo Then
                sintCurrent = 0
                InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.FileRicevutoCorrettamente)
                mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileIntestazioneDocumentoInCorso
                InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiIntestazione)
            End If
        ElseIf mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileIntestazioneDocumentoInCorso Then
            ' Only the header step recreates the receive folder; the other file steps rely on the
            ' constructor having created it.
            If Not IO.Directory.Exists(My.ApplicationSettings.DirectoryRicezione) Then System.IO.Directory.CreateDirectory(My.ApplicationSettings.DirectoryRicezione)
            Using f As New System.IO.FileStream(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione), IIf(sintCurrent > 0, IO.FileMode.Append, IO.FileMode.Create), System.IO.FileAccess.Write)
            f.Write(mbytReadBuffer, 0, BytesRead)
            End Using
            sintCurrent += BytesRead
            If sintCurrent = mInfoDocumento1.DimensioneIntestazione Then
                sintCurrent = 0
                ' NuovoDocumento runs before the acknowledgement, so the duplicate flag is already
                ' settled when the acknowledgement lets the server continue.
                NuovoDocumento()
                InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.FileRicevutoCorrettamente)
                mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_Idle
            End If
        Else
            Dim stmpBuffer As String
            ' Text mode. The bytes are decoded as ASCII, joined to the saved tail and split on the
            ' separator. Every piece except the last is a complete message; the last is whatever
            ' followed the final separator. Example with separator "|": tail "AB" plus read
            ' "C|D|E" gives "ABC|D|E", so "ABC|" and "D|" are handled and "E" is kept; a read
            ' ending in "|" leaves an empty tail.
            stmpBuffer = System.Text.Encoding.ASCII.GetString(mbytReadBuffer, 0, BytesRead)
            mstrData = mstrIncompleteBuffer & stmpBuffer
            mstrIncompleteBuffer = Nothing
            Dim arMessaggi() As String = mstrData.Split(New String(0) {pcstSeparatoreMessaggi}, StringSplitOptions.None)

            For intCN As Integer = 0 To arMessaggi.Length - 1
                ' An empty string compares equal to Nothing here, so empty pieces take the Else
                ' branch. The last piece is always visited last, so the tail left after the loop
                ' is always the final piece.
                If arMessaggi(intCN) <> Nothing Then
                    If intCN < UBound(arMessaggi) Then
                        arMessaggi(intCN) &= pcstSeparatoreMessaggi
                        ' While waiting for InfoDocumento1, messages are accumulated in
                        ' mInfoDocumento1.Buffer and the whole accumulation is tested; no message
                        ' in this mode is dispatched as a command.
                        If mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_AttendoInfoDocumento1DaRicevere Then
                            mInfoDocumento1.Buffer &= arMessaggi(intCN)
                            If TagComando(mInfoDocumento1.Buffer) = pDsComandiTCP.ServerToClient.Risposte.InfoDocumento1 Then
                                Dim strTagValue As String = TagValore(mInfoDocumento1.Buffer)

                                'La sequena di valori è già stata verificata in ricezione
                                'quindi possiamo farne la conversione senza pensarci
                                mInfoDocumento1.ConvertiDaStringa(strTagValue)
                                mInfoDocumento1.Buffer = Nothing
                                sintCurrent = 0
                                ' Chooses the document's first file: the script if named, else the
                                ' body, else just the header. sintCurrent was cleared just before,
                                ' so the first chunk creates a fresh file.
                                If mInfoDocumento1.NomeScript <> Nothing Then
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileScriptDocumentoInCorso
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiScript)
                                ElseIf mInfoDocumento1.NomeCorpo <> Nothing Then
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileCorpoDocumentoInCorso
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiCorpo)
                                Else
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneFileIntestazioneDocumentoInCorso
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiIntestazione)
                                End If
                            End If
                        ElseIf mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_AttendoInfoFile1DaRicevere Then
                            ' In this mode every message other than InfoFile1 is ignored.
                            If TagComando(arMessaggi(intCN)) = pDsComandiTCP.ServerToClient.Risposte.InfoFile1 Then
                                Dim strTagValue As String = TagValore(arMessaggi(intCN))

                                'La sequena di valori è già stata verificata in ricezione
                                'quindi possiamo farne la conversione senza pensarci
                                mInfoFile1.ConvertiDaStringa(strTagValue)
                                sintCurrent = 0
                                mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_RicezioneInCorso
                                InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InviamiFile)
                            End If
                        Else
                            Dim strComando As String = TagComando(arMessaggi(intCN))
                            Select Case strComando
                                ' Ends a document. It reports the Id (as NuovoDocumento replaced
                                ' it from the header) with the duplicate and empty flags, then
                                ' clears the cancel request.
                                Case pDsComandiTCP.ServerToClient.Informa.FineInvioDocumento
                                    Dim sIdDocumento As String
                                    If mInfoDocumento1 IsNot Nothing Then
                                        sIdDocumento = mInfoDocumento1.IdDocumento
                                    Else
                                        sIdDocumento = String.Empty
                                    End If
                                    RaiseEvent FineRicezioneDocumento(sIdDocumento, mblnDocumentoDuplicato, mblnDocumentoVuoto)
                                    mblnAnnullaRicezioneDocumento = False
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_Idle
                                Case pDsComandiTCP.ServerToClient.Richieste.Utente
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_InvioUtente
                                    Dim strUtente As String = My.ApplicationSettings.DcSettings.Utente
                                    ' Without a configured user, the reply is the machine name and
                                    ' account name joined by a space, for example "PC01 user1".
                                    If strUtente = String.Empty Then strUtente = System.Environment.MachineName & " " & System.Environment.UserName
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Risposte.Utente & strUtente)
                                Case pDsComandiTCP.ServerToClient.Richieste.MacAddress
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_InvioMacAddress
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Risposte.MacAddress & MacAddress(LocalIp()))
                                Case pDsComandiTCP.ServerToClient.Richieste.Licenza
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_InvioLicenza
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Risposte.Licenza & My.ApplicationSettings.DcSettings.Licenza.ToString)
                                Case pDsComandiTCP.ServerToClient.Richieste.Versione
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_InvioVersione
                                    ' The reply carries pcstVersioneServerTCP; the application's
                                    ' own version is sent separately after UtenteAccettato.
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Risposte.Versione & pcstVersioneServerTCP)
                                Case pDsComandiTCP.ServerToClient.Informa.LicenzeInsufficienti
                                    ' A refusal closes the connection through DisconnettiAsync,
                                    ' which reports the new state, and the refusal is passed on as
                                    ' a notification.
                                    If mTcp.Client.Connected Then
                                        DisconnettiAsync()
                                    End If
                                    RaiseEvent NotificaMessaggio(strComando, String.Empty)
                                Case pDsComandiTCP.ServerToClient.Informa.UtenteNonAccettato
                                    If mTcp.Client.Connected Then
                                        DisconnettiAsync()
                                    End If
                                    RaiseEvent NotificaMessaggio(strComando, String.Empty)
                                Case pDsComandiTCP.ServerToClient.Informa.UtenteAccettato
                                    'Invia al server i suoi dati
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_InvioConfermaConnessione
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.VersioneClient & My.Application.Info.Version.ToString)
                                    ' CInt on a Boolean gives -1 for True and 0 for False, so
                                    ' these settings go out as "-1" or "0". Once
                                    ' ConfermoConnessione is sent, connected is reported and the
                                    ' mode returns to Idle, so pings may run.
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.InviaDocumento & CInt(My.ApplicationSettings.DcSettings.InviaDocumento).ToString)
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.EmulaFronteRetro & CInt(My.ApplicationSettings.DcSettings.EmulaFronteRetro).ToString)
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.ConfermoConnessione)
                                    RaiseEvent StatoConnessione(mTcp.Client.Connected, False)
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_Idle
                                Case pDsComandiTCP.ServerToClient.Informa.NomeServer
                                    mstrNomeServer = TagValore(arMessaggi(intCN))

                                Case pDsComandiTCP.ServerToClient.Richieste.RichiestaInvioDocumento
                                    ' The mode leaves Idle before the request is sent, so the ping
                                    ' timer, which sends only while Idle, stays quiet. The
                                    ' per-document flags are reset here for every new document.
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_ChiedoInfoDocumento1DaRicevere
                                    mInfoDocumento1.Buffer = Nothing
                                    mblnAnnullaRicezioneDocumento = False
                                    mblnDocumentoVuoto = False
                                    mblnDocumentoDuplicato = False
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InfoDocumento1DaRicevere)
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_AttendoInfoDocumento1DaRicevere
                                Case pDsComandiTCP.ServerToClient.Richieste.RichiestaInvioFile
                                    ' mInfoFile1 is not cleared; the InfoFile1 reply overwrites
                                    ' it.
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_ChiedoInfoFile1DaRicevere
                                    InviaMessaggio(pDsComandiTCP.ClientToServer.Richieste.InfoFile1DaRicevere)
                                    mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_AttendoInfoFile1DaRicevere
                                Case pDsComandiTCP.ServerToClient.Informa.DocumentoVuoto
                                    ' The flag is only reported in FineRicezioneDocumento;
                                    ' reception goes on normally.
                                    mblnDocumentoVuoto = True
                                    RaiseEvent NotificaMessaggio(strComando, TagValore(arMessaggi(intCN)))
                                Case Else
                                    RaiseEvent NotificaMessaggio(strComando, TagValore(arMessaggi(intCN)))
                            End Select
                        End If
                    Else
                        mstrIncompleteBuffer = arMessaggi(intCN)
                    End If
                Else
                    mstrIncompleteBuffer = arMessaggi(intCN)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reduces a name from the server to its last path part: "a\b\head.ini" gives "head.ini", a
    ''' bare "." or ".." gives an empty string, and Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function NomeFileLocale(ByVal Nome As String) As String
        If Nome Is Nothing Then Return Nothing
        Dim strNome As String = System.IO.Path.GetFileName(Nome)
        If strNome = "." OrElse strNome = ".." Then Return String.Empty
        Return strNome
    End Function
    ''' <summary>
    ''' Sends one message plus the separator and adds its character count to the sent total.
    ''' Failures are not thrown to the caller: they stop the ping timer and report the connection
    ''' lost with an error.
    ''' </summary>
    Private Sub InviaMessaggio(ByVal data As String)
        Try
            ' A new writer on each call, flushed but not disposed, since disposing a StreamWriter
            ' also closes the network stream beneath it.
            Dim strmWriter As New IO.StreamWriter(mTcp.GetStream)
            strmWriter.Write(data & pcstSeparatoreMessaggi)
            strmWriter.Flush()
            KbInviati = muintByteInviati + CUInt(data.Length + pcstSeparatoreMessaggi.Length)
        Catch
            tmrPing.Enabled = False
            RaiseEvent StatoConnessione(False, True)
        End Try
    End Sub
#End Region
#Region "Proprieta'"
    ''' <summary>
    ''' Returns kilobytes: the byte total divided by 1024 as floating point, then converted to
    ''' UInteger rounding to nearest with ties to even. So 1536 bytes reads as 2, and 2560 bytes
    ''' also reads as 2.
    ''' </summary>
    Public Property KbRicevuti() As UInteger
        Get
            Return muintByteRicevuti / 1024
        End Get
        Private Set(ByVal Value As UInteger)
            muintByteRicevuti = Value
            RaiseEvent AggiornamentoTraffico(muintByteRicevuti, muintByteInviati)
        End Set
    End Property
    ''' <summary>
    ''' Same rounding as KbRicevuti, applied to the characters written by InviaMessaggio.
    ''' </summary>
    Public Property KbInviati() As UInteger
        Get
            Return muintByteInviati / 1024
        End Get
        Private Set(ByVal Value As UInteger)
            muintByteInviati = Value
            RaiseEvent AggiornamentoTraffico(muintByteRicevuti, muintByteInviati)
        End Set
    End Property
#End Region
#Region "Connessione e disconnessione Tcp"
    ''' <summary>
    ''' Each call replaces the TcpClient, so every attempt starts from a fresh socket. The connect
    ''' is given up to 5000 ms; if it has not completed by then, failure is reported, and on
    ''' completion CallBackConnection takes over.
    ''' </summary>
    Public Sub Connetti()
        mTcp = New TcpClient()
        IndirizzoRemoto = My.ApplicationSettings.DcSettings.IndirizzoRemoto
        PortaRemota = My.ApplicationSettings.DcSettings.PortaRemota
        Try
            Dim arAsyncConnect As IAsyncResult = mTcp.BeginConnect(IndirizzoRemoto, PortaRemota, AddressOf CallBackConnection, Nothing)
            If Not arAsyncConnect.AsyncWaitHandle.WaitOne(5000, False) Then
                tmrPing.Enabled = False
                RaiseEvent StatoConnessione(False, True)
            End If
        Catch
            tmrPing.Enabled = False
            RaiseEvent StatoConnessione(False, True)
        End Try
    End Sub
    ''' <summary>
    ''' Sends Arrivederci before closing, and does nothing when the socket is not connected.
    ''' </summary>
    Public Function Disconnetti() As Boolean
        If mTcp.Client.Connected Then
            InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.Arrivederci)
            DisconnettiAsync()
        End If
    End Function
    Private Function DisconnettiAsync() As Boolean
        Dim eClient As New SocketAsyncEventArgs
        eClient.UserToken = mTcp.Client
        ' DisconnectReuseSocket lets the same socket be connected again after the disconnect.
        eClient.DisconnectReuseSocket = True
        AddHandler eClient.Completed, AddressOf CallBackDisconnection
        ' Completed is not raised when the disconnect ends at once.
        If Not mTcp.Client.DisconnectAsync(eClient) Then CallBackDisconnection(mTcp.Client, eClient)
    End Function
#End Region
    ''' <summary>
    ''' The server's name from ISC_NOMESERVER, and the address and port of the last Connetti.
    ''' </summary>
    Public ReadOnly Property NomeServer() As String
        Get
            Return mstrNomeServer
        End Get
    End Property
    Private mstrNomeServer As String = String.Empty
    Public Property IndirizzoRemoto() As String = String.Empty
    Public Property PortaRemota() As Integer
    ''' <summary>
    ''' Stops the ping timer before closing the client.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        tmrPing.Dispose()
        mTcp.Close()
    End Sub
    ''' <summary>
    ''' Port of the remote end as TcpIPUTILs reports it, returned as text.
    ''' </summary>
    Public Overloads ReadOnly Property Porta() As String
        Get
            Return TcpIPUTILs.RemoteAddressInfoFromTCPClient(mTcp).Port
        End Get
    End Property
    Public Overloads ReadOnly Property Connesso() As Boolean
        Get
            Return mTcp.Client.Connected
        End Get
    End Property
    ''' <summary>
    ''' Can only be raised: the setter ORs the new value into the flag, so assigning False after
    ''' True leaves it True until a document request or FineInvioDocumento clears it.
    ''' </summary>
    Public Overloads Property AnnullaRicezioneDcumento() As Boolean
        Get
            Return mblnAnnullaRicezioneDocumento
        End Get
        Set(ByVal value As Boolean)
            mblnAnnullaRicezioneDocumento = mblnAnnullaRicezioneDocumento Or value
        End Set
    End Property
    ''' <summary>
    ''' Sets up pDsComandiTCP, which every message comparison uses, and a ping timer with a 30000 ms
    ''' interval that stays disabled until a connection succeeds. It then empties the receive folder
    ''' of leftover files (subfolders are kept), or creates the folder.
    ''' </summary>
    Public Sub New()
        pDsComandiTCP = New TcpUdt.DsTcpUdtComandi
        pDsLocalize = New Localize.DsLocalize
        tmrPing = New System.Timers.Timer(30000)
        If System.IO.Directory.Exists(My.ApplicationSettings.DirectoryRicezione) Then
            For Each fFile As IO.FileInfo In My.Computer.FileSystem.GetDirectoryInfo(My.ApplicationSettings.DirectoryRicezione).GetFiles()
                fFile.Delete()
            Next
        Else
            System.IO.Directory.CreateDirectory(My.ApplicationSettings.DirectoryRicezione)
        End If
        If Not System.IO.Directory.Exists(My.ApplicationSettings.DirectoryCorpi) Then System.IO.Directory.CreateDirectory(My.ApplicationSettings.DirectoryCorpi)
    End Sub
#Region "Ping"
    ''' <summary>
    ''' Enabled when CallBackConnection succeeds; the failure paths disable it again.
    ''' </summary>
    Friend WithEvents tmrPing As System.Timers.Timer
    ''' <summary>
    ''' Files a document once its header is complete. The header moves from the receive folder to
    ''' the documents folder, and the body and script move to the bodies folder unless a file of
    ''' that name is already there. A linked document is moved only when its header is new, and its
    ''' duplicate flag stays clear. For any other document, an existing header in the documents
    ''' folder marks it duplicate and nothing is moved.
    ''' </summary>
    Private Sub NuovoDocumento()
        If mInfoDocumento1.Collegato Then
            'In caso di pagina aggiuntiva devo salvare l'intestazione,
            'il corpo e lo script.
            If System.IO.File.Exists(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione)) Then
                If Not System.IO.File.Exists(My.ApplicationSettings.DirectoryDocumenti() & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione)) Then
                    If System.IO.File.Exists(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo)) AndAlso Not System.IO.File.Exists(My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo)) Then
                        System.IO.File.Move(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo), My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo))
                    End If
                    If System.IO.File.Exists(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeScript)) AndAlso Not System.IO.File.Exists(My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeScript)) Then System.IO.File.Move(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeScript), My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeScript))
                    System.IO.File.Move(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione), My.ApplicationSettings.DirectoryDocumenti() & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione))

                End If
            End If
        Else
            If System.IO.File.Exists(My.ApplicationSettings.DirectoryRicezione & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione)) Then
                ' Duplicate means a header of the same name is already in the documents folder;
                ' the pages that follow are then counted but not saved.
                mblnDocumentoDuplicato = System.IO.File.Exists(My.ApplicationSettings.DirectoryDocumenti & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione))
                If Not mblnDocumentoDuplicato Then
                    If System.IO.File.Exists(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo)) AndAlso Not System.IO.File.Exists(My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo)) Then System.IO.File.Move(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo), My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeCorpo))
                    If System.IO.File.Exists(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeScript)) AndAlso Not System.IO.File.Exists(My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeScript)) Then System.IO.File.Move(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeScript), My.ApplicationSettings.DirectoryCorpi & "\" & NomeFileLocale(mInfoDocumento1.NomeScript))
                    System.IO.File.Move(My.ApplicationSettings.DirectoryRicezione() & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione), My.ApplicationSettings.DirectoryDocumenti() & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione))
                    ' The moved header is read as an INI file; a folder named after its
                    ' Proprieta/Id is created under the documents folder before
                    ' InizioRicezioneDocumento is raised.
                    Dim dsFileIni As New DsNetFileIni.DsFileIni()
                    '
                    '   Se il documento e' collegato ad altri, li aggiungo nel
                    '   file ini
                    '
                    Dim strPathDestinationIni As String = My.ApplicationSettings.DirectoryDocumenti() & "\" & NomeFileLocale(mInfoDocumento1.NomeIntestazione)
                    ' NumeroCollegati defaults to 0, so a header without it gets no Percorso
                    ' entries.
                    Dim intNumeroCollegati As Integer = dsFileIni.ReadIniNumber(strPathDestinationIni, "Collegati", "NumeroCollegati", 0)
                    Dim intCNCollegati As Integer
                    With mInfoDocumento1
                        ' The Id from the header replaces the one received in InfoDocumento1;
                        ' PaginaRicevuta and FineRicezioneDocumento report this value from here
                        ' on.
                        .IdDocumento = dsFileIni.ReadIniString(strPathDestinationIni, "Proprieta", "Id", "", 255)
                        .DirectoryDocumento = My.ApplicationSettings.DirectoryDocumenti & "\" & NomeFileLocale(.IdDocumento)
                        If Not System.IO.Directory.Exists(.DirectoryDocumento) Then System.IO.Directory.CreateDirectory(.DirectoryDocumento)
                        For intCNCollegati = 0 To intNumeroCollegati - 1
                            ' Example: NumeroCollegati 2 writes Percorso0 and Percorso1 in
                            ' Collegati, both set to the documents folder path.
                            dsFileIni.WriteIniString(strPathDestinationIni, "Collegati", "Percorso" & intCNCollegati.ToString, My.ApplicationSettings.DirectoryDocumenti)
                        Next
                        RaiseEvent InizioRicezioneDocumento(.IdDocumento, .NomeIntestazione)
                    End With
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each 30-second tick sends Ping only while the mode is Idle, so nothing is sent during a
    ''' transfer or a pending request.
    ''' </summary>
    Private Sub tmrPing_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrPing.Elapsed
        If mAttivita.Codice = DcTcpAttività.enmDcTcpConnessioneAttivita.dctca_Idle Then
            Try
                InviaMessaggio(pDsComandiTCP.ClientToServer.Informa.Ping)
            Catch
                DisconnettiAsync()
            End Try
        End If
    End Sub
#End Region
End Class
