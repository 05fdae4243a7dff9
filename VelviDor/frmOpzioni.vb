' Shows the application's options in an Xtreme property grid and writes them back. On load,
' LoadLayout imports the stored settings into a fresh My.MySettings kept in
' mSettingsPuriDaMostrare, then builds categories and items, each tagged with an ID from the
' property enum; yes/no settings appear as localized Si/No list values. ValidateValue checks a new
' value both when it is typed (AfterEdit) and when it is picked through the folder dialog.
' Pressing OK runs SaveSetting, which reads every item back by the same ID, converts it to the
' setting's type, exports the settings as XML and updates the Windows autostart entry.
Imports XtremePropertyGrid
Imports FenroDor.Localize

Public Class frmOpzioni
    ''' <summary>
    ''' Categorie del propertygrid, vengono usati gli stessi numeri per quelle di DS-Net
    ''' </summary>
    Private Enum enmDcOptionPropertyCategories
        ''' <summary>
        ''' Generale, Percorsi, Anteprima and Sistema become top-level categories;
        ''' DimensioniFinestra, Connessione and Opzioni are added as sub-categories of Anteprima,
        ''' and Aggiornamenti is created only when web update is on.
        ''' </summary>
        dcopc_Generale = 0
        dcopc_Aggiornamenti = 1
        dcopc_Percorsi = 2
        dcopc_Anteprima = 3
        dcopc_Connessione = 4
        dcopc_Opzioni = 5
        dcopc_DimensioniFinestra = 6
        dcopc_Sistema = 7
    End Enum
    ''' <summary>
    ''' Campi del propertygrid, vengono usati gli stessi numeri per quelle di DS-Net
    ''' </summary>
    Private Enum enmDcOptionPropertyProperties
        ''' <summary>
        ''' Each value is a grid item ID: LoadLayout creates the item with it, SaveSetting reads the
        ''' item back through it, and ValidateValue and InplaceButtonDown cast the item's Id back to
        ''' this enum to pick their case. The range 100-120 does not overlap the category values
        ''' 0-7.
        ''' </summary>
        dcopp_Utente = 100
        dcopp_EseguiConAvvioWindows = 101
        dcopp_AvvioIconizzato = 102
        dcopp_InstallaAggiornamenti = 103
        dcopp_UsaPercorsoRicercaAggiornamenti = 104
        dcopp_URLAggiornamenti = 105
        dcopp_PercorsoLavoro = 106
        dcopp_IndirizzoRemoto = 107
        dcopp_PortaRemota = 108
        dcopp_IndirizzoLocale = 109
        dcopp_PortaLocale = 110
        dcopp_RemoteHds = 111
        dcopp_InviaDocumento = 112
        dcopp_EmulaFronteRetro = 113
        dcopp_FinestraDocumento_Larghezza = 114
        dcopp_FinestraDocumento_Altezza = 115
        dcopp_FinestraDocumento_ZoomModalita = 116
        dcopp_UsaCompressione = 117
        dcopp_NotificaAggiornamenti = 118
        ''' <summary>
        ''' Display only: LoadLayout makes this item read-only and SaveSetting never reads it back.
        ''' </summary>
        dcopp_UpTime = 119
        dcopp_DsNetPreviewServerUrl = 120
    End Enum
    Private Enum enmDcOptionPropertiesError
        dcope_UtenteObbligatorio = 0
        dcope_ServerObbligatorio = 1
    End Enum

    ''' <summary>
    ''' Settings instance shared by LoadLayout, which fills it and shows it, and SaveSetting, which
    ''' overwrites it from the grid and exports it, so LoadLayout must have run before SaveSetting.
    ''' </summary>
    Private mSettingsPuriDaMostrare As My.MySettings

    ''' <summary>
    ''' Copies every grid value into mSettingsPuriDaMostrare by item ID, then persists the result.
    ''' No validation happens here; values were already checked per edit by ValidateValue.
    ''' </summary>
    Private Sub SaveSetting()
        With Me.mSettingsPuriDaMostrare
            .Utente = CStr(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_Utente).Value)
            ' The grid holds yes/no as the localized text of a DsLocalizeCommonSiNo member;
            ' GetEnumValue maps that text back to the member and CBool yields False only for a
            ' member whose value is zero, reversing the If(...) mapping in LoadLayout.
            .EseguiConAvvioWindows = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_EseguiConAvvioWindows).Value.ToString(), _
                                                                    GetType(DsLocalize.DsLocalizeCommonSiNo)))
            .AvvioIconizzato = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_AvvioIconizzato).Value.ToString(), _
                                                              GetType(DsLocalize.DsLocalizeCommonSiNo)))
            ' The update items are in the grid only with web update on (see LoadLayout).
            If My.ApplicationSettings.DcSettings.AttivaWebUpdate Then
                ' Typed or pasted URLs pass through NormalizzaURL before being stored.
                .URLAggiornamenti = modGenerale.NormalizzaURL(CStr(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_URLAggiornamenti).Value))
                .InstallaAggiornamenti = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_InstallaAggiornamenti).Value.ToString(), _
                                                                        GetType(DsLocalize.DsLocalizeCommonSiNo)))
                .NotificaAggiornamenti = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_NotificaAggiornamenti).Value.ToString(), _
                                                                        GetType(DsLocalize.DsLocalizeCommonSiNo)))
            End If
            ' An empty path is accepted by ValidateValue, so NormalizzaPercorso can receive an
            ' empty string here.
            .PercorsoLavoro = modGenerale.NormalizzaPercorso(CStr(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_PercorsoLavoro).Value))
            ' Zoom mode is shown as a DsLocalizeZoomModalita member and stored as a Short, the
            ' reverse of the CType in LoadLayout.
            .FinestraDocumentoZoomModalita = CShort(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_ZoomModalita).Value.ToString(), _
                                                                             GetType(DsLocalize.DsLocalizeZoomModalita)))
            ' ValidateValue limits these to 30-95, so CShort always fits once an edit has passed.
            .FinestraDocumentoLarghezza = CShort(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_Larghezza).Value)
            .FinestraDocumentoAltezza = CShort(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_Altezza).Value)

            .IndirizzoRemoto = CStr(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_IndirizzoRemoto).Value)
            .PortaRemota = CInt(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_PortaRemota).Value)
            ' The local address and port are hidden in the grid but still read back, so their
            ' loaded values are saved unchanged.
            .IndirizzoLocale = CStr(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_IndirizzoLocale).Value)
            .PortaLocale = CInt(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_PortaLocale).Value)

            'Anteprima
            .DsNetPreviewServerUrl = CStr(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_DsNetPreviewServerUrl).Value)

            .InviaDocumento = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_InviaDocumento).Value.ToString(), _
                                                             GetType(DsLocalize.DsLocalizeCommonSiNo)))
            .EmulaFronteRetro = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_EmulaFronteRetro).Value.ToString(), _
                                                               GetType(DsLocalize.DsLocalizeCommonSiNo)))
            .UsaCompressione = CBool(pDsLocalize.GetEnumValue(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_UsaCompressione).Value.ToString(), _
                                                              GetType(DsLocalize.DsLocalizeCommonSiNo)))

            ' Runs after the web-update block, so it also covers the case where the update items
            ' are not in the grid: an empty imported or edited URL, e.g. "", is replaced by
            ' DefaultURLAggiornamenti before export.
            If String.IsNullOrEmpty(.URLAggiornamenti) Then
                .URLAggiornamenti = .DefaultURLAggiornamenti
            End If

            ' Persists the whole settings object, including values the grid never showed, as they
            ' were imported in LoadLayout.
            My.SettingsManager.ExportXmlSettings(Me.mSettingsPuriDaMostrare)

            ' The HKCU Run key is opened writable (created where it is missing). Autostart is a value named after the
            ' application title, holding the executable path.
            Dim regKey As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            ' Setting the value again overwrites any earlier path for the same title.
            If .EseguiConAvvioWindows Then
                regKey.SetValue(My.Application.Info.Title, System.Windows.Forms.Application.ExecutablePath)
            Else
                ' RegistryKey.DeleteValue throws when the value does not exist, so it is removed
                ' only after GetValue shows it is there.
                If (regKey.GetValue(My.Application.Info.Title) IsNot Nothing) Then
                    regKey.DeleteValue(My.Application.Info.Title)
                End If
            End If
            ' Releases the registry handle opened by CreateSubKey.
            regKey.Close()

        End With
    End Sub

    Private Sub frmOpzioni_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub

    Private Sub frmOpzioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Localize sets the form text and buttons; LoadLayout then builds the grid contents.
        Me.Localize()
        Me.LoadLayout()
        AxPropertyGrid.Height = Me.Height - 85
    End Sub

    Private Sub Localize()
        ' The form title is looked up using the form's Name as the key.
        Me.Text = pDsLocalize.GetString(Me.Name)

        pDsLocalize.SetButton(btnOk, DsLocalize.DsLocalizeCommonButton.dslcb_Ok)
        pDsLocalize.SetButton(btnAnnulla, DsLocalize.DsLocalizeCommonButton.dslcb_Annulla)
    End Sub

    Private Sub LoadLayout()

        ' Uptime is read once, so the Sistema item shows the value at the moment the form was
        ' loaded and does not update.
        Dim ts As TimeSpan = modGenerale.GetUpTime

        ' cerco di importare dei settings vuoti in quanto inizializzati con quanto di default restituito dalle funzioni del Type
        ' e non quelli di default nel file .settings (come non sarebbe dovuto essere)
        Me.mSettingsPuriDaMostrare = New My.MySettings
        ' Fills the new instance from the stored XML so the grid shows the saved values;
        ' SaveSetting later exports this same instance.
        My.SettingsManager.ImportXmlSettings(Me.mSettingsPuriDaMostrare)


        With AxPropertyGrid
            .VisualTheme = XTPPropertyGridVisualTheme.xtpGridThemeOffice2007
            ' The context from BeginUpdate is passed to EndUpdate at the end, so every add below
            ' is applied as one batch.
            Dim pgc As PropertyGridUpdateContext = .BeginUpdate()
            ' Clearing first leaves the grid holding only the items added below, with no duplicate
            ' IDs if the layout is rebuilt.
            .Categories.Clear()
            .VariableItemsHeight = True

            'Opzioni generali 
            Dim pgiGenerali As PropertyGridItem = modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Generale)
            pgiGenerali.Expandable = False
            modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_Utente, Me.mSettingsPuriDaMostrare.Utente)
            ' Boolean settings are shown as a Si/No list: True selects dslcyn_Si, False dslcyn_No;
            ' SaveSetting converts the chosen text back.
            modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_EseguiConAvvioWindows, _
                                           CType(If(Me.mSettingsPuriDaMostrare.EseguiConAvvioWindows, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))
            modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_AvvioIconizzato, _
                                           CType(If(Me.mSettingsPuriDaMostrare.AvvioIconizzato, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))

            'Opzioni aggiornamenti
            If (My.ApplicationSettings.DcSettings.AttivaWebUpdate) Then
                ' This condition must match the one in SaveSetting; otherwise SaveSetting would
                ' look up update items that are not in the grid.
                Dim pgiAggiornamenti As PropertyGridItem = modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Aggiornamenti)
                pgiAggiornamenti.Expandable = False
                modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_URLAggiornamenti, Me.mSettingsPuriDaMostrare.URLAggiornamenti)
                modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_InstallaAggiornamenti, _
                                               CType(If(Me.mSettingsPuriDaMostrare.InstallaAggiornamenti, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))
                modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_NotificaAggiornamenti, _
                                               CType(If(Me.mSettingsPuriDaMostrare.NotificaAggiornamenti, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))
            End If

            'Opzioni percorsi
            Dim pgiPercorsi As PropertyGridItem = modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Percorsi)
            pgiPercorsi.Expandable = False
            ' InplaceButtonDown opens a folder dialog for this ID, and ValidateValue checks the
            ' chosen or typed path.
            modPropertyGrid.AddPropertyFolder(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_PercorsoLavoro, Me.mSettingsPuriDaMostrare.PercorsoLavoro)

            ' Opzioni anteprima
            Dim pgiAnteprima As PropertyGridItem = modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Anteprima)
            pgiAnteprima.Expandable = False

            Dim pgiDimensioniFinestra As PropertyGridItem = modPropertyGrid.AddSubCategory(pgiAnteprima, enmDcOptionPropertyCategories.dcopc_DimensioniFinestra)
            ' The stored Short is cast to the zoom enum so the list shows the matching localized
            ' member.
            modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_ZoomModalita, _
                                           CType(Me.mSettingsPuriDaMostrare.FinestraDocumentoZoomModalita, DsLocalize.DsLocalizeZoomModalita))
            ' Width and height are edited as numbers and checked by ValidateValue against 30-95.
            modPropertyGrid.AddPropertyNumber(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_Larghezza, Me.mSettingsPuriDaMostrare.FinestraDocumentoLarghezza)
            modPropertyGrid.AddPropertyNumber(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_Altezza, Me.mSettingsPuriDaMostrare.FinestraDocumentoAltezza)

            Dim pgiConnessioneRemota As PropertyGridItem = modPropertyGrid.AddSubCategory(pgiAnteprima, enmDcOptionPropertyCategories.dcopc_Connessione)
            modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_IndirizzoRemoto, Me.mSettingsPuriDaMostrare.IndirizzoRemoto)
            modPropertyGrid.AddPropertyNumber(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_PortaRemota, Me.mSettingsPuriDaMostrare.PortaRemota)
            ' Hidden items are still created so SaveSetting can read them back by ID.
            modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_IndirizzoLocale, Me.mSettingsPuriDaMostrare.IndirizzoLocale).Hidden = True
            modPropertyGrid.AddPropertyNumber(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_PortaLocale, Me.mSettingsPuriDaMostrare.PortaLocale).Hidden = True

            Dim ProprietaDsNetPreviewServerUrl As PropertyGridItem = modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_DsNetPreviewServerUrl, Me.mSettingsPuriDaMostrare.DsNetPreviewServerUrl)
            ProprietaDsNetPreviewServerUrl.Description = ProprietaDsNetPreviewServerUrl.Description & vbNewLine & "http://nomeserverdsmt"

            Dim pgiOpzioni As PropertyGridItem = modPropertyGrid.AddSubCategory(pgiAnteprima, enmDcOptionPropertyCategories.dcopc_Opzioni)
            modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_InviaDocumento, _
                                           CType(If(Me.mSettingsPuriDaMostrare.InviaDocumento, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))
            modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_EmulaFronteRetro, _
                                           CType(If(Me.mSettingsPuriDaMostrare.EmulaFronteRetro, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))
            modPropertyGrid.AddPropertyList(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_UsaCompressione, _
                                           CType(If(Me.mSettingsPuriDaMostrare.UsaCompressione, DsLocalize.DsLocalizeCommonSiNo.dslcyn_Si, DsLocalize.DsLocalizeCommonSiNo.dslcyn_No), DsLocalize.DsLocalizeCommonSiNo))

            'populate the PropertyGrid with the information about the system

            'Sistema
            Dim PgcSistema As PropertyGridItem = modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Sistema)
            ' The custom TimeSpan format gives a compact form: 1 day, 2 hours, 3 minutes and 4
            ' seconds become "1g 2h 3m 4s".
            Dim PropUpTimeExt As PropertyGridItem = modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionPropertyProperties.dcopp_UpTime, _
                                                                                     ts.ToString("d'g 'h'h 'm'm 's's'"))
            ' Read-only because the uptime is information, not a setting.
            PropUpTimeExt.ReadOnly = True
            ' The description gets the same span spelled out in words, e.g. " 1 giorni, 2 ore, 3
            ' minuti e 4 secondi".
            PropUpTimeExt.Description &= " " & ts.ToString("d' giorni, 'h' ore, 'm' minuti e 's' secondi'")

            .EndUpdate(pgc)
        End With

    End Sub

    Private Sub AxPropertyGrid_AfterEdit(ByVal sender As Object, ByVal e As AxXtremePropertyGrid._DPropertyGridEvents_AfterEditEvent) Handles AxPropertyGrid.AfterEdit
        ' Cancelling the event rejects the edit when ValidateValue fails; the user has already
        ' seen its error message.
        e.cancel = Not Me.ValidateValue(e.item, e.newValue)
    End Sub

    Private Sub AxPropertyGrid_InplaceButtonDown(ByVal sender As Object, ByVal e As AxXtremePropertyGrid._DPropertyGridEvents_InplaceButtonDownEvent) Handles AxPropertyGrid.InplaceButtonDown
        ' Only the working path item has a case here; a button on any other item does nothing.
        Dim PropertyId As enmDcOptionPropertyProperties = CType(e.button.Item.Id, enmDcOptionPropertyProperties)
        Select Case PropertyId
            Case enmDcOptionPropertyProperties.dcopp_PercorsoLavoro
                Dim folderDlg As New FolderBrowserDialog
                With folderDlg
                    .Description = .Description
                    ' The dialog opens on the item's current value, with Desktop as the root of
                    ' the tree.
                    .SelectedPath = Convert.ToString(e.button.Item.Value)
                    .ShowNewFolderButton = True
                    .RootFolder = Environment.SpecialFolder.Desktop
                    Select Case .ShowDialog(Me)
                        Case DialogResult.OK
                            ' A chosen folder is assigned only if it passes the same rules as a
                            ' typed value, e.g. a network share starting with \\ is refused.
                            If Me.ValidateValue(e.button.Item, .SelectedPath) Then
                                e.button.Item.Value = .SelectedPath
                            End If
                    End Select
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Returns True when the value is acceptable for the item; any item ID without a case below is
    ''' always accepted. Each rejection shows its own message box before returning False.
    ''' </summary>
    Private Function ValidateValue(ByVal PropertyItem As PropertyGridItem, ByVal newValue As String) As Boolean
        Dim blnErrore As Boolean

        '// Check for the properties that require numeric values
        Dim PropertyId As enmDcOptionPropertyProperties = CType(PropertyItem.Id, enmDcOptionPropertyProperties)
        Select Case PropertyId
            Case enmDcOptionPropertyProperties.dcopp_PercorsoLavoro
                ' An empty path is allowed and skips the checks below.
                If newValue = String.Empty Then Return True
                ' Paths starting with \\, such as \\server\share, are rejected: only local paths
                ' are accepted.
                If newValue.Length >= 2 AndAlso newValue.Substring(0, 2) = "\\" Then
                    MessageBox.Show(pDsLocalize.GetString(DsLocalize.DsLocalizeCommonError.dslcme_PercorsoLocaleObbligatorio), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    blnErrore = True
                Else
                    Try
                        ' The folder must already exist; an invalid path makes GetDirectoryInfo
                        ' throw, and the catch below shows that exception's message instead.
                        If My.Computer.FileSystem.GetDirectoryInfo(newValue).Exists Then
                            blnErrore = False
                        Else
                            MessageBox.Show(pDsLocalize.GetString(DsLocalize.DsLocalizeCommonError.dslcme_PercorsoInesistente), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            blnErrore = True
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        blnErrore = True
                    End Try
                End If
            Case enmDcOptionPropertyProperties.dcopp_FinestraDocumento_Larghezza, enmDcOptionPropertyProperties.dcopp_FinestraDocumento_Altezza
                Try
                    ' Convert.ToInt16 throws on non-numeric text or values outside the Int16
                    ' range; the catch reports either case with the exception message.
                    Dim iValue As Integer = Convert.ToInt16(newValue)
                    ' Bounds are inclusive: "30" and "95" pass, "29" and "96" are refused.
                    If iValue < 30 Or iValue > 95 Then
                        MessageBox.Show(pDsLocalize.GetString(DsLocalize.DsLocalizeCommonError.dslcme_ValoriFuoriIntervallo, "30", "95"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        blnErrore = True
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    blnErrore = True
                End Try
            Case enmDcOptionPropertyProperties.dcopp_DsNetPreviewServerUrl
                ' An empty URL is allowed; the preview server address can be left blank.
                If Not String.IsNullOrEmpty(newValue) Then
                    Dim serverUri As Uri = Nothing
                    blnErrore = Not Uri.TryCreate(newValue, UriKind.Absolute, serverUri) OrElse (serverUri.Scheme <> Uri.UriSchemeHttp AndAlso serverUri.Scheme <> Uri.UriSchemeHttps)
                    If blnErrore Then
                        MessageBox.Show("Indirizzo del server DsNetPreview non valido", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
        End Select

        ' blnErrore starts False, so cases that set nothing return True.
        Return Not blnErrore
    End Function

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK only saves; every value was already validated when it was edited.
        Me.SaveSetting()
    End Sub

End Class
