<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProprieta
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProprieta))
    Me.xpgProprieta = New AxXtremePropertyGrid.AxPropertyGrid
    Me.tmrAggiorna = New System.Windows.Forms.Timer(Me.components)
    CType(Me.xpgProprieta, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'xpgProprieta
    '
    Me.xpgProprieta.Dock = System.Windows.Forms.DockStyle.Fill
    Me.xpgProprieta.Location = New System.Drawing.Point(0, 0)
    Me.xpgProprieta.Name = "xpgProprieta"
    Me.xpgProprieta.OcxState = CType(resources.GetObject("xpgProprieta.OcxState"), System.Windows.Forms.AxHost.State)
    Me.xpgProprieta.Size = New System.Drawing.Size(298, 273)
    Me.xpgProprieta.TabIndex = 3
    '
    'tmrAggiorna
    '
    Me.tmrAggiorna.Interval = 170
    '
    'frmProprieta
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(298, 273)
    Me.Controls.Add(Me.xpgProprieta)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.Name = "frmProprieta"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "frmProprieta"
    CType(Me.xpgProprieta, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents xpgProprieta As AxXtremePropertyGrid.AxPropertyGrid
  Friend WithEvents tmrAggiorna As System.Windows.Forms.Timer
End Class
