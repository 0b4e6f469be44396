<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_scaps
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
        Me.gbSmallCaps = New System.Windows.Forms.GroupBox()
        Me.lblMinChar = New System.Windows.Forms.Label()
        Me.nudMinChar = New System.Windows.Forms.NumericUpDown()
        Me.cbAutoSCList = New System.Windows.Forms.CheckBox()
        Me.cbSCIgnore = New System.Windows.Forms.CheckBox()
        Me.btnEditSmallcaps = New System.Windows.Forms.Button()
        Me.gbSmallCaps.SuspendLayout()
        CType(Me.nudMinChar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbSmallCaps
        '
        Me.gbSmallCaps.Controls.Add(Me.lblMinChar)
        Me.gbSmallCaps.Controls.Add(Me.nudMinChar)
        Me.gbSmallCaps.Controls.Add(Me.cbAutoSCList)
        Me.gbSmallCaps.Controls.Add(Me.cbSCIgnore)
        Me.gbSmallCaps.Controls.Add(Me.btnEditSmallcaps)
        Me.gbSmallCaps.Location = New System.Drawing.Point(12, 12)
        Me.gbSmallCaps.Name = "gbSmallCaps"
        Me.gbSmallCaps.Size = New System.Drawing.Size(345, 125)
        Me.gbSmallCaps.TabIndex = 0
        Me.gbSmallCaps.Text = "Small caps"
        '
        'lblMinChar
        '
        Me.lblMinChar.AutoSize = True
        Me.lblMinChar.Location = New System.Drawing.Point(7, 22)
        Me.lblMinChar.Name = "lblMinChar"
        Me.lblMinChar.Size = New System.Drawing.Size(140, 13)
        Me.lblMinChar.TabIndex = 1
        Me.lblMinChar.Text = "Minimum number of capitals"
        '
        'nudMinChar
        '
        Me.nudMinChar.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMinChar.Location = New System.Drawing.Point(250, 20)
        Me.nudMinChar.Name = "nudMinChar"
        Me.nudMinChar.Size = New System.Drawing.Size(50, 20)
        Me.nudMinChar.TabIndex = 2
        '
        'cbAutoSCList
        '
        Me.cbAutoSCList.AutoSize = True
        Me.cbAutoSCList.Location = New System.Drawing.Point(7, 48)
        Me.cbAutoSCList.Name = "cbAutoSCList"
        Me.cbAutoSCList.Size = New System.Drawing.Size(290, 17)
        Me.cbAutoSCList.TabIndex = 3
        Me.cbAutoSCList.Text = "Convert words from the small caps list automatically"
        '
        'cbSCIgnore
        '
        Me.cbSCIgnore.AutoSize = True
        Me.cbSCIgnore.Location = New System.Drawing.Point(7, 71)
        Me.cbSCIgnore.Name = "cbSCIgnore"
        Me.cbSCIgnore.Size = New System.Drawing.Size(196, 17)
        Me.cbSCIgnore.TabIndex = 4
        Me.cbSCIgnore.Text = "Ignore words in the small caps list"
        '
        'btnEditSmallcaps
        '
        Me.btnEditSmallcaps.Location = New System.Drawing.Point(7, 94)
        Me.btnEditSmallcaps.Name = "btnEditSmallcaps"
        Me.btnEditSmallcaps.Size = New System.Drawing.Size(150, 23)
        Me.btnEditSmallcaps.TabIndex = 5
        Me.btnEditSmallcaps.Text = "Edit small caps list"
        '
        'UC_scaps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbSmallCaps)
        Me.Name = "UC_scaps"
        Me.Size = New System.Drawing.Size(370, 150)
        Me.gbSmallCaps.ResumeLayout(False)
        Me.gbSmallCaps.PerformLayout()
        CType(Me.nudMinChar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbSmallCaps As System.Windows.Forms.GroupBox
    Friend WithEvents lblMinChar As System.Windows.Forms.Label
    Friend WithEvents nudMinChar As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbAutoSCList As System.Windows.Forms.CheckBox
    Friend WithEvents cbSCIgnore As System.Windows.Forms.CheckBox
    Friend WithEvents btnEditSmallcaps As System.Windows.Forms.Button

End Class
