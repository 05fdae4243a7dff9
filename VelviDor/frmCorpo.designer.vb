<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorpo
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ssCorpo = New System.Windows.Forms.StatusStrip
        Me.ssl_Riga0 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssl_Colonna0 = New System.Windows.Forms.ToolStripStatusLabel
        Me.rtbCorpo = New System.Windows.Forms.RichTextBox
        Me.tmrAggiorna = New System.Windows.Forms.Timer(Me.components)
        Me.ssCorpo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ssCorpo
        '
        Me.ssCorpo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssl_Riga0, Me.ssl_Colonna0})
        Me.ssCorpo.Location = New System.Drawing.Point(0, 240)
        Me.ssCorpo.Name = "ssCorpo"
        Me.ssCorpo.Size = New System.Drawing.Size(284, 24)
        Me.ssCorpo.TabIndex = 0
        Me.ssCorpo.Text = "ssBar"
        '
        'ssl_Riga0
        '
        Me.ssl_Riga0.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ssl_Riga0.Name = "ssl_Riga0"
        Me.ssl_Riga0.Size = New System.Drawing.Size(37, 19)
        Me.ssl_Riga0.Text = "Riga:"
        '
        'ssl_Colonna0
        '
        Me.ssl_Colonna0.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ssl_Colonna0.Name = "ssl_Colonna0"
        Me.ssl_Colonna0.Size = New System.Drawing.Size(59, 19)
        Me.ssl_Colonna0.Text = "Colonna:"
        '
        'rtbCorpo
        '
        Me.rtbCorpo.BackColor = System.Drawing.SystemColors.Window
        Me.rtbCorpo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbCorpo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbCorpo.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbCorpo.Location = New System.Drawing.Point(0, 0)
        Me.rtbCorpo.Name = "rtbCorpo"
        Me.rtbCorpo.ReadOnly = True
        Me.rtbCorpo.Size = New System.Drawing.Size(284, 240)
        Me.rtbCorpo.TabIndex = 1
        Me.rtbCorpo.Text = ""
        Me.rtbCorpo.WordWrap = False
        '
        'tmrAggiorna
        '
        Me.tmrAggiorna.Interval = 170
        '
        'frmCorpo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 264)
        Me.Controls.Add(Me.rtbCorpo)
        Me.Controls.Add(Me.ssCorpo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmCorpo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmCorpo"
        Me.ssCorpo.ResumeLayout(False)
        Me.ssCorpo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ssCorpo As System.Windows.Forms.StatusStrip
    Friend WithEvents rtbCorpo As System.Windows.Forms.RichTextBox
    Friend WithEvents ssl_Riga0 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssl_Colonna0 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrAggiorna As System.Windows.Forms.Timer
End Class
