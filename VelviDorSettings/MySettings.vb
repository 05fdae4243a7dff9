' Settings of the program (002) and of its TCP client (001): one store, kept in the XML file that SettingsManager reads and writes.
Namespace My

    ''' <summary>
    ''' The user's settings, read and written by the program and by DcTcp. The folders are derived
    ''' from PercorsoLavoro, joined with "\".
    ''' </summary>
    Public NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        ''' <summary>
        ''' Built once, when the class is first touched. Synchronized marks the instance so that
        ''' access through its indexer is serialized, and every property below reads and writes this
        ''' one store.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        ''' <summary>
        ''' The shared instance the rest of the program uses. ImportXmlSettings and
        ''' ExportXmlSettings take it as their ApplicationSettingsBase argument, so values loaded
        ''' from the XML file show up here.
        ''' </summary>
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        Public Sub New()
            ' An instance made with New holds its own values, apart from Default, until it is
            ' filled from a file or saved.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Each property stores its value through the base indexer, under a key that must equal the
        ''' property's own name, because the setting is registered by that name. The same name
        ''' becomes the Name attribute in the XML file, so renaming a property leaves an older
        ''' file's value for it unread.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property Utente() As String
            Get
                ' With the empty default, the getter returns an empty string rather than Nothing;
                ' CType only passes through whatever string was stored.
                Return CType(Me("Utente"), String)
            End Get
            Set(ByVal value As String)
                ' Assigning through the indexer raises the base class's SettingChanging event,
                ' which a handler can cancel, and then PropertyChanged. The value stays in memory
                ' until it is saved or exported.
                Me("Utente") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property PercorsoLavoro() As String
            Get
                ' Every Directory property at the end of the class reads this value again on each
                ' call, so changing it moves all of them at once.
                Return CType(Me("PercorsoLavoro"), String)
            End Get
            Set(ByVal value As String)
                Me("PercorsoLavoro") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property IndirizzoRemoto() As String
            Get
                Return CType(Me("IndirizzoRemoto"), String)
            End Get
            Set(ByVal value As String)
                Me("IndirizzoRemoto") = value
            End Set
        End Property

        ''' <summary>
        ''' The default text "0" is converted to the property's Integer type, so an unset port reads
        ''' as 0.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("0")>
        Public Property PortaRemota() As Integer
            Get
                ' CType unboxes the stored object. Values coming from SettingsManager pass through
                ' the Integer converter first, so a non-numeric entry in the file throws there,
                ' not here.
                Return CType(Me("PortaRemota"), Integer)
            End Get
            Set(ByVal value As Integer)
                ' No range check is made: any Integer, negative or above the usual port range, is
                ' stored as given.
                Me("PortaRemota") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property IndirizzoLocale() As String
            Get
                Return CType(Me("IndirizzoLocale"), String)
            End Get
            Set(ByVal value As String)
                Me("IndirizzoLocale") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("0")>
        Public Property PortaLocale() As Integer
            Get
                Return CType(Me("PortaLocale"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("PortaLocale") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("00000000-0000-0000-0000-000000000000")>
        Public Property Licenza() As Guid
            Get
                Return CType(Me("Licenza"), Guid)
            End Get
            Set(ByVal value As Guid)
                Me("Licenza") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean defaults are written as text and parsed with the invariant culture, so "False"
        ''' becomes False.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property InviaDocumento() As Boolean
            Get
                Return CType(Me("InviaDocumento"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("InviaDocumento") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property EmulaFronteRetro() As Boolean
            Get
                Return CType(Me("EmulaFronteRetro"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("EmulaFronteRetro") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property UsaCompressione() As Boolean
            Get
                Return CType(Me("UsaCompressione"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UsaCompressione") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property DsNetPreviewServerUrl() As String
            Get
                Return CType(Me("DsNetPreviewServerUrl"), String)
            End Get
            Set(ByVal value As String)
                Me("DsNetPreviewServerUrl") = value
            End Set
        End Property

        ''' <summary>
        ''' The discovery service and the site list (api/dcnet/...); this machine unless set.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("http://127.0.0.1:5555")>
        Public Property DsNetDiscoveryServerUrl() As String
            Get
                Return CType(Me("DsNetDiscoveryServerUrl"), String)
            End Get
            Set(ByVal value As String)
                Me("DsNetDiscoveryServerUrl") = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike every other Boolean setting in this class, this one starts as True.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("True")>
        Public Property AttivaWebUpdate() As Boolean
            Get
                Return CType(Me("AttivaWebUpdate"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AttivaWebUpdate") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property URLAggiornamenti() As String
            Get
                ' User-scoped and empty by default. No code in this class falls back to
                ' DefaultURLAggiornamenti when it is empty.
                Return CType(Me("URLAggiornamenti"), String)
            End Get
            Set(ByVal value As String)
                Me("URLAggiornamenti") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property NotificaAggiornamenti() As Boolean
            Get
                Return CType(Me("NotificaAggiornamenti"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("NotificaAggiornamenti") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property InstallaAggiornamenti() As Boolean
            Get
                Return CType(Me("InstallaAggiornamenti"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("InstallaAggiornamenti") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property EseguiConAvvioWindows() As Boolean
            Get
                Return CType(Me("EseguiConAvvioWindows"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("EseguiConAvvioWindows") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property AvvioIconizzato() As Boolean
            Get
                Return CType(Me("AvvioIconizzato"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AvvioIconizzato") = value
            End Set
        End Property

        ''' <summary>
        ''' The Short range applies here. The default "80" fits, but a value past 32767 in the XML
        ''' file makes the conversion in ImportXmlSettings throw instead of being stored.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("80")>
        Public Property FinestraDocumentoLarghezza() As Short
            Get
                Return CType(Me("FinestraDocumentoLarghezza"), Short)
            End Get
            Set(ByVal value As Short)
                Me("FinestraDocumentoLarghezza") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("80")>
        Public Property FinestraDocumentoAltezza() As Short
            Get
                Return CType(Me("FinestraDocumentoAltezza"), Short)
            End Get
            Set(ByVal value As Short)
                Me("FinestraDocumentoAltezza") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("0")>
        Public Property FinestraDocumentoZoomModalita() As Short
            Get
                Return CType(Me("FinestraDocumentoZoomModalita"), Short)
            End Get
            Set(ByVal value As Short)
                Me("FinestraDocumentoZoomModalita") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("0")>
        Public Property UI_VisualTheme() As Integer
            Get
                Return CType(Me("UI_VisualTheme"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("UI_VisualTheme") = value
            End Set
        End Property

        ''' <summary>
        ''' Defaults to 24 and is stored as Integer, unlike the Short window sizes above.
        ''' </summary>
        <UserScopedSetting(), DefaultSettingValue("24")>
        Public Property UI_IconSize() As Integer
            Get
                Return CType(Me("UI_IconSize"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("UI_IconSize") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("False")>
        Public Property UI_ShowTextBelowIcons() As Boolean
            Get
                Return CType(Me("UI_ShowTextBelowIcons"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UI_ShowTextBelowIcons") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property MicrosoftPdfPrinter() As String
            Get
                Return CType(Me("MicrosoftPdfPrinter"), String)
            End Get
            Set(ByVal value As String)
                Me("MicrosoftPdfPrinter") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property RHdsUtente() As String
            Get
                Return CType(Me("RHdsUtente"), String)
            End Get
            Set(ByVal value As String)
                Me("RHdsUtente") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property RHdsPercorsoPubblicazione() As String
            Get
                Return CType(Me("RHdsPercorsoPubblicazione"), String)
            End Get
            Set(ByVal value As String)
                Me("RHdsPercorsoPubblicazione") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property RHdsPercorsoFileStampantiBradaren() As String
            Get
                Return CType(Me("RHdsPercorsoFileStampantiBradaren"), String)
            End Get
            Set(ByVal value As String)
                Me("RHdsPercorsoFileStampantiBradaren") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property RHdsPercorso0() As String
            Get
                Return CType(Me("RHdsPercorso0"), String)
            End Get
            Set(ByVal value As String)
                Me("RHdsPercorso0") = value
            End Set
        End Property

        <UserScopedSetting(), DefaultSettingValue("")>
        Public Property RHdsPercorso1() As String
            Get
                Return CType(Me("RHdsPercorso1"), String)
            End Get
            Set(ByVal value As String)
                Me("RHdsPercorso1") = value
            End Set
        End Property

        ''' <summary>
        ''' Application-scoped and given no setter, so program code can only read it. It is still a
        ''' registered property, so ExportXmlSettings writes it along with the user-scoped ones.
        ''' </summary>
        <ApplicationScopedSetting(), DefaultSettingValue("")>
        Public ReadOnly Property DefaultURLAggiornamenti() As String
            Get
                Return CType(Me("DefaultURLAggiornamenti"), String)
            End Get
        End Property

        ''' <summary>
        ''' Computed on every read and not a registered setting, so it is neither saved nor
        ''' exported. With PercorsoLavoro "C:\Lavoro" it yields "C:\Lavoro\Documenti"; with the
        ''' empty default it yields "\Documenti".
        ''' </summary>
        Public ReadOnly Property DirectoryDocumenti() As String
            Get
                Return PercorsoLavoro & "\Documenti"
            End Get
        End Property

        Public ReadOnly Property DirectoryCorpi() As String
            Get
                ' Built on DirectoryDocumenti, so it follows any change to PercorsoLavoro:
                ' "C:\Lavoro" gives "C:\Lavoro\Documenti\Corpi".
                Return DirectoryDocumenti & "\Corpi"
            End Get
        End Property

        Public ReadOnly Property DirectoryRicezione() As String
            Get
                ' A sibling of Corpi inside the same Documenti folder, for example
                ' "C:\Lavoro\Documenti\Ricezione".
                Return DirectoryDocumenti & "\Ricezione"
            End Get
        End Property

        Public ReadOnly Property DirectoryLog() As String
            Get
                ' Sits directly under PercorsoLavoro, beside Documenti rather than inside it.
                Return PercorsoLavoro & "\Log"
            End Get
        End Property

        Public ReadOnly Property DirectoryDownload() As String
            Get
                ' Like the other folders, it is plain string concatenation, so nothing here checks
                ' that the folder exists or creates it.
                Return PercorsoLavoro & "\Download"
            End Get
        End Property

        Public ReadOnly Property DirectoryAggiornamento() As String
            Get
                Return PercorsoLavoro & "\Aggiornamento"
            End Get
        End Property

        Public ReadOnly Property DirectorySetup() As String
            Get
                ' A PercorsoLavoro ending in "\" is not trimmed, so "C:\Lavoro\" gives
                ' "C:\Lavoro\\Setup".
                Return PercorsoLavoro & "\Setup"
            End Get
        End Property
    End Class

End Namespace
