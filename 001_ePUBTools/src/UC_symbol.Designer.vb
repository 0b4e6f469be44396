<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_symbol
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
        Me.cbQouteMarks = New System.Windows.Forms.CheckBox()
        Me.btnDefaults = New System.Windows.Forms.Button()
        Me.tbSymbolList = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cbQouteMarks
        '
        Me.cbQouteMarks.AutoSize = True
        Me.cbQouteMarks.Location = New System.Drawing.Point(13, 55)
        Me.cbQouteMarks.Name = "cbQouteMarks"
        Me.cbQouteMarks.Size = New System.Drawing.Size(185, 17)
        Me.cbQouteMarks.TabIndex = 0
        Me.cbQouteMarks.Text = "Add quotation marks to symbol list"
        Me.cbQouteMarks.UseVisualStyleBackColor = True
        '
        'btnDefaults
        '
        Me.btnDefaults.Location = New System.Drawing.Point(13, 13)
        Me.btnDefaults.Name = "btnDefaults"
        Me.btnDefaults.Size = New System.Drawing.Size(125, 23)
        Me.btnDefaults.TabIndex = 1
        Me.btnDefaults.Text = "Restore default"
        Me.btnDefaults.UseVisualStyleBackColor = True
        '
        'tbSymbolList
        '
        Me.tbSymbolList.Location = New System.Drawing.Point(13, 91)
        Me.tbSymbolList.MaxLength = 90
        Me.tbSymbolList.Name = "tbSymbolList"
        Me.tbSymbolList.Size = New System.Drawing.Size(381, 20)
        Me.tbSymbolList.TabIndex = 2
        '
        'UC_symbol
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbSymbolList)
        Me.Controls.Add(Me.btnDefaults)
        Me.Controls.Add(Me.cbQouteMarks)
        Me.Name = "UC_symbol"
        Me.Size = New System.Drawing.Size(443, 150)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbQouteMarks As System.Windows.Forms.CheckBox
    Friend WithEvents btnDefaults As System.Windows.Forms.Button
    Friend WithEvents tbSymbolList As System.Windows.Forms.TextBox

End Class
