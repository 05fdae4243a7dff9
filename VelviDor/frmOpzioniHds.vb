' A settings dialog that loads the HDS values from the XML-backed settings into a property grid,
' lets the user edit them, and writes them back. Load runs Localize and then LoadLayout, which
' imports the settings into mSettingsPuriDaMostrare and adds one grid item per setting, keyed by
' the enum ids. Values typed into the grid and folders picked through the in-place button both
' pass through ValidateValue before they are kept. The OK button reads the items back by the same
' ids, passes the four folder values through NormalizzaPercorso, and exports the settings object.
Imports XtremePropertyGrid
Imports VelviDor.modPropertyGrid
Imports System.Windows.Forms
Public Class frmOpzioniHds

    ''' <summary>
    ''' LoadLayout creates and fills this object, and SaveSetting later writes into it. SaveSetting
    ''' assigns into the existing instance without creating one, so LoadLayout must run first.
    ''' </summary>
    Private mSettingsPuriDaMostrare As My.MySettings


#Region "Costanti"

    Private Enum enmDcOptionHdsPropertiesError
        dcope_PercorsoPubblicazioneObbligatorio = 0
    End Enum

    ''' <summary>
    ''' LoadLayout adds the user-name item after the Generale category and the four folder items
    ''' after the Percorsi category.
    ''' </summary>
    Private Enum enmDcOptionPropertyCategories
        dcopc_Generale = 0
        dcopc_Percorsi = 1
    End Enum

    ''' <summary>
    ''' Ids run from 100 to 104 (Utente 100, PercorsoFileStampantiBradaren 104). ValidateValue and
    ''' InplaceButtonDown cast Item.Id back to this enum, so these values must match the ids given
    ''' to the added properties.
    ''' </summary>
    Private Enum enmDcOptionHdsPropertyProperties
        dcohpp_Utente = 100
        dcohpp_Percorso0
        dcohpp_Percorso1
        dcohpp_PercorsoPubblicazione
        dcohpp_PercorsoFileStampantiBradaren
    End Enum

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Each value is read back from the grid by its enum id. The user name is stored as it is, the
    ''' four folders go through NormalizzaPercorso, and then the whole settings object is exported
    ''' in one call.
    ''' </summary>
    Private Sub SaveSetting()

        With mSettingsPuriDaMostrare
            .RHdsUtente = modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_Utente).Value
            .RHdsPercorsoPubblicazione = NormalizzaPercorso(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoPubblicazione).Value)
            .RHdsPercorsoFileStampantiBradaren = NormalizzaPercorso(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoFileStampantiBradaren).Value)
            .RHdsPercorso0 = NormalizzaPercorso(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_Percorso0).Value)
            .RHdsPercorso1 = NormalizzaPercorso(modPropertyGrid.GetProperty(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_Percorso1).Value)
            My.SettingsManager.ExportXmlSettings(mSettingsPuriDaMostrare)
        End With

    End Sub

    Private Sub frmOpzioniHds_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmOpzioniHds_Load(sender As Object, e As EventArgs) Handles Me.Load
        Localize()

        LoadLayout()

        ' The grid is sized once at load from the form height. Resizing the form later does not
        ' change it here.
        AxPropertyGrid.Height = Me.Height - 85
    End Sub

    Private Sub Localize()
        Me.Text = pDsLocalize.GetString(Me.Name)
        pDsLocalize.SetButton(btnOk, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Ok)
        pDsLocalize.SetButton(btnAnnulla, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Annulla)
    End Sub

    Private Sub LoadLayout()
        ' A fresh settings object is filled from the XML store each time the layout loads.
        ' SaveSetting later writes back this same object.
        mSettingsPuriDaMostrare = New My.MySettings
        My.SettingsManager.ImportXmlSettings(mSettingsPuriDaMostrare)
        With AxPropertyGrid
            .VisualTheme = XTPPropertyGridVisualTheme.xtpGridThemeVisualStudio2010
            'Inizia Aggiornamento
            Dim Context As PropertyGridUpdateContext = .BeginUpdate()

            ' Clearing the categories first keeps a repeated LoadLayout from duplicating items.
            ' All changes sit between BeginUpdate and EndUpdate, which share the same context.
            .Categories.Clear()

            .VariableItemsHeight = True

            With modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Generale)
                .Expandable = False
            End With

            modPropertyGrid.AddPropertyString(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_Utente, mSettingsPuriDaMostrare.RHdsUtente)

            With modPropertyGrid.AddCategory(AxPropertyGrid, enmDcOptionPropertyCategories.dcopc_Percorsi)
                .Expandable = False
            End With

            ' The display order differs from the enum order: the publication path and the
            ' printer-file path come before Percorso0 and Percorso1. Only the ids, not the order,
            ' link items to settings.
            modPropertyGrid.AddPropertyFolder(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoPubblicazione, mSettingsPuriDaMostrare.RHdsPercorsoPubblicazione)
            modPropertyGrid.AddPropertyFolder(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoFileStampantiBradaren, mSettingsPuriDaMostrare.RHdsPercorsoFileStampantiBradaren)
            modPropertyGrid.AddPropertyFolder(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_Percorso0, mSettingsPuriDaMostrare.RHdsPercorso0)
            modPropertyGrid.AddPropertyFolder(AxPropertyGrid, enmDcOptionHdsPropertyProperties.dcohpp_Percorso1, mSettingsPuriDaMostrare.RHdsPercorso1)
            .EndUpdate(Context)
        End With
    End Sub

#End Region

#Region "AxPropertyGrid Events"

    Private Sub AxPropertyGrid_AfterEdit(sender As Object, e As AxXtremePropertyGrid._DPropertyGridEvents_AfterEditEvent) Handles AxPropertyGrid.AfterEdit
        ' The cancel flag is set exactly when ValidateValue rejects the new value. A user-name
        ' edit always passes.
        e.cancel = Not ValidateValue(e.item, e.newValue)
    End Sub

    Private Sub AxPropertyGrid_InplaceButtonDown(sender As Object, e As AxXtremePropertyGrid._DPropertyGridEvents_InplaceButtonDownEvent) Handles AxPropertyGrid.InplaceButtonDown
        ' Only the four folder items react to the in-place button. The user-name id matches no
        ' case, so nothing happens.
        Select Case CType(e.button.Item.Id, enmDcOptionHdsPropertyProperties)
            Case enmDcOptionHdsPropertyProperties.dcohpp_Percorso0, enmDcOptionHdsPropertyProperties.dcohpp_Percorso1, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoPubblicazione, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoFileStampantiBradaren
                With New FolderBrowserDialog
                    .Description = .Description
                    ' The dialog opens on the item's current value. Convert.ToString turns a
                    ' Nothing value into an empty string.
                    .SelectedPath = Convert.ToString(e.button.Item.Value)
                    .ShowNewFolderButton = True
                    .RootFolder = Environment.SpecialFolder.Desktop

                    If .ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                        ' A picked folder is validated like a typed one before it replaces the
                        ' item value. Cancelling the dialog leaves the value untouched.
                        If ValidateValue(e.button.Item, .SelectedPath) Then
                            e.button.Item.Value = .SelectedPath
                        End If
                    End If
                End With
        End Select
    End Sub

#End Region
#Region "ValidateValue"
    ''' <summary>
    ''' Verifica la validità del valore appena inserito
    ''' </summary>
    Private Function ValidateValue(ByVal PropertyItem As XtremePropertyGrid.PropertyGridItem, ByVal newValue As String) As Boolean
        ' blnErrore is an error flag, set True on failure; the function returns its negation, so
        ' True means the value is accepted.
        Dim blnErrore As Boolean

        ' Only the four folder ids are checked. Any other id, such as Utente, leaves blnErrore
        ' False and is accepted.
        Select Case CType(PropertyItem.Id, enmDcOptionHdsPropertyProperties)
            Case enmDcOptionHdsPropertyProperties.dcohpp_Percorso0, enmDcOptionHdsPropertyProperties.dcohpp_Percorso1, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoPubblicazione, enmDcOptionHdsPropertyProperties.dcohpp_PercorsoFileStampantiBradaren
                ' An empty path is accepted without touching the file system; for example,
                ' clearing a folder field returns True. A non-empty path must name an existing
                ' directory.
                If newValue <> String.Empty Then
                    Try
                        With My.Computer.FileSystem.GetDirectoryInfo(newValue)
                            If .Exists = False Then
                                MessageBox.Show(pDsLocalize.GetString(FenroDor.Localize.DsLocalize.DsLocalizeCommonError.dslcme_PercorsoInesistente), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                blnErrore = True
                            Else
                                blnErrore = False
                            End If
                        End With
                    Catch eErr As Exception
                        ' GetDirectoryInfo can throw for a malformed path. Its message is shown
                        ' and the value is rejected instead of the exception leaving the grid
                        ' event.
                        MessageBox.Show(eErr.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        blnErrore = True
                    End Try

                End If
        End Select
        Return Not blnErrore
    End Function
#End Region

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        ' Grid values are written to the settings store only when this runs.
        Me.SaveSetting()
    End Sub
End Class
