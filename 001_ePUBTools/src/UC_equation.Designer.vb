<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_equation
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
        Me.gbStoreEquation = New System.Windows.Forms.GroupBox()
        Me.rbMML = New System.Windows.Forms.RadioButton()
        Me.rbSVG = New System.Windows.Forms.RadioButton()
        Me.rbBoth = New System.Windows.Forms.RadioButton()
        Me.cbChooseFolder = New System.Windows.Forms.CheckBox()
        Me.gbStoreEquation.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbStoreEquation
        '
        Me.gbStoreEquation.Controls.Add(Me.rbMML)
        Me.gbStoreEquation.Controls.Add(Me.rbSVG)
        Me.gbStoreEquation.Controls.Add(Me.rbBoth)
        Me.gbStoreEquation.Location = New System.Drawing.Point(12, 12)
        Me.gbStoreEquation.Name = "gbStoreEquation"
        Me.gbStoreEquation.Size = New System.Drawing.Size(260, 95)
        Me.gbStoreEquation.TabIndex = 0
        Me.gbStoreEquation.Text = "Store equations as"
        '
        'rbMML
        '
        Me.rbMML.AutoSize = True
        Me.rbMML.Location = New System.Drawing.Point(7, 20)
        Me.rbMML.Name = "rbMML"
        Me.rbMML.Size = New System.Drawing.Size(61, 17)
        Me.rbMML.TabIndex = 1
        Me.rbMML.Text = "MathML"
        '
        'rbSVG
        '
        Me.rbSVG.AutoSize = True
        Me.rbSVG.Location = New System.Drawing.Point(7, 43)
        Me.rbSVG.Name = "rbSVG"
        Me.rbSVG.Size = New System.Drawing.Size(47, 17)
        Me.rbSVG.TabIndex = 2
        Me.rbSVG.Text = "SVG"
        '
        'rbBoth
        '
        Me.rbBoth.AutoSize = True
        Me.rbBoth.Location = New System.Drawing.Point(7, 66)
        Me.rbBoth.Name = "rbBoth"
        Me.rbBoth.Size = New System.Drawing.Size(47, 17)
        Me.rbBoth.TabIndex = 3
        Me.rbBoth.Text = "Both"
        '
        'cbChooseFolder
        '
        Me.cbChooseFolder.AutoSize = True
        Me.cbChooseFolder.Location = New System.Drawing.Point(12, 115)
        Me.cbChooseFolder.Name = "cbChooseFolder"
        Me.cbChooseFolder.Size = New System.Drawing.Size(188, 17)
        Me.cbChooseFolder.TabIndex = 4
        Me.cbChooseFolder.Text = "Choose folder for the equations"
        '
        'UC_equation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbStoreEquation)
        Me.Controls.Add(Me.cbChooseFolder)
        Me.Name = "UC_equation"
        Me.Size = New System.Drawing.Size(290, 140)
        Me.gbStoreEquation.ResumeLayout(False)
        Me.gbStoreEquation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbStoreEquation As System.Windows.Forms.GroupBox
    Friend WithEvents rbMML As System.Windows.Forms.RadioButton
    Friend WithEvents rbSVG As System.Windows.Forms.RadioButton
    Friend WithEvents rbBoth As System.Windows.Forms.RadioButton
    Friend WithEvents cbChooseFolder As System.Windows.Forms.CheckBox

End Class
