<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVM4a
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
        Me.TLP_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.TLP_message = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.LinkLabel()
        Me.lblContent = New System.Windows.Forms.LinkLabel()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.PNLbuttons = New System.Windows.Forms.Panel()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.TLP_Main.SuspendLayout()
        Me.TLP_message.SuspendLayout()
        Me.PNLbuttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLP_Main
        '
        Me.TLP_Main.AutoSize = True
        Me.TLP_Main.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TLP_Main.ColumnCount = 1
        Me.TLP_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_Main.Controls.Add(Me.TLP_message, 0, 0)
        Me.TLP_Main.Controls.Add(Me.PNLbuttons, 0, 1)
        Me.TLP_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP_Main.Location = New System.Drawing.Point(0, 0)
        Me.TLP_Main.MaximumSize = New System.Drawing.Size(350, 700)
        Me.TLP_Main.Name = "TLP_Main"
        Me.TLP_Main.RowCount = 2
        Me.TLP_Main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_Main.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_Main.Size = New System.Drawing.Size(344, 172)
        Me.TLP_Main.TabIndex = 7
        '
        'TLP_message
        '
        Me.TLP_message.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP_message.AutoSize = True
        Me.TLP_message.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TLP_message.ColumnCount = 2
        Me.TLP_message.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TLP_message.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_message.Controls.Add(Me.LabelIcon, 0, 0)
        Me.TLP_message.Controls.Add(Me.lblTitle, 1, 0)
        Me.TLP_message.Controls.Add(Me.lblContent, 1, 1)
        Me.TLP_message.Controls.Add(Me.lblExpContent, 1, 2)
        Me.TLP_message.Location = New System.Drawing.Point(0, 0)
        Me.TLP_message.Margin = New System.Windows.Forms.Padding(0)
        Me.TLP_message.MaximumSize = New System.Drawing.Size(344, 700)
        Me.TLP_message.Name = "TLP_message"
        Me.TLP_message.RowCount = 4
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TLP_message.Size = New System.Drawing.Size(344, 106)
        Me.TLP_message.TabIndex = 4
        '
        'LabelIcon
        '
        Me.LabelIcon.BackColor = System.Drawing.Color.Transparent
        Me.LabelIcon.Location = New System.Drawing.Point(12, 12)
        Me.LabelIcon.Margin = New System.Windows.Forms.Padding(12, 12, 0, 12)
        Me.LabelIcon.Name = "LabelIcon"
        Me.LabelIcon.Size = New System.Drawing.Size(32, 32)
        Me.LabelIcon.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTitle.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lblTitle.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(53, 16)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(9, 16, 16, 16)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(77, 24)
        Me.lblTitle.TabIndex = 2
        Me.lblTitle.Text = "LabelTitle"
        '
        'lblContent
        '
        Me.lblContent.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblContent.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblContent.AutoSize = True
        Me.lblContent.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblContent.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblContent.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lblContent.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.lblContent.Location = New System.Drawing.Point(56, 64)
        Me.lblContent.Margin = New System.Windows.Forms.Padding(12, 8, 16, 8)
        Me.lblContent.Name = "lblContent"
        Me.lblContent.Size = New System.Drawing.Size(71, 13)
        Me.lblContent.TabIndex = 3
        Me.lblContent.Text = "LabelContent"
        Me.lblContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'lblExpContent
        '
        Me.lblExpContent.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblExpContent.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblExpContent.AutoSize = True
        Me.lblExpContent.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblExpContent.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblExpContent.LinkArea = New System.Windows.Forms.LinkArea(0, 0)
        Me.lblExpContent.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.lblExpContent.Location = New System.Drawing.Point(56, 85)
        Me.lblExpContent.Margin = New System.Windows.Forms.Padding(12, 0, 16, 8)
        Me.lblExpContent.Name = "lblExpContent"
        Me.lblExpContent.Size = New System.Drawing.Size(119, 13)
        Me.lblExpContent.TabIndex = 4
        Me.lblExpContent.Text = "LabelExpandedContent"
        Me.lblExpContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'PNLbuttons
        '
        Me.PNLbuttons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PNLbuttons.AutoSize = True
        Me.PNLbuttons.Controls.Add(Me.btnBack)
        Me.PNLbuttons.Location = New System.Drawing.Point(3, 109)
        Me.PNLbuttons.MaximumSize = New System.Drawing.Size(338, 200)
        Me.PNLbuttons.Name = "PNLbuttons"
        Me.PNLbuttons.Size = New System.Drawing.Size(338, 48)
        Me.PNLbuttons.TabIndex = 5
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.AutoSize = True
        Me.btnBack.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnBack.Location = New System.Drawing.Point(205, 12)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(123, 23)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "Back to the procedure"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'frmVM4a
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(344, 172)
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_Main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(350, 800)
        Me.MinimizeBox = False
        Me.Name = "frmVM4a"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frmVM4a"
        Me.TLP_Main.ResumeLayout(False)
        Me.TLP_Main.PerformLayout()
        Me.TLP_message.ResumeLayout(False)
        Me.TLP_message.PerformLayout()
        Me.PNLbuttons.ResumeLayout(False)
        Me.PNLbuttons.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TLP_Main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TLP_message As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelIcon As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.LinkLabel
    Friend WithEvents lblContent As System.Windows.Forms.LinkLabel
    Friend WithEvents lblExpContent As System.Windows.Forms.LinkLabel
    Friend WithEvents PNLbuttons As System.Windows.Forms.Panel
    Friend WithEvents btnBack As System.Windows.Forms.Button
End Class
