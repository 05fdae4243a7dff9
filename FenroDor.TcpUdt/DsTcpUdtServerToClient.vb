' Groups fixed text markers into three read-only catalogs, reached through the Richieste, Risposte
' and Informa properties. Each catalog is a nested class whose properties return constant strings
' beginning with "%$" and a group tag (QSC, ASC or ISC), so a marker's group can be told from its
' text alone. The outer object creates one instance of each catalog when it is built and keeps it
' for its whole lifetime. Nothing changes afterwards, so the properties can be read in any order
' and any number of times.
Imports System

Public Class DsTcpUdtServerToClient

    Public ReadOnly Property Richieste() As DsTcpUdtServerQsc
        Get
            Return mobjRichieste
        End Get
    End Property

    Public ReadOnly Property Risposte() As DsTcpUdtServerAsc
        Get
            Return mobjRisposte
        End Get
    End Property

    Public ReadOnly Property Informa() As DsTcpUdtServerIsc
        Get
            Return mobjInforma
        End Get
    End Property

    ''' <summary>
    ''' These are created inline when the object is built and are never reassigned here, so
    ''' Richieste, Risposte and Informa never return Nothing.
    ''' </summary>
    Private mobjRichieste As New DsTcpUdtServerQsc
    Private mobjRisposte As New DsTcpUdtServerAsc
    Private mobjInforma As New DsTcpUdtServerIsc

    ''' <summary>
    ''' Friend limits construction to this assembly, so outside code can only reach the catalogs
    ''' through an instance created here.
    ''' </summary>
    Friend Sub New()
    End Sub

    ''' <summary>
    ''' All ten markers in this catalog start with "%$QSC_", and none ends with "=".
    ''' </summary>
    Public Class DsTcpUdtServerQsc
        Public ReadOnly Property Controllo() As String
            Get
                ' Each getter assigns the literal to the property name, which VB returns as the
                ' result when the Get block ends.
                Controllo = "%$QSC_CONTROLLO"
            End Get
        End Property

        Public ReadOnly Property Utente() As String
            Get
                Utente = "%$QSC_UTENTE"
            End Get
        End Property

        Public ReadOnly Property MacAddress() As String
            Get
                MacAddress = "%$QSC_MACADDRESS"
            End Get
        End Property

        Public ReadOnly Property Licenza() As String
            Get
                Licenza = "%$QSC_LICENZA"
            End Get
        End Property

        Public ReadOnly Property Versione() As String
            Get
                Versione = "%$QSC_VERSIONE"
            End Get
        End Property

        Public ReadOnly Property RichiestaInvioFile() As String
            Get
                RichiestaInvioFile = "%$QSC_RICHIESTAINVIOFILE"
            End Get
        End Property

        Public ReadOnly Property RichiestaInvioDocumento() As String
            Get
                RichiestaInvioDocumento = "%$QSC_RICHIESTAINVIODOCUMENTO"
            End Get
        End Property

        Public ReadOnly Property InviamiFileLayer() As String
            Get
                InviamiFileLayer = "%$QSC_INVIAMIFILELAYER"
            End Get
        End Property

        Public ReadOnly Property InviamiFileLogo() As String
            Get
                InviamiFileLogo = "%$QSC_INVIAMIFILELOGO"
            End Get
        End Property

        Public ReadOnly Property InfoFronte1DaRicevere() As String
            Get
                InfoFronte1DaRicevere = "%$QSC_INFOFRONTE1DARICEVERE"
            End Get
        End Property

        Friend Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Every marker here ends with "=", unlike any QSC marker. For example, "%$ASC_VERSIONE=" and
    ''' "%$QSC_VERSIONE" stay distinct strings even though both catalogs expose a property named
    ''' Versione.
    ''' </summary>
    Public Class DsTcpUdtServerAsc
        Public ReadOnly Property Versione() As String
            Get
                Versione = "%$ASC_VERSIONE="
            End Get
        End Property

        Public ReadOnly Property InfoFile1() As String
            Get
                InfoFile1 = "%$ASC_INFOFILE1="
            End Get
        End Property

        Public ReadOnly Property InfoDocumento1() As String
            Get
                InfoDocumento1 = "%$ASC_INFODOCUMENTO1="
            End Get
        End Property

        Friend Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Six ISC markers end with "=" and the rest do not, so code comparing received text must use
    ''' the exact string, with or without that sign.
    ''' </summary>
    Public Class DsTcpUdtServerIsc
        Public ReadOnly Property NomeServer() As String
            Get
                NomeServer = "%$ISC_NOMESERVER="
            End Get
        End Property

        Public ReadOnly Property UtenteAccettato() As String
            Get
                UtenteAccettato = "%$ISC_UTENTEACCETTATO"
            End Get
        End Property

        Public ReadOnly Property UtenteNonAccettato() As String
            Get
                UtenteNonAccettato = "%$ISC_UTENTENONACCETTATO"
            End Get
        End Property

        Public ReadOnly Property TimeOutAutenticazione() As String
            Get
                TimeOutAutenticazione = "%$ISC_TIMEOUTAUTENTICAZIONE"
            End Get
        End Property

        Public ReadOnly Property GiaConnesso() As String
            Get
                GiaConnesso = "%$ISC_GIACONNESSO"
            End Get
        End Property

        Public ReadOnly Property VersioneNonValida() As String
            Get
                VersioneNonValida = "%$ISC_VERSIONENONVALIDA"
            End Get
        End Property

        Public ReadOnly Property FineInvioFile() As String
            Get
                FineInvioFile = "%$ISC_FINEINVIOFILE"
            End Get
        End Property

        Public ReadOnly Property FineInvioDocumento() As String
            Get
                FineInvioDocumento = "%$ISC_FINEINVIODOCUMENTO"
            End Get
        End Property

        Public ReadOnly Property RichiestaSconosciuta() As String
            Get
                RichiestaSconosciuta = "%$ISC_RICHIESTASCONOSCIUTA"
            End Get
        End Property

        Public ReadOnly Property FineTrasmissione() As String
            Get
                FineTrasmissione = "%$ISC_FINETRASMISSIONE"
            End Get
        End Property

        Public ReadOnly Property DocumentoVuoto() As String
            Get
                DocumentoVuoto = "%$ISC_DOCUMENTOVUOTO="
            End Get
        End Property

        Public ReadOnly Property DocumentoSelezionato() As String
            Get
                DocumentoSelezionato = "%$ISC_DOCUMENTOSELEZIONATO="
            End Get
        End Property

        Public ReadOnly Property VersioneAggiornamentoVelviDor() As String
            Get
                ' The returned text ends in DCMT rather than the property's own word, so matching
                ' depends on this literal and not on the property name.
                VersioneAggiornamentoVelviDor = "%$ISC_VERSIONEAGGIORNAMENTODCMT="
            End Get
        End Property

        Public ReadOnly Property EseguiAggiornamento() As String
            Get
                EseguiAggiornamento = "%$ISC_ESEGUIAGGIORNAMENTO"
            End Get
        End Property

        Public ReadOnly Property MessaggioIstantaneo() As String
            Get
                MessaggioIstantaneo = "%$ISC_MESSAGGIOISTANTANEO="
            End Get
        End Property

        Public ReadOnly Property LicenzeInsufficienti() As String
            Get
                LicenzeInsufficienti = "%$ISC_LICENZEINSUFFICIENTI="
            End Get
        End Property

        Friend Sub New()
        End Sub
    End Class
End Class
