''' <summary>
''' Form con licenza d'uso per PDFDocScout
''' </summary>
Public Class frmLicenzaPdf
    ''' <summary>
    ''' Localizzo la maschera
    ''' </summary>
    Private Sub Localize()

        Dim oLoc As FenroDor.Localize.DsLocalize = pDsLocalize

        ' The window title is looked up using the form's own Name as the key.
        Me.Text = oLoc.GetString(Me.Name)

        oLoc.SetUI(Me.lbl_LicenzaTitolo)
        oLoc.SetUI(Me.lbl_Licenza)

        ' The accept and cancel buttons reuse the shared Ok and Annulla captions instead of
        ' form-specific strings.
        oLoc.SetButton(Me.btnAccetto, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Ok)
        oLoc.SetButton(Me.btnAnnulla, FenroDor.Localize.DsLocalize.DsLocalizeCommonButton.dslcb_Annulla)

        oLoc = Nothing

    End Sub

    ''' <summary>
    ''' Localize runs on Load, so the translated texts are set before the form is first shown.
    ''' </summary>
    Private Sub frmLicenzaPdf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Localize()
    End Sub
End Class
