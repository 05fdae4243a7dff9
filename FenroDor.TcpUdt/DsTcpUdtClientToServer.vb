''' <summary>
''' Holds the fixed command texts used in messages from client to server, grouped into three nested
''' classes returned through three read-only properties. Each property returns the same literal on
''' every call and keeps no state, so callers can compare incoming text against them or use them to
''' build outgoing messages. Every text begins with "%$" followed by a group tag (QCS, ACS or ICS).
''' The trailing "=" on some texts is part of the returned value, so code that builds or matches
''' messages must keep it.
''' </summary>
Public Class DsTcpUdtClientToServer
   ''' <summary>
   ''' Created once in the constructor and never replaced, so each property returns the same
   ''' instance for the life of this object.
   ''' </summary>
   Private mobjRichieste As DsTcpUdtServerQcs
   Private mobjRisposte As DsTcpUdtServerAcs
   Private mobjInforma As DsTcpUdtServerIcs

   Public ReadOnly Property Richieste() As DsTcpUdtServerQcs
      Get
         Return mobjRichieste
      End Get
   End Property

   Public ReadOnly Property Risposte() As DsTcpUdtServerAcs
      Get
         Return mobjRisposte
      End Get
   End Property

   Public ReadOnly Property Informa() As DsTcpUdtServerIcs
      Get
         Return mobjInforma
      End Get
   End Property

   ''' <summary>
   ''' Friend, so only code in this assembly can create the object; DsTcpUdtComandi builds one in
   ''' its own constructor and exposes it as ClientToServer.
   ''' </summary>
   Friend Sub New()
      mobjRichieste = New DsTcpUdtServerQcs
      mobjRisposte = New DsTcpUdtServerAcs
      mobjInforma = New DsTcpUdtServerIcs
   End Sub

   ''' <summary>
   ''' Texts tagged QCS. None of them ends in "=", so each is a complete command text with nothing
   ''' appended by this class.
   ''' </summary>
   Public Class DsTcpUdtServerQcs
      Public ReadOnly Property Versione() As String
         Get
            Versione = "%$QCS_VERSIONE"
         End Get
      End Property
      Public ReadOnly Property InfoFile1DaRicevere() As String
         Get
            InfoFile1DaRicevere = "%$QCS_INFOFILE1DARICEVERE"
         End Get
      End Property
      Public ReadOnly Property InfoDocumento1DaRicevere() As String
         Get
            InfoDocumento1DaRicevere = "%$QCS_INFODOCUMENTO1DARICEVERE"
         End Get
      End Property
      Public ReadOnly Property InviamiFile() As String
         Get
            InviamiFile = "%$QCS_INVIAMIFILE"
         End Get
      End Property
      Public ReadOnly Property InviamiCorpo() As String
         Get
            InviamiCorpo = "%$QCS_INVIAMICORPO"
         End Get
      End Property
      Public ReadOnly Property InviamiScript() As String
         Get
            InviamiScript = "%$QCS_INVIAMISCRIPT"
         End Get
      End Property
      Public ReadOnly Property InviamiIntestazione() As String
         Get
            InviamiIntestazione = "%$QCS_INVIAMIINTESTAZIONE"
         End Get
      End Property
      Public ReadOnly Property RichiestaInvioFronte() As String
         Get
            RichiestaInvioFronte = "%$QCS_RICHIESTAINVIOFRONTE"
         End Get
      End Property
      Friend Sub New()
      End Sub
   End Class

   ''' <summary>
   ''' Texts tagged ACS. Versione here returns "%$ACS_VERSIONE=", which differs from the QCS
   ''' Versione text, so the two groups cannot be swapped when matching.
   ''' </summary>
   Public Class DsTcpUdtServerAcs
      Public ReadOnly Property Controllo() As String
         Get
            Controllo = "%$ACS_CONTROLLO"
         End Get
      End Property
      Public ReadOnly Property Utente() As String
         Get
            ' Like MacAddress, Licenza, Versione and InfoFronte1 in this group, the text ends in
            ' "="; Controllo is the only ACS text without it.
            Utente = "%$ACS_UTENTE="
         End Get
      End Property
      Public ReadOnly Property MacAddress() As String
         Get
            MacAddress = "%$ACS_MACADDRESS="
         End Get
      End Property
      Public ReadOnly Property Licenza() As String
         Get
            Licenza = "%$ACS_LICENZA="
         End Get
      End Property
      Public ReadOnly Property Versione() As String
         Get
            Versione = "%$ACS_VERSIONE="
         End Get
      End Property
      Public ReadOnly Property InfoFronte1() As String
         Get
            InfoFronte1 = "%$ACS_INFOFRONTE1="
         End Get
      End Property
      Friend Sub New()
      End Sub
   End Class

   ''' <summary>
   ''' Texts tagged ICS. InviaDocumento, VersioneClient and EmulaFronteRetro end in "="; the others
   ''' are bare command texts.
   ''' </summary>
   Public Class DsTcpUdtServerIcs
      Public ReadOnly Property RichiestaSconosciuta() As String
         Get
            RichiestaSconosciuta = "%$ICS_RICHIESTASCONOSCIUTA"
         End Get
      End Property
      Public ReadOnly Property FileRicevutoCorrettamente() As String
         Get
            FileRicevutoCorrettamente = "%$ICS_FILERICEVUTOCORRETTAMENTE"
         End Get
      End Property
      Public ReadOnly Property FineTrasmissione() As String
         Get
            FineTrasmissione = "%$ICS_FINETRASMISSIONE"
         End Get
      End Property
      Public ReadOnly Property InviaDocumento() As String
         Get
            InviaDocumento = "%$ICS_INVIADOCUMENTO="
         End Get
      End Property
      Public ReadOnly Property ConfermoConnessione() As String
         Get
            ConfermoConnessione = "%$ICS_CONFERMOCONNESSIONE"
         End Get
      End Property
      Public ReadOnly Property AnnullaOperazione() As String
         Get
            AnnullaOperazione = "%$ICS_ANNULLAOPERAZIONE"
         End Get
      End Property
      Public ReadOnly Property VersioneClient() As String
         Get
            VersioneClient = "%$ICS_VERSIONECLIENT="
         End Get
      End Property
      Public ReadOnly Property EmulaFronteRetro() As String
         Get
            EmulaFronteRetro = "%$ICS_EMULAFRONTERETRO="
         End Get
      End Property
      Public ReadOnly Property Arrivederci() As String
         Get
            Arrivederci = "%$ICS_ARRIVEDERCI"
         End Get
      End Property
      Public ReadOnly Property Ping() As String
         Get
            Ping = "%$ICS_PING"
         End Get
      End Property
      Friend Sub New()
      End Sub
   End Class
End Class
