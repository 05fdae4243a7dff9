<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplashScreen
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
        Me.picLine0 = New System.Windows.Forms.PictureBox()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblTitolo = New System.Windows.Forms.Label()
        Me.lblMultiThreading = New System.Windows.Forms.Label()
        Me.picIcona = New System.Windows.Forms.PictureBox()
        Me.lblVersione = New System.Windows.Forms.Label()
        Me.picLine1 = New System.Windows.Forms.PictureBox()
        Me.lblSocieta = New System.Windows.Forms.Label()
        CType(Me.picLine0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIcona, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picLine0
        '
        Me.picLine0.Image = My.Resources.Resources.Linea_2px_256
        Me.picLine0.Location = New System.Drawing.Point(34, 120)
        Me.picLine0.Name = "picLine0"
        Me.picLine0.Size = New System.Drawing.Size(273, 2)
        Me.picLine0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLine0.TabIndex = 0
        Me.picLine0.TabStop = False
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblCopyright.Location = New System.Drawing.Point(31, 302)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(71, 16)
        Me.lblCopyright.TabIndex = 1
        Me.lblCopyright.Text = "Copyright"
        '
        'lblTitolo
        '
        Me.lblTitolo.AutoSize = True
        Me.lblTitolo.BackColor = System.Drawing.Color.Transparent
        Me.lblTitolo.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitolo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblTitolo.Location = New System.Drawing.Point(28, 78)
        Me.lblTitolo.Name = "lblTitolo"
        Me.lblTitolo.Size = New System.Drawing.Size(388, 35)
        Me.lblTitolo.TabIndex = 2
        Me.lblTitolo.Text = "Document Client MT .NET"
        '
        'lblMultiThreading
        '
        Me.lblMultiThreading.AutoSize = True
        Me.lblMultiThreading.BackColor = System.Drawing.Color.Transparent
        Me.lblMultiThreading.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiThreading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblMultiThreading.Location = New System.Drawing.Point(313, 113)
        Me.lblMultiThreading.Name = "lblMultiThreading"
        Me.lblMultiThreading.Size = New System.Drawing.Size(103, 16)
        Me.lblMultiThreading.TabIndex = 3
        Me.lblMultiThreading.Text = "MultiThreading"
        Me.lblMultiThreading.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIcona
        '
        Me.picIcona.BackColor = System.Drawing.Color.Transparent
        Me.picIcona.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picIcona.Location = New System.Drawing.Point(34, 12)
        Me.picIcona.Name = "picIcona"
        Me.picIcona.Size = New System.Drawing.Size(48, 48)
        Me.picIcona.TabIndex = 4
        Me.picIcona.TabStop = False
        '
        'lblVersione
        '
        Me.lblVersione.AutoSize = True
        Me.lblVersione.BackColor = System.Drawing.Color.Transparent
        Me.lblVersione.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersione.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblVersione.Location = New System.Drawing.Point(28, 259)
        Me.lblVersione.Name = "lblVersione"
        Me.lblVersione.Size = New System.Drawing.Size(323, 35)
        Me.lblVersione.TabIndex = 5
        Me.lblVersione.Text = "Versione 00.00.00.00"
        '
        'picLine1
        '
        Me.picLine1.Image = My.Resources.Resources.Linea_2px_256
        Me.picLine1.Location = New System.Drawing.Point(34, 297)
        Me.picLine1.Name = "picLine1"
        Me.picLine1.Size = New System.Drawing.Size(434, 2)
        Me.picLine1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLine1.TabIndex = 6
        Me.picLine1.TabStop = False
        '
        'lblSocieta
        '
        Me.lblSocieta.AutoSize = True
        Me.lblSocieta.BackColor = System.Drawing.Color.Transparent
        Me.lblSocieta.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSocieta.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblSocieta.Location = New System.Drawing.Point(88, 12)
        Me.lblSocieta.Name = "lblSocieta"
        Me.lblSocieta.Size = New System.Drawing.Size(165, 16)
        Me.lblSocieta.TabIndex = 7
        Me.lblSocieta.Text = "Societa Esempio"
        '
        'frmSplashScreen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(485, 327)
        Me.Controls.Add(Me.lblSocieta)
        Me.Controls.Add(Me.picLine1)
        Me.Controls.Add(Me.lblVersione)
        Me.Controls.Add(Me.picIcona)
        Me.Controls.Add(Me.lblMultiThreading)
        Me.Controls.Add(Me.lblTitolo)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.picLine0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmSplashScreen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSplashScreen"
        CType(Me.picLine0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIcona, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLine1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picLine0 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblTitolo As System.Windows.Forms.Label
    Friend WithEvents lblMultiThreading As System.Windows.Forms.Label
    Friend WithEvents picIcona As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersione As System.Windows.Forms.Label
    Friend WithEvents picLine1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSocieta As System.Windows.Forms.Label
End Class
