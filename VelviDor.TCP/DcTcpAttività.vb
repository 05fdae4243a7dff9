''' <summary>
''' Holds one activity state of a TCP connection as an enumeration value and turns it into localized
''' text. The enum groups the steps of a session: the login handshake (user, MAC address, licence,
''' version, confirmation), sending a document as header, body and script files, sending a single
''' file, receiving documents and files, and sending a "fronte" with layer and logo files. Codice
''' can be changed only from inside the assembly through its Friend setter, and Descrizione hands
''' the current code to the shared pDsLocalize lookup.
''' </summary>
Public Class DcTcpAttività
    Public Enum enmDcTcpConnessioneAttivita
        ''' <summary>
        ''' Idle is fixed at 0, the default value of menmCodice, so a new instance reports Idle
        ''' until Codice is set; every later member is numbered in declaration order, so inserting
        ''' one shifts the numbers after it.
        ''' </summary>
        <ComponentModel.Description("dctca_Idle")> dctca_Idle = 0
        <ComponentModel.Description("dctca_InvioUtente")> dctca_InvioUtente
        dctca_InvioMacAddress
        dctca_InvioLicenza
        dctca_InvioVersione
        dctca_InvioConfermaConnessione

        dctca_InoltroRichiestaInvioDocumento
        dctca_AttendoRichiestaInfoDocumento1DaInviare
        dctca_AttendoRichiestaInvioFileIntestazione
        dctca_AttendoConfermaRicezioneFileIntestazione
        dctca_AttendoRichiestaInvioFileCorpo
        dctca_AttendoConfermaRicezioneFileCorpo
        dctca_AttendoRichiestaInvioFileScript
        dctca_AttendoConfermaRicezioneFileScript

        dctca_InoltroRichiestaInvioFile
        dctca_AttendoRichiestaInfoFile1DaInviare
        dctca_AttendoRichiestaInvioFile
        dctca_AttendoConfermaRicezioneFile

        dctca_ChiedoInfoDocumento1DaRicevere
        dctca_AttendoInfoDocumento1DaRicevere
        dctca_ChiedoInfoFile1DaRicevere
        dctca_AttendoInfoFile1DaRicevere
        dctca_RicezioneFileIntestazioneDocumentoInCorso
        dctca_RicezioneFileCorpoDocumentoInCorso
        dctca_RicezioneFileScriptDocumentoInCorso
        dctca_TrasmissioneInCorso
        dctca_RicezioneInCorso

        dctca_InoltroRichiestaInvioFronte
        dctca_AttendoRichiestaInfoFronte1DaInviare
        dctca_AttendoRichiestaInvioFileLayer
        dctca_AttendoConfermaRicezioneFileLayer
        dctca_AttendoRichiestaInvioFileLogo
        dctca_AttendoConfermaRicezioneFileLogo
    End Enum

    Public Function Descrizione() As String
        Return pDsLocalize.GetDescription(menmCodice)
    End Function

    Public Property Codice() As enmDcTcpConnessioneAttivita
        Get
            Return menmCodice
        End Get
        Friend Set(ByVal value As enmDcTcpConnessioneAttivita)
            menmCodice = value
        End Set
    End Property
    Private menmCodice As enmDcTcpConnessioneAttivita
End Class
