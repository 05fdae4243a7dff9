<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocumento))
        Me.xcbMain = New AxXtremeCommandBars.AxCommandBars
        Me.ximTB = New AxXtremeCommandBars.AxImageManager
        Me.MetaDrawPro = New BTIS.MetaDraw.MetaDraw
        Me.xdpMain = New AxXtremeDockingPane.AxDockingPane
        Me.tmrScrollPagina = New System.Windows.Forms.Timer(Me.components)
        Me.tmrCaricaDocumento = New System.Windows.Forms.Timer(Me.components)
        CType(Me.xcbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ximTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MetaDrawPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xdpMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'xcbMain
        '
        Me.xcbMain.Enabled = True
        Me.xcbMain.Location = New System.Drawing.Point(42, 268)
        Me.xcbMain.Name = "xcbMain"
        Me.xcbMain.OcxState = CType(resources.GetObject("xcbMain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xcbMain.Size = New System.Drawing.Size(24, 24)
        Me.xcbMain.TabIndex = 1
        '
        'ximTB
        '
        Me.ximTB.Enabled = True
        Me.ximTB.Location = New System.Drawing.Point(72, 268)
        Me.ximTB.Name = "ximTB"
        Me.ximTB.OcxState = CType(resources.GetObject("ximTB.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ximTB.Size = New System.Drawing.Size(24, 24)
        Me.ximTB.TabIndex = 2
        '
        'MetaDrawPro
        '
        Me.MetaDrawPro.Location = New System.Drawing.Point(125, 26)
        Me.MetaDrawPro.Name = "MetaDrawPro"
        Me.MetaDrawPro.ScrollBars = BTIS.MetaDraw.ScrollBarStyle.mdScrollBarBoth
        Me.MetaDrawPro.ScrollMouse = CType((BTIS.MetaDraw.ScrollType.mdMouseLeft Or BTIS.MetaDraw.ScrollType.mdMouseUp), BTIS.MetaDraw.ScrollType)
        Me.MetaDrawPro.Size = New System.Drawing.Size(265, 208)
        Me.MetaDrawPro.TabIndex = 0
        Me.MetaDrawPro.TextVAlign = BTIS.MetaDraw.TextVAlign.mdVTextAlignBottom
        Me.MetaDrawPro.Visible = False
        Me.MetaDrawPro.WarningForUnsupportedOperatingSystem = False
        '
        'xdpMain
        '
        Me.xdpMain.Enabled = True
        Me.xdpMain.Location = New System.Drawing.Point(12, 268)
        Me.xdpMain.Name = "xdpMain"
        Me.xdpMain.OcxState = CType(resources.GetObject("xdpMain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.xdpMain.Size = New System.Drawing.Size(24, 24)
        Me.xdpMain.TabIndex = 5
        '
        'tmrCaricaDocumento
        '
        Me.tmrCaricaDocumento.Interval = 25
        '
        'frmDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 561)
        Me.Controls.Add(Me.MetaDrawPro)
        Me.Controls.Add(Me.ximTB)
        Me.Controls.Add(Me.xcbMain)
        Me.Controls.Add(Me.xdpMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 300)
        Me.Name = "frmDocumento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "frmDocumento"
        CType(Me.xcbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ximTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MetaDrawPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xdpMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents xcbMain As AxXtremeCommandBars.AxCommandBars
    Friend WithEvents ximTB As AxXtremeCommandBars.AxImageManager
    Friend WithEvents MetaDrawPro As BTIS.MetaDraw.MetaDraw
    Private WithEvents xdpMain As AxXtremeDockingPane.AxDockingPane
    Friend WithEvents tmrScrollPagina As System.Windows.Forms.Timer
    Friend WithEvents tmrCaricaDocumento As System.Windows.Forms.Timer
End Class
