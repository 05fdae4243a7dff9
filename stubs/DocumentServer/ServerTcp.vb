' Stand-in for the document server: the TCP listener and the control commands that go to every connected client.
Imports System.Net
Imports System.Net.Sockets

Public Class ServerTcp
    Private mListener As TcpListener
    Private mConnessioni As New List(Of ConnessioneTcp)
    Private mstrDocumenti As String
    Public ReadOnly Property NomeServer As String
    ''' <summary>
    ''' Set by "rifiuta": every user is refused from then on.
    ''' </summary>
    Public Property RifiutaUtenti As Boolean

    Public Sub New(ByVal PortaTcp As Integer, ByVal Documenti As String, ByVal Nome As String)
        mListener = New TcpListener(IPAddress.Loopback, PortaTcp)
        mstrDocumenti = Documenti
        NomeServer = Nome
    End Sub

    Public Sub Avvia()
        mListener.Start()
        Log("tcp " & mListener.LocalEndpoint.ToString())
        Dim th As New Threading.Thread(AddressOf Accetta) With {.IsBackground = True}
        th.Start()
    End Sub

    Private Sub Accetta()
        Do
            Dim conn As New ConnessioneTcp(Me, mListener.AcceptTcpClient())
            SyncLock mConnessioni
                mConnessioni.Add(conn)
            End SyncLock
            conn.Avvia()
        Loop
    End Sub

    Friend Sub Rimuovi(ByVal conn As ConnessioneTcp)
        SyncLock mConnessioni
            mConnessioni.Remove(conn)
        End SyncLock
    End Sub

    ''' <summary>
    ''' invia FOLDER | messaggio TEXT | vuoto TEXT | licenze TEXT | aggiornamento | rifiuta. A folder
    ''' not rooted is taken under the documents folder.
    ''' </summary>
    Public Sub Comando(ByVal strComando As String, ByVal strArgomento As String)
        Dim comandi As New FenroDor.TcpUdt.DsTcpUdtComandi()
        Dim azione As Action(Of ConnessioneTcp)
        With comandi.ServerToClient.Informa
            Select Case strComando
                Case "invia"
                    Dim strCartella As String = Path.Combine(mstrDocumenti, strArgomento)
                    azione = Sub(c) c.InviaDocumento(strCartella)
                Case "messaggio" : azione = Sub(c) c.InviaAvviso(.MessaggioIstantaneo & strArgomento)
                Case "vuoto" : azione = Sub(c) c.InviaAvviso(.DocumentoVuoto & strArgomento)
                Case "licenze" : azione = Sub(c) c.InviaAvviso(.LicenzeInsufficienti & strArgomento)
                Case "aggiornamento" : azione = Sub(c) c.InviaAvviso(.EseguiAggiornamento)
                Case "rifiuta"
                    RifiutaUtenti = True
                    azione = Sub(c) c.InviaAvviso(.UtenteNonAccettato)
                Case Else
                    Log("comando sconosciuto: " & strComando)
                    Return
            End Select
        End With
        Dim lst As List(Of ConnessioneTcp)
        SyncLock mConnessioni
            lst = mConnessioni.Where(Function(c) c.Accettato).ToList()
        End SyncLock
        If lst.Count = 0 Then Log("nessun client connesso")
        For Each conn As ConnessioneTcp In lst
            conn.Accoda(azione)
        Next
    End Sub
End Class
