<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashForm))
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.HelpLink = New System.Windows.Forms.LinkLabel
        Me.LogoBox = New System.Windows.Forms.PictureBox
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusLabel.BackColor = System.Drawing.Color.Transparent
        Me.StatusLabel.Font = New System.Drawing.Font(My.Resources.lmo, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(12, 184)
        Me.StatusLabel.Name = My.Resources.grj
        Me.StatusLabel.Size = New System.Drawing.Size(793, 20)
        Me.StatusLabel.TabIndex = 2
        Me.StatusLabel.Text = My.Resources.gku
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionLabel
        '
        Me.VersionLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Font = New System.Drawing.Font(My.Resources.lmo, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.Color.Silver
        Me.VersionLabel.Location = New System.Drawing.Point(12, 227)
        Me.VersionLabel.Name = My.Resources.gsi
        Me.VersionLabel.Size = New System.Drawing.Size(793, 20)
        Me.VersionLabel.TabIndex = 3
        Me.VersionLabel.Text = My.Resources.err
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpLink
        '
        Me.HelpLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpLink.BackColor = System.Drawing.Color.Transparent
        Me.HelpLink.Font = New System.Drawing.Font(My.Resources.lmo, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpLink.Location = New System.Drawing.Point(12, 169)
        Me.HelpLink.Name = My.Resources.gvr
        Me.HelpLink.Size = New System.Drawing.Size(793, 19)
        Me.HelpLink.TabIndex = 4
        Me.HelpLink.TabStop = True
        Me.HelpLink.Text = My.Resources.gmk
        Me.HelpLink.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LogoBox
        '
        Me.LogoBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LogoBox.BackColor = System.Drawing.Color.Transparent
        Me.LogoBox.Location = New System.Drawing.Point(61, 30)
        Me.LogoBox.Name = My.Resources.gox
        Me.LogoBox.Size = New System.Drawing.Size(694, 76)
        Me.LogoBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoBox.TabIndex = 5
        Me.LogoBox.TabStop = False
        '
        'SplashForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(817, 513)
        Me.ControlBox = False
        Me.Controls.Add(Me.LogoBox)
        Me.Controls.Add(Me.HelpLink)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = My.Resources.hai
        Me.Text = My.Resources.hbd
        CType(Me.LogoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents HelpLink As System.Windows.Forms.LinkLabel
    Friend WithEvents LogoBox As System.Windows.Forms.PictureBox
End Class
