Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Localize
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Restituisce l'istanza di ResourceManager nella cache utilizzata da questa classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FenroDor.Localize.Localize", GetType(Localize).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Esegue l'override della proprietà CurrentUICulture del thread corrente per tutte le
        '''  ricerche di risorse eseguite utilizzando questa classe di risorse fortemente tipizzata.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Falso.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonBoolean_dslcb_Falso() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonBoolean_dslcb_Falso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Vero.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonBoolean_dslcb_Vero() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonBoolean_dslcb_Vero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Accetto.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_AccettoTermini() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonButton_dslcb_AccettoTermini", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Annulla.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Annulla() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonButton_dslcb_Annulla", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Download.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Download() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonButton_dslcb_Download", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a No.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_No() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonButton_dslcb_No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ok.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Ok() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonButton_dslcb_Ok", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Si.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonButton_dslcb_Si() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonButton_dslcb_Si", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a No.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonComboYesNo_dslcyn_No() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonComboYesNo_dslcyn_No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Si.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonComboYesNo_dslcyn_Si() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonComboYesNo_dslcyn_Si", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Impossibile leggere uno dei file immagine selezionati dall&apos;utente..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonError_dslcme_ErroreAperturaImmagine() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonError_dslcme_ErroreAperturaImmagine", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Il file è in uso da parte di un&apos;altra applicazione..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonError_dslcme_FileInUso() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonError_dslcme_FileInUso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Impossibile accedere al percorso specificato..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonError_dslcme_PercorsoInaccessibile() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonError_dslcme_PercorsoInaccessibile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Il percorso specificato non esiste..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonError_dslcme_PercorsoInesistente() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonError_dslcme_PercorsoInesistente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Indicare un percorso locale per memorizzare i file temporanei..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonError_dslcme_PercorsoLocaleObbligatorio() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonError_dslcme_PercorsoLocaleObbligatorio", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Il valore del campo corrente non è contenuto entro l&apos;intervallo ammesso..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonError_dslcme_ValoriFuoriIntervallo() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonError_dslcme_ValoriFuoriIntervallo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Attenzione: per modificare i parametri di gestione della tabella il programma deve essere chiuso. Terminata la modifica al riavvio sarà ricreato il database con i dati salvati temporaneamente in memoria..
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonQuestion_dslcmq_ChiudereApplicazione() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonQuestion_dslcmq_ChiudereApplicazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Creare il percorso specificato?.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonQuestion_dslcmq_CreareIlPercorso() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonQuestion_dslcmq_CreareIlPercorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a No.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonSiNo_dslcyn_No() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonSiNo_dslcyn_No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Si.
        '''</summary>
        Friend Shared ReadOnly Property DsLocalizeCommonSiNo_dslcyn_Si() As String
            Get
                Return ResourceManager.GetString("DsLocalizeCommonSiNo_dslcyn_Si", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Verifica della configurazione.
        '''</summary>
        Friend Shared ReadOnly Property enmAttivita_CfgDownloading() As String
            Get
                Return ResourceManager.GetString("enmAttivita_CfgDownloading", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Completato.
        '''</summary>
        Friend Shared ReadOnly Property enmAttivita_Completed() As String
            Get
                Return ResourceManager.GetString("enmAttivita_Completed", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Decompressione in corso...
        '''</summary>
        Friend Shared ReadOnly Property enmAttivita_VelviDorDecompressing() As String
            Get
                Return ResourceManager.GetString("enmAttivita_VelviDorDecompressing", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ricezione dall&apos;exchange server in corso...
        '''</summary>
        Friend Shared ReadOnly Property enmAttivita_VelviDorDownloading() As String
            Get
                Return ResourceManager.GetString("enmAttivita_VelviDorDownloading", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a In attesa.
        '''</summary>
        Friend Shared ReadOnly Property enmAttivita_Idle() As String
            Get
                Return ResourceManager.GetString("enmAttivita_Idle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Connessione ristabilita.
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_Connesso() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_Connesso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Connessione sospesa.
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_Disconnesso() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_Disconnesso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Questo è l&apos;ULTIMO documento in elaborazione. Appena saranno conclusi tutti gli invii verrà richiesto il consenso per il download..
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_DocumentoInElaborazione() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_DocumentoInElaborazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Questo è l&apos;ULTIMO documento in ricezione. Appena saranno concluse tutte le ricezioni invierò la richiesta di download.
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_DocumentoRicevuto() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_DocumentoRicevuto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Questo è l&apos;ULTIMO documento e questo documento è vuoto. Hai la possibilità di modificare il contenuto appena la procedura di download sarà completata..
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_DocumentoVuoto() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_DocumentoVuoto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Il documento selezionato supera la quota licenze impostata. Contattare il proprio rivenditore per l&apos;acquisto di ulteriori licenze..
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_LicenzeInsufficienti() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_LicenzeInsufficienti", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a L&apos;utente corrente non è stato riconosciuto dal server DocMt e le sono state sospese tutte le trasmissioni. Sarà ripristinato al termine dell&apos;attuale configurazione..
        '''</summary>
        Friend Shared ReadOnly Property enmBaloonTips_bt_UtenteNonAccettato() As String
            Get
                Return ResourceManager.GetString("enmBaloonTips_bt_UtenteNonAccettato", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Main StatusBar.
        '''</summary>
        Friend Shared ReadOnly Property enmBarsID_bid_Main() As String
            Get
                Return ResourceManager.GetString("enmBarsID_bid_Main", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Barra dei menu.
        '''</summary>
        Friend Shared ReadOnly Property enmBarsID_bid_Menu() As String
            Get
                Return ResourceManager.GetString("enmBarsID_bid_Menu", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Inserire il nome del server..
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertiesError_dcope_ServerObbligatorio() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertiesError_dcope_ServerObbligatorio", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Inserire il nome dell&apos;utenza..
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertiesError_dcope_UtenteObbligatorio() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertiesError_dcope_UtenteObbligatorio", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Aggiornamenti.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_Aggiornamenti() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_Aggiornamenti", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Anteprima.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_Anteprima() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_Anteprima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Barra degli strumenti.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_BarraDegliStrumenti() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_BarraDegliStrumenti", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Connessione.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_Connessione() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_Connessione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dimensioni.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_DimensioniFinestra() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_DimensioniFinestra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Generale.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_Generale() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_Generale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Opzioni.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_Opzioni() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_Opzioni", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorsi.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyCategories_dcopc_Percorsi() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyCategories_dcopc_Percorsi", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Avvio iconizzato.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_AvvioIconizzato() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_AvvioIconizzato", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Emula FronteRetro.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_EmulaFronteRetro() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_EmulaFronteRetro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Esegui Con Avvio Windows.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_EseguiConAvvioWindows() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_EseguiConAvvioWindows", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Altezza.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_FinestraDocumento_Altezza() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_FinestraDocumento_Altezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Larghezza.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_FinestraDocumento_Larghezza() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_FinestraDocumento_Larghezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Indirizzo locale.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_IndirizzoLocale() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_IndirizzoLocale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Nome server remoto.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_IndirizzoRemoto() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_IndirizzoRemoto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Aggiorna componenti.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_InstallaAggiornamenti() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_InstallaAggiornamenti", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Invia documento.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_InviaDocumento() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_InviaDocumento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorso di lavoro.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_PercorsoLavoro() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_PercorsoLavoro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Porta di comunicazione sul client.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_PortaLocale() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_PortaLocale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Porta di comunicazione sul server.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_PortaRemota() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_PortaRemota", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Database delle HDS ricevute.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_RemoteHds() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_RemoteHds", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a URL verifica aggiornamenti.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_URLAggiornamenti() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_URLAggiornamenti", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Utente.
        '''</summary>
        Friend Shared ReadOnly Property enmDcOptionPropertyProperties_dcopp_Utente() As String
            Get
                Return ResourceManager.GetString("enmDcOptionPropertyProperties_dcopp_Utente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Flate.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfCompressione_dcpc_Flate() As String
            Get
                Return ResourceManager.GetString("enmDcPdfCompressione_dcpc_Flate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Nessuna.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfCompressione_dcpc_None() As String
            Get
                Return ResourceManager.GetString("enmDcPdfCompressione_dcpc_None", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a 8 x 11.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_8x11() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_8x11", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a B4.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_B4() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_B4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a B5.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_B5() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_B5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a C5.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_C5() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_C5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a #10.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Env10() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Env10", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a #11.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Env11() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Env11", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a #9.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Env9() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Env9", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a B4.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_EnvB4() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_EnvB4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a B5.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_EnvB5() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_EnvB5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a C6.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_EnvC6() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_EnvC6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a DL.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_EnvDL() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_EnvDL", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a #9.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_EnvMonarch() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_EnvMonarch", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Executive.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Executive() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Executive", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Folio.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Folio() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Folio", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Legal.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Legal() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Legal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Letter.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_Letter() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_Letter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a User Defined.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfDimensione_dcpd_UserDefined() As String
            Get
                Return ResourceManager.GetString("enmDcPdfDimensione_dcpd_UserDefined", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Orizzontale.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfOrientamento_dcpo_Orizzontale() As String
            Get
                Return ResourceManager.GetString("enmDcPdfOrientamento_dcpo_Orizzontale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Verticale.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfOrientamento_dcpo_Verticale() As String
            Get
                Return ResourceManager.GetString("enmDcPdfOrientamento_dcpo_Verticale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Al centro.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfPosizioneOrizzontale_dcppo_Centro() As String
            Get
                Return ResourceManager.GetString("enmDcPdfPosizioneOrizzontale_dcppo_Centro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A destra.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfPosizioneOrizzontale_dcppo_Destra() As String
            Get
                Return ResourceManager.GetString("enmDcPdfPosizioneOrizzontale_dcppo_Destra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A sinistra.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfPosizioneOrizzontale_dcppo_Sinistra() As String
            Get
                Return ResourceManager.GetString("enmDcPdfPosizioneOrizzontale_dcppo_Sinistra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a In alto.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfPosizioneVerticale_dcppv_Alto() As String
            Get
                Return ResourceManager.GetString("enmDcPdfPosizioneVerticale_dcppv_Alto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a In basso.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfPosizioneVerticale_dcppv_Basso() As String
            Get
                Return ResourceManager.GetString("enmDcPdfPosizioneVerticale_dcppv_Basso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Al centro.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfPosizioneVerticale_dcppv_Centro() As String
            Get
                Return ResourceManager.GetString("enmDcPdfPosizioneVerticale_dcppv_Centro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Raster.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfTipoConversione_dcptc_Raster() As String
            Get
                Return ResourceManager.GetString("enmDcPdfTipoConversione_dcptc_Raster", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Vettoriale.
        '''</summary>
        Friend Shared ReadOnly Property enmDcPdfTipoConversione_dcptc_Vettoriale() As String
            Get
                Return ResourceManager.GetString("enmDcPdfTipoConversione_dcptc_Vettoriale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo la conferma della ricezione del file...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFile() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo la conferma della ricezione del file corpo del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileCorpo() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileCorpo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo la conferma della ricezione del file d&apos;intestazione del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileIntestazione() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileIntestazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo la conferma della ricezione del file immagine bianco e nero del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileLayer() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileLayer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo la conferma della ricezione del file immagine colori del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileLogo() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileLogo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo la conferma della ricezione del file di marcature posizionali del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileScript() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoConfermaRicezioneFileScript", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo le informazioni sul file del documento da ricevere].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoInfoDocumento1DaRicevere() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoInfoDocumento1DaRicevere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo le informazioni sulla dimensione del file che sto per ricevere...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoInfoFile1DaRicevere() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoInfoFile1DaRicevere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo le informazioni sul documento da inviare].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInfoDocumento1DaInviare() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInfoDocumento1DaInviare", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo le informazioni sul file da inviare...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInfoFile1DaInviare() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInfoFile1DaInviare", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo le informazioni sul file immagine fronte del documento da inviare...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInfoFronte1DaInviare() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInfoFronte1DaInviare", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo l&apos;autorizzazione all&apos;invio di un file del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFile() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo l&apos;autorizzazione all&apos;invio del file corpo del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileCorpo() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileCorpo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo l&apos;autorizzazione all&apos;invio del file d&apos;intestazione del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileIntestazione() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileIntestazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo l&apos;autorizzazione all&apos;invio del file immagine bianco e nero del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileLayer() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileLayer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo l&apos;autorizzazione all&apos;invio del file immagine colori del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileLogo() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileLogo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Attendo l&apos;autorizzazione all&apos;invio del file di marcature posizionali del documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileScript() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_AttendoRichiestaInvioFileScript", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Chiedo al server VelviDor informazioni sul file.
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_ChiedoInfoDocumento1DaRicevere() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_ChiedoInfoDocumento1DaRicevere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Chiedo al server VelviDor informazioni sul file].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_ChiedoInfoFile1DaRicevere() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_ChiedoInfoFile1DaRicevere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [In attesa d&apos;ordini...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_Idle() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_Idle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Inoltro richiesta invio documento...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InoltroRichiestaInvioDocumento() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InoltroRichiestaInvioDocumento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Inoltro richiesta invio file...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InoltroRichiestaInvioFile() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InoltroRichiestaInvioFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Inoltro richiesta invio file immagine fronte...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InoltroRichiestaInvioFronte() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InoltroRichiestaInvioFronte", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Invio conferma connessione al server VelviDor...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InvioConfermaConnessione() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InvioConfermaConnessione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Invio licenza...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InvioLicenza() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InvioLicenza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Invio MAC address...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InvioMacAddress() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InvioMacAddress", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Invio utente...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InvioUtente() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InvioUtente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Invio versione...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_InvioVersione() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_InvioVersione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Ricezione file corpo del documento in corso...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_RicezioneFileCorpoDocumentoInCorso() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_RicezioneFileCorpoDocumentoInCorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Ricezione file d&apos;intestazione del documento in corso...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_RicezioneFileIntestazioneDocumentoInCorso() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_RicezioneFileIntestazioneDocumentoInCorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Ricezione file di marcature posizionali del documento in corso...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_RicezioneFileScriptDocumentoInCorso() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_RicezioneFileScriptDocumentoInCorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Ricezione documento in corso...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_RicezioneInCorso() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_RicezioneInCorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Trasmissione documento in corso...].
        '''</summary>
        Friend Shared ReadOnly Property enmDcTcpConnessioneAttivita_dctca_TrasmissioneInCorso() As String
            Get
                Return ResourceManager.GetString("enmDcTcpConnessioneAttivita_dctca_TrasmissioneInCorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Alimentazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Alimentazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Alimentazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Anteprima.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Antreprima() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Antreprima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Attivazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Attivazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Attivazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Bloccato.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Bloccato() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Bloccato", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Catalogo destinazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_CatalogoDestinazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_CatalogoDestinazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Catalogo originale.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_CatalogoOrigine() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_CatalogoOrigine", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Coda.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Coda() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Coda", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Collegamento.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_VelviDor() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_VelviDor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dimensione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Dimensione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Dimensione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Disattivazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Disattivazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Disattivazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Errore.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Errore() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Errore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Fascicolazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Fascicolazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Fascicolazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File corpo.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_FileCorpo() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_FileCorpo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File d&apos;intestazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_FileIntestazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_FileIntestazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File di marcature posizionali.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_FileScript() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_FileScript", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Fronte e retro.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_FronteRetro() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_FronteRetro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Intestatario.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Intestatario() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Intestatario", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Intestazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Intestazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Intestazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Codifica caratteri.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Lingua() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Lingua", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Orientamento.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Orientamento() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Orientamento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Proprietà stampa.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_ProprietaStampa() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_ProprietaStampa", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Specifiche.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Specifiche() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Specifiche", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Proprietà stampa.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_StampaProprieta() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_StampaProprieta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Tipo.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutCategorie_lc_Tipo() As String
            Get
                Return ResourceManager.GetString("enmLayoutCategorie_lc_Tipo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Codice a barre.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Codice() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Codice", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Compresso.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Compresso() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Compresso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Copie.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Copie() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Copie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Custom A.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_CustomA() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_CustomA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Custom B.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_CustomB() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_CustomB", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Custom C.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_CustomC() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_CustomC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Da generare.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DataDaGenerare() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DataDaGenerare", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Elaborazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DataElaborazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DataElaborazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a In generazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DataInGenerazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DataInGenerazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Inserimento.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DataInserimento() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DataInserimento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Originale.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DataOriginale() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DataOriginale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Bradaren.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DataBradaren() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DataBradaren", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Descrizione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Descrizione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Descrizione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ditta di destinazione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DittaDestinazione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DittaDestinazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ditta di origine.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DittaOrigine() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DittaOrigine", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dodicesimi.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Dodicesimi() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Dodicesimi", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Doppia altezza.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_DoppiaAltezza() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_DoppiaAltezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Nome del file.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_FileNome() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_FileNome", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorso del file.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_FilePercorso() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_FilePercorso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Formato pagina.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_FormatoPagina() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_FormatoPagina", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Funzione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Funzione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Funzione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Grassetto.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Grassetto() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Grassetto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Chiave.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Identificativo() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Identificativo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a IP.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_IP() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_IP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Letter Quality.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_LetterQuality() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_LetterQuality", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Lettura facilitata.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_LetturaFacilitata() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_LetturaFacilitata", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Numero di serie.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Licenza() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Licenza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a MAC.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_MAC() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_MAC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Numero.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Numero() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Numero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ottimizza area di stampa.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_OttimizzaAreaPagina() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_OttimizzaAreaPagina", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Righe per pagina.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_RighePagina() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_RighePagina", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ripassa.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Ripassa() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Ripassa", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Sigla.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Sigla() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Sigla", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Sottolineato.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Sottolineato() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Sottolineato", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampante.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Stampante() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Stampante", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Suddivisione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Suddivisione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Suddivisione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Utente.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Utente() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Utente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Versione.
        '''</summary>
        Friend Shared ReadOnly Property enmLayoutProprieta_lp_Versione() As String
            Get
                Return ResourceManager.GetString("enmLayoutProprieta_lp_Versione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File.
        '''</summary>
        Friend Shared ReadOnly Property enmMenuID_mid_File() As String
            Get
                Return ResourceManager.GetString("enmMenuID_mid_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza.
        '''</summary>
        Friend Shared ReadOnly Property enmMenuID_mid_Visualizza() As String
            Get
                Return ResourceManager.GetString("enmMenuID_mid_Visualizza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A3.
        '''</summary>
        Friend Shared ReadOnly Property enmPageSize_ps_A3() As String
            Get
                Return ResourceManager.GetString("enmPageSize_ps_A3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A4.
        '''</summary>
        Friend Shared ReadOnly Property enmPageSize_ps_A4() As String
            Get
                Return ResourceManager.GetString("enmPageSize_ps_A4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A5.
        '''</summary>
        Friend Shared ReadOnly Property enmPageSize_ps_A5() As String
            Get
                Return ResourceManager.GetString("enmPageSize_ps_A5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Corpo del documento.
        '''</summary>
        Friend Shared ReadOnly Property enmPanesID_pid_Corpo() As String
            Get
                Return ResourceManager.GetString("enmPanesID_pid_Corpo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagine.
        '''</summary>
        Friend Shared ReadOnly Property enmPanesID_pid_Pagine() As String
            Get
                Return ResourceManager.GetString("enmPanesID_pid_Pagine", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Proprietà documento.
        '''</summary>
        Friend Shared ReadOnly Property enmPanesID_pid_Proprieta() As String
            Get
                Return ResourceManager.GetString("enmPanesID_pid_Proprieta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Marcature posizionali del documento.
        '''</summary>
        Friend Shared ReadOnly Property enmPanesID_pid_Script() As String
            Get
                Return ResourceManager.GetString("enmPanesID_pid_Script", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Verifica aggiornamenti.
        '''</summary>
        Friend Shared ReadOnly Property enmPanesID_pid_WebUpdate() As String
            Get
                Return ResourceManager.GetString("enmPanesID_pid_WebUpdate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Data.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Data() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Data", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Descrizione.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Descrizione() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Descrizione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ditta.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Ditta() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Ditta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_File() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Id.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_IdDocumento() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_IdDocumento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Lingua.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Lingua() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Lingua", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Sigla.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Sigla() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Sigla", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampante.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Stampante() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Stampante", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Suddivisione.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Suddivisione() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Suddivisione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Utente.
        '''</summary>
        Friend Shared ReadOnly Property enmReportColumnsID_rcid_Utente() As String
            Get
                Return ResourceManager.GetString("enmReportColumnsID_rcid_Utente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Data.
        '''</summary>
        Friend Shared ReadOnly Property enmReportDocumentiColumnsID_rcid_Data() As String
            Get
                Return ResourceManager.GetString("enmReportDocumentiColumnsID_rcid_Data", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Descrizione.
        '''</summary>
        Friend Shared ReadOnly Property enmReportDocumentiColumnsID_rcid_Descrizione() As String
            Get
                Return ResourceManager.GetString("enmReportDocumentiColumnsID_rcid_Descrizione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Id.
        '''</summary>
        Friend Shared ReadOnly Property enmReportDocumentiColumnsID_rcid_IdDocumento() As String
            Get
                Return ResourceManager.GetString("enmReportDocumentiColumnsID_rcid_IdDocumento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorso.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Descrizione() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Descrizione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Numero.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Data() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Data", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ditta.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Ditta() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Ditta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_File() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Id.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_IdDocumento() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_IdDocumento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Lingua.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Lingua() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Lingua", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Sigla.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Sigla() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Sigla", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampante.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Stampante() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Stampante", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Suddivisione.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Suddivisione() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Suddivisione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Utente.
        '''</summary>
        Friend Shared ReadOnly Property enmReportFileHdsColumnsID_rcid_Utente() As String
            Get
                Return ResourceManager.GetString("enmReportFileHdsColumnsID_rcid_Utente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Caricamento...
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_Caricamento() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_Caricamento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Questo è l&apos;ULTIMO documento da elaborare].
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_DocumentoInElaborazione() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_DocumentoInElaborazione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Ultimo documento da ricevere].
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_DocumentoInRicezione() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_DocumentoInRicezione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Questo è l&apos;ULTIMO documento da ricevere ed è vuoto].
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_DocumentoVuoto() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_DocumentoVuoto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Impossibile connettersi all&apos;host specificato....
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_ErroreConnessioneHost() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_ErroreConnessioneHost", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Impossibile connettersi al server. Controllare i parametri di comunicazione nel menù Strumenti - Opzioni - Connessione..
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_ErroreParametriConnessione() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_ErroreParametriConnessione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pronto.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarMessagesID_sbmid_Pronto() As String
            Get
                Return ResourceManager.GetString("enmStatusBarMessagesID_sbmid_Pronto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Configurazione corrente.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_Idle_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_Idle_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Indirizzo di connessione.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_IP_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_IP_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Bytes inviati.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_KbInviati_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_KbInviati_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Bytes ricevuti.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_KbRicevuti_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_KbRicevuti_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Codice di licenza.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_Licenza_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_Licenza_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Codice MAC.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_MacAddress_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_MacAddress_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Porta di comunicazione.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_Porta_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_Porta_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Icona attività di rete.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarPanesID_sbpid_Rete_Ricezione_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmStatusBarPanesID_sbpid_Rete_Ricezione_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Connessione.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarToolsID_sbtid_Rete_Attivita_Connessione() As String
            Get
                Return ResourceManager.GetString("enmStatusBarToolsID_sbtid_Rete_Attivita_Connessione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Connesso.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarToolsID_sbtid_Rete_Attivita_Connesso() As String
            Get
                Return ResourceManager.GetString("enmStatusBarToolsID_sbtid_Rete_Attivita_Connesso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Disconnessione.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarToolsID_sbtid_Rete_Attivita_Disconnessione() As String
            Get
                Return ResourceManager.GetString("enmStatusBarToolsID_sbtid_Rete_Attivita_Disconnessione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Disconnesso.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarToolsID_sbtid_Rete_Attivita_Disconnesso() As String
            Get
                Return ResourceManager.GetString("enmStatusBarToolsID_sbtid_Rete_Attivita_Disconnesso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Errore connessione.
        '''</summary>
        Friend Shared ReadOnly Property enmStatusBarToolsID_sbtid_Rete_Attivita_Errore() As String
            Get
                Return ResourceManager.GetString("enmStatusBarToolsID_sbtid_Rete_Attivita_Errore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Server DocMt.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Combo_DcNetServers() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Combo_DcNetServers", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Indicare il server che distribuisce i file.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Combo_DcNetServers_EditHint() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Combo_DcNetServers_EditHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorso immagazzinamento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Combo_Hds() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Combo_Hds", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Indicare il percorso in cui salvare i file costruiti da inviare al server..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Combo_Hds_EditHint() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Combo_Hds_EditHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Utente.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Combo_Utente() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Combo_Utente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Indicare il nome che identifica l&apos;utente/stazione.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Combo_Utente_EditHint() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Combo_Utente_EditHint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Parametri di connessione al server DocMt..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Opzioni_Dc() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Opzioni_Dc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Server DocMt.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Opzioni_Dc_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Opzioni_Dc_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorso immagazzinamento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Opzioni_Hds() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Opzioni_Hds", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Percorso immagazzinaggio.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_VelviDor_Opzioni_Hds_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_VelviDor_Opzioni_Hds_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Aggiorna.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Elenco_Aggiorna() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Elenco_Aggiorna", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Aggiorna la lista dei documenti disponibili in memoria..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Elenco_Aggiorna_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Elenco_Aggiorna_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Elimina.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Elenco_Elimina() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Elenco_Elimina", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Elimina i documenti selezionati..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Elenco_Elimina_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Elenco_Elimina_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Seleziona tutto.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Elenco_SelezionaTutto() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Elenco_SelezionaTutto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Seleziona tutto.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Elenco_SelezionaTutto_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Elenco_SelezionaTutto_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a File.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pdf.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_Pdf() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_Pdf", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Genera un file Adobe PDF a partire dal documento corrente..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_Pdf_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_Pdf_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampa.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_Stampa() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_Stampa", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampa il documento corrente con le impostazioni predefinite..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_Stampa_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_Stampa_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dialogo di stampa....
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_StampaDialogo() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_StampaDialogo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Emette il documento corrente ponendo la possibilità di modificare alcuni parametri..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_StampaDialogo_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_StampaDialogo_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Rappresentazione.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_File_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_File_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Copia testo.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Modifica_CopiaTesto() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Modifica_CopiaTesto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Copia il testo nella clipboard.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Modifica_CopiaTesto_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Modifica_CopiaTesto_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Modifica.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Modifica_Testo() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Modifica_Testo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Modifica le impostazioni di stampa..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Modifica_Testo_Hint() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Modifica_Testo_Hint", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Documento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Modifica_Testo_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Modifica_Testo_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Nessuno.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_None() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_None", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagina corrente.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Corrente() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Corrente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Imposta la pagina corrente..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Corrente_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Corrente_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagina precedente.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Precedente() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Precedente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Imposta la pagina precedente.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Precedente_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Precedente_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagina iniziale.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Prima() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Prima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Imposta la prima pagina..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Prima_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Prima_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagina successiva.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Successiva() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Successiva", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Imposta la pagina successiva.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Successiva_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Successiva_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagina finale.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Ultima() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Ultima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Imposta l&apos;ultima pagina..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Pagina_Ultima_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Pagina_Ultima_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Minimizza sempre in TrayIcon.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_VelviDor_MinimizzaInTray() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_VelviDor_MinimizzaInTray", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Se impostato lo stato di minimizzazione coinvolge l&apos;applicativo dalla barra delle applicazioni alla barra di sistema presso l&apos;orologio..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_VelviDor_MinimizzaInTray_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_VelviDor_MinimizzaInTray_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Editor dei layout.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_VelviDor_VdsEditor() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_VelviDor_VdsEditor", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Lancia l&apos;editor dei layout (se non è già attivo)..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_VelviDor_VdsEditor_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_VelviDor_VdsEditor_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza anteprima.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_FenroDor_Documento_Anteprima() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_FenroDor_Documento_Anteprima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza anteprima..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_FenroDor_Documento_Anteprima_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_FenroDor_Documento_Anteprima_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampa documento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_FenroDor_Documento_Stampa() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_FenroDor_Documento_Stampa", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stampa il documento con i parametri di ricezione..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_FenroDor_Documento_Stampa_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_FenroDor_Documento_Stampa_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizzatore.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_FenroDor_Documento_Visualizza() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_FenroDor_Documento_Visualizza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Abilita/disabilita la barra degli strumenti..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Strumenti_FenroDor_Documento_Visualizza_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Strumenti_FenroDor_Documento_Visualizza_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Barra degli strumenti.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Etichette testo.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_EtichetteTesto() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_EtichetteTesto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Stile delle etichette di testo..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_EtichetteTesto_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_EtichetteTesto_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dimensioni icone.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Icone() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Icone", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Forza le dimensioni delle icone della barra degli strumenti..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Icone_Grandi() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Icone_Grandi", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Normali.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Icone_Normali() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Icone_Normali", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Piccole.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Icone_Piccole() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Icone_Piccole", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Tema.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Native XP.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_NativeWinXp() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_NativeWinXp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Office 2000.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_Office2000() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_Office2000", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Office 2003.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_Office2003() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_Office2003", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Office 2007.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_Office2007() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_Office2007", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Office XP.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_OfficeXp() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_OfficeXp", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ribbon.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_Ribbon() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_Ribbon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Modifica il tema utilizzato..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Whidbey.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_ToolBar_Theme_Whidbey() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_ToolBar_Theme_Whidbey", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Invio annullato.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Trasmissione_Annulla_Anteprima() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Trasmissione_Annulla_Anteprima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a [Alla richiesta invio è stato opposto il rifiuto e la trasmissione è stata annullata per questo documento].
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Trasmissione_Annulla_Anteprima_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Trasmissione_Annulla_Anteprima_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Finestre.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Corpo del documento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Corpo() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Corpo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza il corpo del documento in arrivo o generato..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Corpo_TooTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Corpo_TooTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagine.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Pagine() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Pagine", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza la finestra delle pagine del documento corrente..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Pagine_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Pagine_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Proprietà del documento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Proprieta() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Proprieta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza le proprietà del documento corrente..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Proprieta_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Proprieta_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Script del documento.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Script() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Script", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza il file di script (marcature posizionali) del documento corrente..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_Script_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_Script_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Verifica aggiornamenti.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_WebUpdate() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_WebUpdate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza i componenti che saranno aggiornati..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Visualizza_WebUpdate_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Visualizza_WebUpdate_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta pagina.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_AdattaAltezza() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_AdattaAltezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta la pagina corrente all&apos;altezza della finestra..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_AdattaAltezza_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_AdattaAltezza_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta finestra.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_AdattaFinestra() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_AdattaFinestra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta la pagina corrente alla grandezza della finestra..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_AdattaFinestra_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_AdattaFinestra_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta larghezza.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_AdattaLargezza() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_AdattaLargezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta la pagina corrente alla larghezza della finestra..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_AdattaLargezza_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_AdattaLargezza_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dimensione ideale.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_DimensioneReale() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_DimensioneReale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Mostra la pagina corrente alla sua dimensione reale in pixel..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_DimensioneReale_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_DimensioneReale_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ingrandisci.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_In() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_In", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ingrandisce l&apos;immagine aumentando lo zoom..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_In_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_In_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Rimpicciolisci.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_Out() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_Out", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Rimpicciolisce l&apos;immagine diminuendo lo zoom..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_Out_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_Out_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Zoom.
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_Value() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_Value", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Rappresenta lo zoom corrente..
        '''</summary>
        Friend Shared ReadOnly Property enmToolsID_tid_Zoom_Value_ToolTip() As String
            Get
                Return ResourceManager.GetString("enmToolsID_tid_Zoom_Value_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Anteprima.
        '''</summary>
        Friend Shared ReadOnly Property enmViewTabsID_wtid_Anteprima() As String
            Get
                Return ResourceManager.GetString("enmViewTabsID_wtid_Anteprima", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Database delle HDS ricevute.
        '''</summary>
        Friend Shared ReadOnly Property enmViewTabsID_wtid_RemoteHds() As String
            Get
                Return ResourceManager.GetString("enmViewTabsID_wtid_RemoteHds", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Inserire lo pseudonimo Nickname assegnato dal produttore del software. Questo codice serve a qualificare il prodotto e per l&apos;assistenza tecnica durante l&apos;utilizzo del programma..
        '''</summary>
        Friend Shared ReadOnly Property frmLicenzaPdf() As String
            Get
                Return ResourceManager.GetString("frmLicenzaPdf", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Inserire il nome del produttore del software. Questo serve a qualificare il prodotto e per l&apos;assistenza tecnica durante l&apos;utilizzo del programma..
        '''</summary>
        Friend Shared ReadOnly Property frmOpzioni() As String
            Get
                Return ResourceManager.GetString("frmOpzioni", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Selezionare il percorso in cui salvare i file PDF..
        '''</summary>
        Friend Shared ReadOnly Property frmSalvaPdf() As String
            Get
                Return ResourceManager.GetString("frmSalvaPdf", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Numero di serie.
        '''</summary>
        Friend Shared ReadOnly Property lbl_Licenza() As String
            Get
                Return ResourceManager.GetString("lbl_Licenza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Licenza.
        '''</summary>
        Friend Shared ReadOnly Property lbl_LicenzaTitolo() As String
            Get
                Return ResourceManager.GetString("lbl_LicenzaTitolo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a È disponibile un aggiornamento: {0} Dimensione:  {1}Kb.
        '''</summary>
        Friend Shared ReadOnly Property str_AggiornamentoDisponibile() As String
            Get
                Return ResourceManager.GetString("str_AggiornamentoDisponibile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Generazione {0} pagine.
        '''</summary>
        Friend Shared ReadOnly Property str_AvanzamentoPdf() As String
            Get
                Return ResourceManager.GetString("str_AvanzamentoPdf", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Download annullato.
        '''</summary>
        Friend Shared ReadOnly Property str_DownloadAnnullato() As String
            Get
                Return ResourceManager.GetString("str_DownloadAnnullato", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Download completato.
        '''</summary>
        Friend Shared ReadOnly Property str_DownloadCompletato() As String
            Get
                Return ResourceManager.GetString("str_DownloadCompletato", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Download fallito.
        '''</summary>
        Friend Shared ReadOnly Property str_DownloadFallito() As String
            Get
                Return ResourceManager.GetString("str_DownloadFallito", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Selezionati {0} documenti. Eliminare {1} documenti?.
        '''</summary>
        Friend Shared ReadOnly Property str_EliminareDocumenti() As String
            Get
                Return ResourceManager.GetString("str_EliminareDocumenti", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Sto procedendo con la generazione dei file PDF...
        '''</summary>
        Friend Shared ReadOnly Property str_GenerazionePdf() As String
            Get
                Return ResourceManager.GetString("str_GenerazionePdf", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Il server DocMt comunica che non è disponibile alcun aggiornamento per il software installato..
        '''</summary>
        Friend Shared ReadOnly Property str_NessunAggiornamento() As String
            Get
                Return ResourceManager.GetString("str_NessunAggiornamento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Nessuna data.
        '''</summary>
        Friend Shared ReadOnly Property str_NullDate() As String
            Get
                Return ResourceManager.GetString("str_NullDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Pagina {0} di {1}.
        '''</summary>
        Friend Shared ReadOnly Property str_PaginaDi() As String
            Get
                Return ResourceManager.GetString("str_PaginaDi", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Il server DocMt comunica che è disponibile un aggiornamento:.
        '''</summary>
        Friend Shared ReadOnly Property str_ScaricareAggiornamento() As String
            Get
                Return ResourceManager.GetString("str_ScaricareAggiornamento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a senza nome.
        '''</summary>
        Friend Shared ReadOnly Property str_SenzaNome() As String
            Get
                Return ResourceManager.GetString("str_SenzaNome", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Versione.
        '''</summary>
        Friend Shared ReadOnly Property str_Versione() As String
            Get
                Return ResourceManager.GetString("str_Versione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Adatta alla pagina.
        '''</summary>
        Friend Shared ReadOnly Property ui_AdattaAllaPagina() As String
            Get
                Return ResourceManager.GetString("ui_AdattaAllaPagina", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A destra.
        '''</summary>
        Friend Shared ReadOnly Property ui_ADestra() As String
            Get
                Return ResourceManager.GetString("ui_ADestra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Al centro.
        '''</summary>
        Friend Shared ReadOnly Property ui_AlCentro() As String
            Get
                Return ResourceManager.GetString("ui_AlCentro", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Altezza.
        '''</summary>
        Friend Shared ReadOnly Property ui_Altezza() As String
            Get
                Return ResourceManager.GetString("ui_Altezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a A sinistra.
        '''</summary>
        Friend Shared ReadOnly Property ui_ASinistra() As String
            Get
                Return ResourceManager.GetString("ui_ASinistra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Autore.
        '''</summary>
        Friend Shared ReadOnly Property ui_Autore() As String
            Get
                Return ResourceManager.GetString("ui_Autore", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a cm.
        '''</summary>
        Friend Shared ReadOnly Property ui_Cm() As String
            Get
                Return ResourceManager.GetString("ui_Cm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Colonna.
        '''</summary>
        Friend Shared ReadOnly Property ui_Colonna0() As String
            Get
                Return ResourceManager.GetString("ui_Colonna0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Compressione.
        '''</summary>
        Friend Shared ReadOnly Property ui_Compressione() As String
            Get
                Return ResourceManager.GetString("ui_Compressione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dimensione pagina.
        '''</summary>
        Friend Shared ReadOnly Property ui_DimensionePagina() As String
            Get
                Return ResourceManager.GetString("ui_DimensionePagina", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Disposizione.
        '''</summary>
        Friend Shared ReadOnly Property ui_Disposizione() As String
            Get
                Return ResourceManager.GetString("ui_Disposizione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Disposizione orizzontale.
        '''</summary>
        Friend Shared ReadOnly Property ui_DisposizioneOrizzontale() As String
            Get
                Return ResourceManager.GetString("ui_DisposizioneOrizzontale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Disposizione verticale.
        '''</summary>
        Friend Shared ReadOnly Property ui_DisposizioneVerticale() As String
            Get
                Return ResourceManager.GetString("ui_DisposizioneVerticale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Dpi.
        '''</summary>
        Friend Shared ReadOnly Property ui_Dpi() As String
            Get
                Return ResourceManager.GetString("ui_Dpi", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a In alto.
        '''</summary>
        Friend Shared ReadOnly Property ui_InAlto() As String
            Get
                Return ResourceManager.GetString("ui_InAlto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a In basso.
        '''</summary>
        Friend Shared ReadOnly Property ui_InBasso() As String
            Get
                Return ResourceManager.GetString("ui_InBasso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Larghezza.
        '''</summary>
        Friend Shared ReadOnly Property ui_Larghezza() As String
            Get
                Return ResourceManager.GetString("ui_Larghezza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Numero di serie.
        '''</summary>
        Friend Shared ReadOnly Property ui_Licenza() As String
            Get
                Return ResourceManager.GetString("ui_Licenza", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Licenza.
        '''</summary>
        Friend Shared ReadOnly Property ui_LicenzaTitolo() As String
            Get
                Return ResourceManager.GetString("ui_LicenzaTitolo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Mantieni proporzioni.
        '''</summary>
        Friend Shared ReadOnly Property ui_MantieniProporzioni() As String
            Get
                Return ResourceManager.GetString("ui_MantieniProporzioni", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a No.
        '''</summary>
        Friend Shared ReadOnly Property ui_No() As String
            Get
                Return ResourceManager.GetString("ui_No", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Oggetto.
        '''</summary>
        Friend Shared ReadOnly Property ui_Oggetto() As String
            Get
                Return ResourceManager.GetString("ui_Oggetto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Ok.
        '''</summary>
        Friend Shared ReadOnly Property ui_Ok() As String
            Get
                Return ResourceManager.GetString("ui_Ok", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Orientamento.
        '''</summary>
        Friend Shared ReadOnly Property ui_Orientamento() As String
            Get
                Return ResourceManager.GetString("ui_Orientamento", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Orizzontale.
        '''</summary>
        Friend Shared ReadOnly Property ui_Orizzontale() As String
            Get
                Return ResourceManager.GetString("ui_Orizzontale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Qualità.
        '''</summary>
        Friend Shared ReadOnly Property ui_Qualita() As String
            Get
                Return ResourceManager.GetString("ui_Qualita", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Riga.
        '''</summary>
        Friend Shared ReadOnly Property ui_Riga0() As String
            Get
                Return ResourceManager.GetString("ui_Riga0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Si.
        '''</summary>
        Friend Shared ReadOnly Property ui_Si() As String
            Get
                Return ResourceManager.GetString("ui_Si", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Conversione.
        '''</summary>
        Friend Shared ReadOnly Property ui_TipoConversione() As String
            Get
                Return ResourceManager.GetString("ui_TipoConversione", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Titolo.
        '''</summary>
        Friend Shared ReadOnly Property ui_Titolo() As String
            Get
                Return ResourceManager.GetString("ui_Titolo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Verticale.
        '''</summary>
        Friend Shared ReadOnly Property ui_Verticale() As String
            Get
                Return ResourceManager.GetString("ui_Verticale", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una stringa localizzata simile a Visualizza risultato.
        '''</summary>
        Friend Shared ReadOnly Property ui_VisualizzaRisultato() As String
            Get
                Return ResourceManager.GetString("ui_VisualizzaRisultato", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
