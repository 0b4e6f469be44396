<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_general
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
        Me.gbUILanguage = New System.Windows.Forms.GroupBox()
        Me.rbDefault = New System.Windows.Forms.RadioButton()
        Me.rbEn = New System.Windows.Forms.RadioButton()
        Me.rbNl = New System.Windows.Forms.RadioButton()
        Me.lblActive = New System.Windows.Forms.Label()
        Me.lblUIRestart = New System.Windows.Forms.Label()
        Me.gbUILanguage.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbUILanguage
        '
        Me.gbUILanguage.Controls.Add(Me.rbDefault)
        Me.gbUILanguage.Controls.Add(Me.rbEn)
        Me.gbUILanguage.Controls.Add(Me.rbNl)
        Me.gbUILanguage.Location = New System.Drawing.Point(12, 12)
        Me.gbUILanguage.Name = "gbUILanguage"
        Me.gbUILanguage.Size = New System.Drawing.Size(330, 95)
        Me.gbUILanguage.TabIndex = 0
        Me.gbUILanguage.Text = "Language of the user interface"
        '
        'rbDefault
        '
        Me.rbDefault.AutoSize = True
        Me.rbDefault.Location = New System.Drawing.Point(7, 20)
        Me.rbDefault.Name = "rbDefault"
        Me.rbDefault.Size = New System.Drawing.Size(98, 17)
        Me.rbDefault.TabIndex = 1
        Me.rbDefault.Text = "Word's language"
        '
        'rbEn
        '
        Me.rbEn.AutoSize = True
        Me.rbEn.Location = New System.Drawing.Point(7, 43)
        Me.rbEn.Name = "rbEn"
        Me.rbEn.Size = New System.Drawing.Size(59, 17)
        Me.rbEn.TabIndex = 2
        Me.rbEn.Text = "English"
        '
        'rbNl
        '
        Me.rbNl.AutoSize = True
        Me.rbNl.Location = New System.Drawing.Point(7, 66)
        Me.rbNl.Name = "rbNl"
        Me.rbNl.Size = New System.Drawing.Size(48, 17)
        Me.rbNl.TabIndex = 3
        Me.rbNl.Text = "Dutch"
        '
        'lblActive
        '
        Me.lblActive.AutoSize = True
        Me.lblActive.Location = New System.Drawing.Point(12, 115)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(37, 13)
        Me.lblActive.TabIndex = 4
        Me.lblActive.Text = "Active"
        '
        'lblUIRestart
        '
        Me.lblUIRestart.AutoSize = True
        Me.lblUIRestart.Location = New System.Drawing.Point(12, 138)
        Me.lblUIRestart.Name = "lblUIRestart"
        Me.lblUIRestart.Size = New System.Drawing.Size(192, 13)
        Me.lblUIRestart.TabIndex = 5
        Me.lblUIRestart.Text = "Restart Word to use the new language."
        '
        'UC_general
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbUILanguage)
        Me.Controls.Add(Me.lblActive)
        Me.Controls.Add(Me.lblUIRestart)
        Me.Name = "UC_general"
        Me.Size = New System.Drawing.Size(360, 165)
        Me.gbUILanguage.ResumeLayout(False)
        Me.gbUILanguage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbUILanguage As System.Windows.Forms.GroupBox
    Friend WithEvents rbDefault As System.Windows.Forms.RadioButton
    Friend WithEvents rbEn As System.Windows.Forms.RadioButton
    Friend WithEvents rbNl As System.Windows.Forms.RadioButton
    Friend WithEvents lblActive As System.Windows.Forms.Label
    Friend WithEvents lblUIRestart As System.Windows.Forms.Label

End Class
