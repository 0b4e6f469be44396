<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCD2a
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCD2a))
        Me.TLP_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.TLP_message = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelIcon = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.LinkLabel()
        Me.lblContent = New System.Windows.Forms.LinkLabel()
        Me.lblExpContent = New System.Windows.Forms.LinkLabel()
        Me.PNLbuttons = New System.Windows.Forms.Panel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnPara = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.TLP_Main.SuspendLayout()
        Me.TLP_message.SuspendLayout()
        Me.PNLbuttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TLP_Main
        '
        resources.ApplyResources(Me.TLP_Main, "TLP_Main")
        Me.TLP_Main.Controls.Add(Me.TLP_message, 0, 0)
        Me.TLP_Main.Controls.Add(Me.PNLbuttons, 0, 1)
        Me.TLP_Main.Name = "TLP_Main"
        '
        'TLP_message
        '
        resources.ApplyResources(Me.TLP_message, "TLP_message")
        Me.TLP_message.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TLP_message.Controls.Add(Me.LabelIcon, 0, 0)
        Me.TLP_message.Controls.Add(Me.lblTitle, 1, 0)
        Me.TLP_message.Controls.Add(Me.lblContent, 1, 1)
        Me.TLP_message.Controls.Add(Me.lblExpContent, 1, 2)
        Me.TLP_message.Name = "TLP_message"
        '
        'LabelIcon
        '
        Me.LabelIcon.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LabelIcon, "LabelIcon")
        Me.LabelIcon.Name = "LabelIcon"
        '
        'lblTitle
        '
        Me.lblTitle.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTitle.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.lblTitle.Name = "lblTitle"
        '
        'lblContent
        '
        Me.lblContent.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        resources.ApplyResources(Me.lblContent, "lblContent")
        Me.lblContent.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblContent.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.lblContent.Name = "lblContent"
        Me.lblContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'lblExpContent
        '
        Me.lblExpContent.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(102, Byte), Integer), CType(CType(204, Byte), Integer))
        resources.ApplyResources(Me.lblExpContent, "lblExpContent")
        Me.lblExpContent.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.lblExpContent.LinkColor = System.Drawing.SystemColors.HotTrack
        Me.lblExpContent.Name = "lblExpContent"
        Me.lblExpContent.VisitedLinkColor = System.Drawing.SystemColors.HotTrack
        '
        'PNLbuttons
        '
        resources.ApplyResources(Me.PNLbuttons, "PNLbuttons")
        Me.PNLbuttons.Controls.Add(Me.btnExit)
        Me.PNLbuttons.Controls.Add(Me.btnClose)
        Me.PNLbuttons.Controls.Add(Me.btnOpen)
        Me.PNLbuttons.Controls.Add(Me.btnPara)
        Me.PNLbuttons.Controls.Add(Me.btnBack)
        Me.PNLbuttons.Name = "PNLbuttons"
        '
        'btnExit
        '
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.Name = "btnExit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        resources.ApplyResources(Me.btnOpen, "btnOpen")
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnPara
        '
        resources.ApplyResources(Me.btnPara, "btnPara")
        Me.btnPara.Name = "btnPara"
        Me.btnPara.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.Name = "btnBack"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'frmCD2a
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.TLP_Main)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCD2a"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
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
    Friend WithEvents btnPara As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
