''' <summary>
''' Progress window for PDF export: clicking Abort only disables the button, which the export loop
''' reads as its stop signal, and the form disposes itself once closed.
''' </summary>
Public Class frmAvanzamento

    Private Sub frmAvanzamento_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        btnAbort.Enabled = False
    End Sub
End Class
