<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScript
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mai con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.wbScript = New MSHTML.WebBrowser()
        Me.tmrAggiorna = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'wbScript
        '
        Me.wbScript.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbScript.Location = New System.Drawing.Point(0, 0)
        Me.wbScript.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbScript.Name = "wbScript"
        Me.wbScript.Size = New System.Drawing.Size(284, 264)
        Me.wbScript.TabIndex = 0
        '
        'tmrAggiorna
        '
        Me.tmrAggiorna.Interval = 170
        '
        'frmScript
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.wbScript)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmScript"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmScript"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents wbScript As MSHTML.WebBrowser
    Friend WithEvents tmrAggiorna As System.Windows.Forms.Timer
End Class
