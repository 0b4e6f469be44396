<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_dialogues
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
        Me.lblQuotations = New System.Windows.Forms.Label()
        Me.rbDouble5 = New System.Windows.Forms.RadioButton()
        Me.rbSingle5 = New System.Windows.Forms.RadioButton()
        Me.rbDouble4 = New System.Windows.Forms.RadioButton()
        Me.rbDouble3 = New System.Windows.Forms.RadioButton()
        Me.rbDouble2 = New System.Windows.Forms.RadioButton()
        Me.rbDouble1 = New System.Windows.Forms.RadioButton()
        Me.rbSingle6 = New System.Windows.Forms.RadioButton()
        Me.rbAngle6 = New System.Windows.Forms.RadioButton()
        Me.rbAngle4 = New System.Windows.Forms.RadioButton()
        Me.gbSingle = New System.Windows.Forms.GroupBox()
        Me.rbSingle4 = New System.Windows.Forms.RadioButton()
        Me.rbSingle3 = New System.Windows.Forms.RadioButton()
        Me.rbSingle2 = New System.Windows.Forms.RadioButton()
        Me.rbSingle1 = New System.Windows.Forms.RadioButton()
        Me.gbAngle = New System.Windows.Forms.GroupBox()
        Me.rbAngle3 = New System.Windows.Forms.RadioButton()
        Me.rbAngle2 = New System.Windows.Forms.RadioButton()
        Me.rbAngle1 = New System.Windows.Forms.RadioButton()
        Me.gbDouble = New System.Windows.Forms.GroupBox()
        Me.rbDouble6 = New System.Windows.Forms.RadioButton()
        Me.cbCheckBrackets = New System.Windows.Forms.CheckBox()
        Me.cbCheckParenthesis = New System.Windows.Forms.CheckBox()
        Me.cbCheckBraces = New System.Windows.Forms.CheckBox()
        Me.cbCheckChevron = New System.Windows.Forms.CheckBox()
        Me.cbParaQuote = New System.Windows.Forms.CheckBox()
        Me.cbCD2ShowStep = New System.Windows.Forms.CheckBox()
        Me.gbAdditional = New System.Windows.Forms.GroupBox()
        Me.cbAutoBreakDia = New System.Windows.Forms.CheckBox()
        Me.gbSingle.SuspendLayout()
        Me.gbAngle.SuspendLayout()
        Me.gbDouble.SuspendLayout()
        Me.gbAdditional.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblQuotations
        '
        Me.lblQuotations.AutoSize = True
        Me.lblQuotations.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblQuotations.Location = New System.Drawing.Point(12, 11)
        Me.lblQuotations.Name = "lblQuotations"
        Me.lblQuotations.Size = New System.Drawing.Size(160, 13)
        Me.lblQuotations.TabIndex = 8
        Me.lblQuotations.Text = "Select quotation marks to check"
        '
        'rbDouble5
        '
        Me.rbDouble5.AutoSize = True
        Me.rbDouble5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbDouble5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbDouble5.Location = New System.Drawing.Point(6, 131)
        Me.rbDouble5.Name = "rbDouble5"
        Me.rbDouble5.Size = New System.Drawing.Size(53, 28)
        Me.rbDouble5.TabIndex = 4
        Me.rbDouble5.Text = """…"""
        Me.rbDouble5.UseVisualStyleBackColor = True
        '
        'rbSingle5
        '
        Me.rbSingle5.AutoSize = True
        Me.rbSingle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbSingle5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSingle5.Location = New System.Drawing.Point(6, 131)
        Me.rbSingle5.Name = "rbSingle5"
        Me.rbSingle5.Size = New System.Drawing.Size(47, 28)
        Me.rbSingle5.TabIndex = 9
        Me.rbSingle5.Text = "'…'"
        Me.rbSingle5.UseVisualStyleBackColor = True
        '
        'rbDouble4
        '
        Me.rbDouble4.AutoSize = True
        Me.rbDouble4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbDouble4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbDouble4.Location = New System.Drawing.Point(6, 103)
        Me.rbDouble4.Name = "rbDouble4"
        Me.rbDouble4.Size = New System.Drawing.Size(54, 28)
        Me.rbDouble4.TabIndex = 3
        Me.rbDouble4.Text = "„…"""
        Me.rbDouble4.UseVisualStyleBackColor = True
        '
        'rbDouble3
        '
        Me.rbDouble3.AutoSize = True
        Me.rbDouble3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbDouble3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbDouble3.Location = New System.Drawing.Point(6, 75)
        Me.rbDouble3.Name = "rbDouble3"
        Me.rbDouble3.Size = New System.Drawing.Size(54, 28)
        Me.rbDouble3.TabIndex = 2
        Me.rbDouble3.Text = "„…"""
        Me.rbDouble3.UseVisualStyleBackColor = True
        '
        'rbDouble2
        '
        Me.rbDouble2.AutoSize = True
        Me.rbDouble2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbDouble2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbDouble2.Location = New System.Drawing.Point(6, 47)
        Me.rbDouble2.Name = "rbDouble2"
        Me.rbDouble2.Size = New System.Drawing.Size(53, 28)
        Me.rbDouble2.TabIndex = 1
        Me.rbDouble2.Text = """…"""
        Me.rbDouble2.UseVisualStyleBackColor = True
        '
        'rbDouble1
        '
        Me.rbDouble1.AutoSize = True
        Me.rbDouble1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbDouble1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbDouble1.Location = New System.Drawing.Point(6, 19)
        Me.rbDouble1.Name = "rbDouble1"
        Me.rbDouble1.Size = New System.Drawing.Size(53, 28)
        Me.rbDouble1.TabIndex = 0
        Me.rbDouble1.Text = """…"""
        Me.rbDouble1.UseVisualStyleBackColor = True
        '
        'rbSingle6
        '
        Me.rbSingle6.AutoSize = True
        Me.rbSingle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!)
        Me.rbSingle6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSingle6.Location = New System.Drawing.Point(6, 159)
        Me.rbSingle6.Name = "rbSingle6"
        Me.rbSingle6.Size = New System.Drawing.Size(55, 19)
        Me.rbSingle6.TabIndex = 6
        Me.rbSingle6.Text = "None"
        Me.rbSingle6.UseVisualStyleBackColor = True
        '
        'rbAngle6
        '
        Me.rbAngle6.AutoSize = True
        Me.rbAngle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!)
        Me.rbAngle6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAngle6.Location = New System.Drawing.Point(6, 159)
        Me.rbAngle6.Name = "rbAngle6"
        Me.rbAngle6.Size = New System.Drawing.Size(55, 19)
        Me.rbAngle6.TabIndex = 10
        Me.rbAngle6.Text = "None"
        Me.rbAngle6.UseVisualStyleBackColor = True
        '
        'rbAngle4
        '
        Me.rbAngle4.AutoSize = True
        Me.rbAngle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbAngle4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAngle4.Location = New System.Drawing.Point(6, 103)
        Me.rbAngle4.Name = "rbAngle4"
        Me.rbAngle4.Size = New System.Drawing.Size(55, 28)
        Me.rbAngle4.TabIndex = 8
        Me.rbAngle4.Text = "›…‹"
        Me.rbAngle4.UseVisualStyleBackColor = True
        '
        'gbSingle
        '
        Me.gbSingle.Controls.Add(Me.rbSingle6)
        Me.gbSingle.Controls.Add(Me.rbSingle5)
        Me.gbSingle.Controls.Add(Me.rbSingle4)
        Me.gbSingle.Controls.Add(Me.rbSingle3)
        Me.gbSingle.Controls.Add(Me.rbSingle2)
        Me.gbSingle.Controls.Add(Me.rbSingle1)
        Me.gbSingle.Location = New System.Drawing.Point(130, 28)
        Me.gbSingle.Name = "gbSingle"
        Me.gbSingle.Size = New System.Drawing.Size(87, 192)
        Me.gbSingle.TabIndex = 10
        Me.gbSingle.TabStop = False
        Me.gbSingle.Text = "Single"
        '
        'rbSingle4
        '
        Me.rbSingle4.AutoSize = True
        Me.rbSingle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbSingle4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSingle4.Location = New System.Drawing.Point(6, 103)
        Me.rbSingle4.Name = "rbSingle4"
        Me.rbSingle4.Size = New System.Drawing.Size(48, 28)
        Me.rbSingle4.TabIndex = 8
        Me.rbSingle4.Text = "‚…‘"
        Me.rbSingle4.UseVisualStyleBackColor = True
        '
        'rbSingle3
        '
        Me.rbSingle3.AutoSize = True
        Me.rbSingle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbSingle3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSingle3.Location = New System.Drawing.Point(6, 75)
        Me.rbSingle3.Name = "rbSingle3"
        Me.rbSingle3.Size = New System.Drawing.Size(48, 28)
        Me.rbSingle3.TabIndex = 7
        Me.rbSingle3.Text = "‚…’"
        Me.rbSingle3.UseVisualStyleBackColor = True
        '
        'rbSingle2
        '
        Me.rbSingle2.AutoSize = True
        Me.rbSingle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbSingle2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSingle2.Location = New System.Drawing.Point(6, 47)
        Me.rbSingle2.Name = "rbSingle2"
        Me.rbSingle2.Size = New System.Drawing.Size(47, 28)
        Me.rbSingle2.TabIndex = 6
        Me.rbSingle2.Text = "’…’"
        Me.rbSingle2.UseVisualStyleBackColor = True
        '
        'rbSingle1
        '
        Me.rbSingle1.AutoSize = True
        Me.rbSingle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbSingle1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbSingle1.Location = New System.Drawing.Point(6, 19)
        Me.rbSingle1.Name = "rbSingle1"
        Me.rbSingle1.Size = New System.Drawing.Size(47, 28)
        Me.rbSingle1.TabIndex = 5
        Me.rbSingle1.Text = "‘…’"
        Me.rbSingle1.UseVisualStyleBackColor = True
        '
        'gbAngle
        '
        Me.gbAngle.Controls.Add(Me.rbAngle6)
        Me.gbAngle.Controls.Add(Me.rbAngle4)
        Me.gbAngle.Controls.Add(Me.rbAngle3)
        Me.gbAngle.Controls.Add(Me.rbAngle2)
        Me.gbAngle.Controls.Add(Me.rbAngle1)
        Me.gbAngle.Location = New System.Drawing.Point(251, 28)
        Me.gbAngle.Name = "gbAngle"
        Me.gbAngle.Size = New System.Drawing.Size(87, 192)
        Me.gbAngle.TabIndex = 11
        Me.gbAngle.TabStop = False
        Me.gbAngle.Text = "Angle"
        '
        'rbAngle3
        '
        Me.rbAngle3.AutoSize = True
        Me.rbAngle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbAngle3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAngle3.Location = New System.Drawing.Point(6, 75)
        Me.rbAngle3.Name = "rbAngle3"
        Me.rbAngle3.Size = New System.Drawing.Size(55, 28)
        Me.rbAngle3.TabIndex = 7
        Me.rbAngle3.Text = "‹…›"
        Me.rbAngle3.UseVisualStyleBackColor = True
        '
        'rbAngle2
        '
        Me.rbAngle2.AutoSize = True
        Me.rbAngle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbAngle2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAngle2.Location = New System.Drawing.Point(6, 47)
        Me.rbAngle2.Name = "rbAngle2"
        Me.rbAngle2.Size = New System.Drawing.Size(59, 28)
        Me.rbAngle2.TabIndex = 6
        Me.rbAngle2.Text = "»…«"
        Me.rbAngle2.UseVisualStyleBackColor = True
        '
        'rbAngle1
        '
        Me.rbAngle1.AutoSize = True
        Me.rbAngle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!)
        Me.rbAngle1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbAngle1.Location = New System.Drawing.Point(6, 19)
        Me.rbAngle1.Name = "rbAngle1"
        Me.rbAngle1.Size = New System.Drawing.Size(59, 28)
        Me.rbAngle1.TabIndex = 5
        Me.rbAngle1.Text = "«…»"
        Me.rbAngle1.UseVisualStyleBackColor = True
        '
        'gbDouble
        '
        Me.gbDouble.Controls.Add(Me.rbDouble6)
        Me.gbDouble.Controls.Add(Me.rbDouble5)
        Me.gbDouble.Controls.Add(Me.rbDouble4)
        Me.gbDouble.Controls.Add(Me.rbDouble3)
        Me.gbDouble.Controls.Add(Me.rbDouble2)
        Me.gbDouble.Controls.Add(Me.rbDouble1)
        Me.gbDouble.Location = New System.Drawing.Point(15, 28)
        Me.gbDouble.Name = "gbDouble"
        Me.gbDouble.Size = New System.Drawing.Size(87, 192)
        Me.gbDouble.TabIndex = 9
        Me.gbDouble.TabStop = False
        Me.gbDouble.Text = "Double"
        '
        'rbDouble6
        '
        Me.rbDouble6.AutoSize = True
        Me.rbDouble6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.5!)
        Me.rbDouble6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rbDouble6.Location = New System.Drawing.Point(6, 159)
        Me.rbDouble6.Name = "rbDouble6"
        Me.rbDouble6.Size = New System.Drawing.Size(55, 19)
        Me.rbDouble6.TabIndex = 5
        Me.rbDouble6.Text = "None"
        Me.rbDouble6.UseVisualStyleBackColor = True
        '
        'cbCheckBrackets
        '
        Me.cbCheckBrackets.AutoSize = True
        Me.cbCheckBrackets.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCheckBrackets.Location = New System.Drawing.Point(9, 20)
        Me.cbCheckBrackets.Name = "cbCheckBrackets"
        Me.cbCheckBrackets.Size = New System.Drawing.Size(50, 28)
        Me.cbCheckBrackets.TabIndex = 12
        Me.cbCheckBrackets.Text = "[…]"
        Me.cbCheckBrackets.UseVisualStyleBackColor = True
        '
        'cbCheckParenthesis
        '
        Me.cbCheckParenthesis.AutoSize = True
        Me.cbCheckParenthesis.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCheckParenthesis.Location = New System.Drawing.Point(9, 48)
        Me.cbCheckParenthesis.Name = "cbCheckParenthesis"
        Me.cbCheckParenthesis.Size = New System.Drawing.Size(52, 28)
        Me.cbCheckParenthesis.TabIndex = 13
        Me.cbCheckParenthesis.Text = "(…)"
        Me.cbCheckParenthesis.UseVisualStyleBackColor = True
        '
        'cbCheckBraces
        '
        Me.cbCheckBraces.AutoSize = True
        Me.cbCheckBraces.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCheckBraces.Location = New System.Drawing.Point(9, 76)
        Me.cbCheckBraces.Name = "cbCheckBraces"
        Me.cbCheckBraces.Size = New System.Drawing.Size(52, 28)
        Me.cbCheckBraces.TabIndex = 14
        Me.cbCheckBraces.Text = "{…}"
        Me.cbCheckBraces.UseVisualStyleBackColor = True
        '
        'cbCheckChevron
        '
        Me.cbCheckChevron.AutoSize = True
        Me.cbCheckChevron.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCheckChevron.Location = New System.Drawing.Point(9, 104)
        Me.cbCheckChevron.Name = "cbCheckChevron"
        Me.cbCheckChevron.Size = New System.Drawing.Size(62, 28)
        Me.cbCheckChevron.TabIndex = 15
        Me.cbCheckChevron.Text = "<…>"
        Me.cbCheckChevron.UseVisualStyleBackColor = True
        '
        'cbParaQuote
        '
        Me.cbParaQuote.AutoSize = True
        Me.cbParaQuote.Location = New System.Drawing.Point(15, 235)
        Me.cbParaQuote.Name = "cbParaQuote"
        Me.cbParaQuote.Size = New System.Drawing.Size(77, 17)
        Me.cbParaQuote.TabIndex = 16
        Me.cbParaQuote.Text = "ParaQuote"
        Me.cbParaQuote.UseVisualStyleBackColor = True
        '
        'cbCD2ShowStep
        '
        Me.cbCD2ShowStep.AutoSize = True
        Me.cbCD2ShowStep.Location = New System.Drawing.Point(15, 266)
        Me.cbCD2ShowStep.Name = "cbCD2ShowStep"
        Me.cbCD2ShowStep.Size = New System.Drawing.Size(96, 17)
        Me.cbCD2ShowStep.TabIndex = 17
        Me.cbCD2ShowStep.Text = "CD2ShowStep"
        Me.cbCD2ShowStep.UseVisualStyleBackColor = True
        '
        'gbAdditional
        '
        Me.gbAdditional.Controls.Add(Me.cbCheckBrackets)
        Me.gbAdditional.Controls.Add(Me.cbCheckParenthesis)
        Me.gbAdditional.Controls.Add(Me.cbCheckBraces)
        Me.gbAdditional.Controls.Add(Me.cbCheckChevron)
        Me.gbAdditional.Location = New System.Drawing.Point(372, 28)
        Me.gbAdditional.Name = "gbAdditional"
        Me.gbAdditional.Size = New System.Drawing.Size(119, 192)
        Me.gbAdditional.TabIndex = 18
        Me.gbAdditional.TabStop = False
        Me.gbAdditional.Text = "Additional"
        '
        'cbAutoBreakDia
        '
        Me.cbAutoBreakDia.AutoSize = True
        Me.cbAutoBreakDia.Location = New System.Drawing.Point(15, 297)
        Me.cbAutoBreakDia.Name = "cbAutoBreakDia"
        Me.cbAutoBreakDia.Size = New System.Drawing.Size(92, 17)
        Me.cbAutoBreakDia.TabIndex = 19
        Me.cbAutoBreakDia.Text = "AutoBreakDia"
        Me.cbAutoBreakDia.UseVisualStyleBackColor = True
        '
        'UC_dialogues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbAutoBreakDia)
        Me.Controls.Add(Me.gbAdditional)
        Me.Controls.Add(Me.cbCD2ShowStep)
        Me.Controls.Add(Me.cbParaQuote)
        Me.Controls.Add(Me.lblQuotations)
        Me.Controls.Add(Me.gbSingle)
        Me.Controls.Add(Me.gbAngle)
        Me.Controls.Add(Me.gbDouble)
        Me.Name = "UC_dialogues"
        Me.Size = New System.Drawing.Size(511, 324)
        Me.gbSingle.ResumeLayout(False)
        Me.gbSingle.PerformLayout()
        Me.gbAngle.ResumeLayout(False)
        Me.gbAngle.PerformLayout()
        Me.gbDouble.ResumeLayout(False)
        Me.gbDouble.PerformLayout()
        Me.gbAdditional.ResumeLayout(False)
        Me.gbAdditional.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblQuotations As System.Windows.Forms.Label
    Friend WithEvents rbDouble5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingle5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbDouble4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbDouble3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbDouble2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbDouble1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingle6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAngle6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAngle4 As System.Windows.Forms.RadioButton
    Friend WithEvents gbSingle As System.Windows.Forms.GroupBox
    Friend WithEvents rbSingle4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingle3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingle2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingle1 As System.Windows.Forms.RadioButton
    Friend WithEvents gbAngle As System.Windows.Forms.GroupBox
    Friend WithEvents rbAngle3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAngle2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbAngle1 As System.Windows.Forms.RadioButton
    Friend WithEvents gbDouble As System.Windows.Forms.GroupBox
    Friend WithEvents rbDouble6 As System.Windows.Forms.RadioButton
    Friend WithEvents cbCheckBrackets As System.Windows.Forms.CheckBox
    Friend WithEvents cbCheckParenthesis As System.Windows.Forms.CheckBox
    Friend WithEvents cbCheckBraces As System.Windows.Forms.CheckBox
    Friend WithEvents cbCheckChevron As System.Windows.Forms.CheckBox
    Friend WithEvents cbParaQuote As System.Windows.Forms.CheckBox
    Friend WithEvents cbCD2ShowStep As System.Windows.Forms.CheckBox
    Friend WithEvents gbAdditional As System.Windows.Forms.GroupBox
    Friend WithEvents cbAutoBreakDia As System.Windows.Forms.CheckBox

End Class
