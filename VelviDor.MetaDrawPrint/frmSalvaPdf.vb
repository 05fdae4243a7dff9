''' <summary>
''' Dialog that collects PDF export options: page size and orientation, layout alignment,
''' resolution, compression, conversion type and author. On load it localizes captions, fills each
''' combo from a fixed list or an enum, restores saved preferences by item index, then derives the
''' page dimensions and enables or disables the alignment combos. Changing the page size or either
''' fit checkbox re-runs those two derivations. Pressing OK writes the DPI, compression, conversion
''' type, author and show-result choices back to the user settings.
''' </summary>
Public Class frmSalvaPdf
#Region " Procedure Locali "
    Private Sub Localize()
        ' Captions come from the shared localizer; OK and Cancel use its common button texts, and
        ' every other control is resolved through SetUI.
        With modGenerale.pDsLocalize
            Me.Text = .GetString(Me.Name)
            .SetButton(Me.btnOk, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Ok)
            .SetButton(Me.btnAnnulla, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Annulla)

            .SetUI(Me.lbl_DimensionePagina)
            .SetUI(Me.lbl_Larghezza)
            .SetUI(Me.lbl_Altezza)
            .SetUI(Me.lbl_0_Cm)
            .SetUI(Me.lbl_1_Cm)
            .SetUI(Me.lbl_Orientamento)
            .SetUI(Me.lbl_Disposizione)
            .SetUI(Me.lbl_DisposizioneOrizzontale)
            .SetUI(Me.lbl_DisposizioneVerticale)
            .SetUI(Me.lbl_Qualita)
            .SetUI(Me.lbl_Dpi)
            .SetUI(Me.lbl_Compressione)
            .SetUI(Me.lbl_TipoConversione)
            .SetUI(Me.lbl_Titolo)
            .SetUI(Me.lbl_Autore)
            .SetUI(Me.lbl_Oggetto)
            .SetUI(Me.rdb_Verticale)
            .SetUI(Me.rdb_Orizzontale)
            .SetUI(Me.chk_AdattaAllaPagina)
            .SetUI(Me.chk_MantieniProporzioni)
            .SetUI(Me.chk_VisualizzaRisultato)
        End With
    End Sub

    Private Sub CaricaDpi()
        With Me.cmbDpi
            ' The setting stores the selected index, not the value, so these entries must keep
            ' this order; a saved index of 2 selects "300".
            .Items.Add("72")
            .Items.Add("150")
            .Items.Add("300")
            .Items.Add("600")
            .Items.Add("1200")
        End With
    End Sub

    Private Sub CaricaCarta()
        With Me.cmbDimensionePagina
            .DataSource = [Enum].GetValues(GetType(DsLocalizePageSize))
            ' Index 1 selects the second member in the enum's declared order.
            .SelectedIndex = 1
        End With
    End Sub

    Private Sub CaricaDisposizionePagina()
        Me.cmbDisposizioneOrizzontale.DataSource = [Enum].GetValues(GetType(enmDcPdfPosizioneOrizzontale))
        Me.cmbDisposizioneVerticale.DataSource = [Enum].GetValues(GetType(enmDcPdfPosizioneVerticale))
    End Sub

    Private Sub CaricaCompressione()
        Me.cmbCompressione.DataSource = [Enum].GetValues(GetType(enmDcPdfCompressione))
    End Sub

    Private Sub CaricaTipoConversione()
        Me.cmbTipoConversione.DataSource = [Enum].GetValues(GetType(enmDcPdfTipoConversione))
    End Sub

    Private Sub frmSalvaPdf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Localize()
        Call CaricaDpi()
        Call CaricaCarta()
        Call CaricaDisposizionePagina()
        Call CaricaCompressione()
        Call CaricaTipoConversione()
        ' Preferences are restored by index, so they must load after the combos are filled; the
        ' page size and layout are derived afterwards so they reflect the restored state.
        Call CaricaPreferenzeUtente()

        Call ImpostaDimensionePagina()
        Call ImpostaImpaginazione()
    End Sub

    Private Sub ImpostaDimensionePagina()
        Me.txtLarghezza.ReadOnly = True
        Me.txtAltezza.ReadOnly = True

        ' The combo's text is turned back into a page size value through the shared localizer.
        Dim paperSize As DsLocalizePageSize = modGenerale.pDsLocalize.GetEnumValue(Me.cmbDimensionePagina.Text, GetType(DsLocalizePageSize))
        Dim height As Single
        Dim width As Single

        If paperSize = DsLocalizePageSize.dslps_A3 Then
            width = 29.7
            height = 42
        ElseIf paperSize = DsLocalizePageSize.dslps_A4 Then
            width = 21
            height = 29.7
        ElseIf paperSize = DsLocalizePageSize.dslps_A5 Then
            width = 14.8
            height = 21
        ElseIf paperSize = DsLocalizePageSize.dslps_B4 Then
            width = 25
            height = 35.3
        ElseIf paperSize = DsLocalizePageSize.dslps_B5 Then
            width = 17.6
            height = 25
        Else
            Me.txtLarghezza.ReadOnly = False
            Me.txtAltezza.ReadOnly = False
        End If

        ' Sizes are in centimetres for portrait; any other orientation swaps them, so A4 becomes
        ' 29.7 wide by 21 high.
        If Me.rdb_Verticale.Checked Then
            Me.txtLarghezza.Text = width.ToString
            Me.txtAltezza.Text = height.ToString
        Else
            Me.txtLarghezza.Text = height
            Me.txtAltezza.Text = width
        End If

        ' Read-only boxes get the button-face colour and editable ones the window colour, so users
        ' can tell which dimensions they can type.
        Me.txtLarghezza.BackColor = IIf(Me.txtLarghezza.ReadOnly, Color.FromKnownColor(KnownColor.ButtonFace), Color.FromKnownColor(KnownColor.Window))
        Me.txtAltezza.BackColor = IIf(Me.txtAltezza.ReadOnly, Color.FromKnownColor(KnownColor.ButtonFace), Color.FromKnownColor(KnownColor.Window))
    End Sub

    Private Sub ImpostaImpaginazione()
        ' The alignment combos are enabled unless the image is fitted to the page without keeping
        ' proportions. With fit on and proportions off, both are disabled; with fit on and
        ' proportions on, they stay enabled.
        Me.cmbDisposizioneOrizzontale.Enabled = (Not Me.chk_AdattaAllaPagina.Checked Or Me.chk_MantieniProporzioni.Checked)
        Me.cmbDisposizioneVerticale.Enabled = (Not Me.chk_AdattaAllaPagina.Checked Or Me.chk_MantieniProporzioni.Checked)
    End Sub

    Private Sub cmbDimensionePagina_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDimensionePagina.SelectedIndexChanged
        Call ImpostaDimensionePagina()
    End Sub

    Private Sub chk_AdattaAllaPagina_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_AdattaAllaPagina.CheckedChanged
        Call ImpostaImpaginazione()
    End Sub

    Private Sub chk_MantieniProporzioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_MantieniProporzioni.CheckedChanged
        Call ImpostaImpaginazione()
    End Sub

    Private Sub CaricaPreferenzeUtente()
        With My.Settings
            ' An empty author defaults to the current user name. This changes the settings in
            ' memory, but they are saved only when OK is pressed.
            If .Autore = String.Empty Then
                .Autore = My.User.Name
            End If

            ' These indexes must be valid for the lists loaded earlier, because assigning an index
            ' outside a combo's range fails.
            Me.cmbDpi.SelectedIndex = .Dpi
            Me.cmbCompressione.SelectedIndex = .Compressione
            Me.cmbTipoConversione.SelectedIndex = .TipoConversione
            Me.txtAutore.Text = .Autore
            Me.chk_VisualizzaRisultato.Checked = .VisualizzaPdf
        End With
    End Sub

    Private Sub SalvaPreferenzeUtente()
        With My.Settings
            .Dpi = Me.cmbDpi.SelectedIndex
            .Compressione = Me.cmbCompressione.SelectedIndex
            .TipoConversione = Me.cmbTipoConversione.SelectedIndex
            .Autore = Me.txtAutore.Text
            .VisualizzaPdf = Me.chk_VisualizzaRisultato.Checked
            ' Save persists the user-scoped settings so the next dialog opens with the same
            ' choices.
            .Save()
        End With
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' OK only stores the preferences here; it does not change the dialog's result.
        Call SalvaPreferenzeUtente()
    End Sub
#End Region
End Class
