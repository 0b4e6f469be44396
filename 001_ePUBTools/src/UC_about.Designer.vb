<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_about
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_about))
        Me.llabHelp = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblVersion2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.llbltitle = New System.Windows.Forms.LinkLabel()
        Me.llabemail = New System.Windows.Forms.LinkLabel()
        Me.InfoPanel = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InfoPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'llabHelp
        '
        Me.llabHelp.AutoSize = True
        Me.llabHelp.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.llabHelp.LinkColor = System.Drawing.Color.Black
        Me.llabHelp.Location = New System.Drawing.Point(56, 46)
        Me.llabHelp.Name = "llabHelp"
        Me.llabHelp.Size = New System.Drawing.Size(62, 13)
        Me.llabHelp.TabIndex = 15
        Me.llabHelp.TabStop = True
        Me.llabHelp.Text = "Online Help"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(15, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Help:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(22, 66)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(184, 86)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 13
        Me.PictureBox1.TabStop = False
        '
        'lblVersion2
        '
        Me.lblVersion2.AutoSize = True
        Me.lblVersion2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion2.Location = New System.Drawing.Point(56, 22)
        Me.lblVersion2.Name = "lblVersion2"
        Me.lblVersion2.Size = New System.Drawing.Size(39, 13)
        Me.lblVersion2.TabIndex = 12
        Me.lblVersion2.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(18, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Mail:"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblVersion.Location = New System.Drawing.Point(2, 22)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(45, 13)
        Me.lblVersion.TabIndex = 10
        Me.lblVersion.Text = "Version:"
        '
        'llbltitle
        '
        Me.llbltitle.AutoSize = True
        Me.llbltitle.Font = New System.Drawing.Font("Impact", 26.25!)
        Me.llbltitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.llbltitle.LinkColor = System.Drawing.Color.Black
        Me.llbltitle.Location = New System.Drawing.Point(30, 11)
        Me.llbltitle.Name = "llbltitle"
        Me.llbltitle.Size = New System.Drawing.Size(176, 43)
        Me.llbltitle.TabIndex = 9
        Me.llbltitle.TabStop = True
        Me.llbltitle.Text = "ePUB Tools"
        Me.llbltitle.VisitedLinkColor = System.Drawing.Color.Black
        '
        'llabemail
        '
        Me.llabemail.AutoSize = True
        Me.llabemail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.llabemail.Location = New System.Drawing.Point(56, 0)
        Me.llabemail.Name = "llabemail"
        Me.llabemail.Size = New System.Drawing.Size(83, 13)
        Me.llabemail.TabIndex = 8
        Me.llabemail.TabStop = True
        Me.llabemail.Text = "epub@publisher.example"
        '
        'InfoPanel
        '
        Me.InfoPanel.AutoSize = True
        Me.InfoPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.InfoPanel.BackColor = System.Drawing.SystemColors.Control
        Me.InfoPanel.Controls.Add(Me.lblVersion)
        Me.InfoPanel.Controls.Add(Me.llabHelp)
        Me.InfoPanel.Controls.Add(Me.llabemail)
        Me.InfoPanel.Controls.Add(Me.Label4)
        Me.InfoPanel.Controls.Add(Me.Label3)
        Me.InfoPanel.Controls.Add(Me.lblVersion2)
        Me.InfoPanel.Location = New System.Drawing.Point(38, 158)
        Me.InfoPanel.Name = "InfoPanel"
        Me.InfoPanel.Size = New System.Drawing.Size(142, 59)
        Me.InfoPanel.TabIndex = 16
        '
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.Controls.Add(Me.llbltitle)
        Me.Panel1.Controls.Add(Me.InfoPanel)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(220, 230)
        Me.Panel1.TabIndex = 17
        '
        'UC_about
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.Panel1)
        Me.Name = "UC_about"
        Me.Size = New System.Drawing.Size(226, 236)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InfoPanel.ResumeLayout(False)
        Me.InfoPanel.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents llabHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents llbltitle As System.Windows.Forms.LinkLabel
    Friend WithEvents llabemail As System.Windows.Forms.LinkLabel
    Friend WithEvents InfoPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
