<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_search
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
        Me.btnEditDoc = New System.Windows.Forms.Button()
        Me.cbAutoProc = New System.Windows.Forms.CheckBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.btnVervang = New System.Windows.Forms.Button()
        Me.tbVervangDoc = New System.Windows.Forms.TextBox()
        Me.gbExt = New System.Windows.Forms.GroupBox()
        Me.rbXML = New System.Windows.Forms.RadioButton()
        Me.rbDOCX = New System.Windows.Forms.RadioButton()
        Me.btnConvert = New System.Windows.Forms.Button()
        Me.cbForceXML = New System.Windows.Forms.CheckBox()
        Me.btnRecreateXML = New System.Windows.Forms.Button()
        Me.gbExt.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEditDoc
        '
        Me.btnEditDoc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnEditDoc.Location = New System.Drawing.Point(15, 109)
        Me.btnEditDoc.Name = "btnEditDoc"
        Me.btnEditDoc.Size = New System.Drawing.Size(143, 32)
        Me.btnEditDoc.TabIndex = 18
        Me.btnEditDoc.Text = "Edit document"
        Me.btnEditDoc.UseVisualStyleBackColor = True
        '
        'cbAutoProc
        '
        Me.cbAutoProc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbAutoProc.Location = New System.Drawing.Point(15, 224)
        Me.cbAutoProc.Name = "cbAutoProc"
        Me.cbAutoProc.Size = New System.Drawing.Size(365, 36)
        Me.cbAutoProc.TabIndex = 17
        Me.cbAutoProc.Text = "Automatic process S/R rules with auto flag set"
        Me.cbAutoProc.UseVisualStyleBackColor = True
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblSearch.Location = New System.Drawing.Point(12, 11)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(204, 13)
        Me.lblSearch.TabIndex = 16
        Me.lblSearch.Text = "Document with Search and Replace rules"
        '
        'btnVervang
        '
        Me.btnVervang.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnVervang.Location = New System.Drawing.Point(15, 71)
        Me.btnVervang.Name = "btnVervang"
        Me.btnVervang.Size = New System.Drawing.Size(143, 32)
        Me.btnVervang.TabIndex = 14
        Me.btnVervang.Text = "Select document"
        Me.btnVervang.UseVisualStyleBackColor = True
        '
        'tbVervangDoc
        '
        Me.tbVervangDoc.Location = New System.Drawing.Point(15, 36)
        Me.tbVervangDoc.Name = "tbVervangDoc"
        Me.tbVervangDoc.Size = New System.Drawing.Size(373, 20)
        Me.tbVervangDoc.TabIndex = 15
        '
        'gbExt
        '
        Me.gbExt.Controls.Add(Me.rbXML)
        Me.gbExt.Controls.Add(Me.rbDOCX)
        Me.gbExt.Location = New System.Drawing.Point(213, 71)
        Me.gbExt.Name = "gbExt"
        Me.gbExt.Size = New System.Drawing.Size(175, 70)
        Me.gbExt.TabIndex = 19
        Me.gbExt.TabStop = False
        Me.gbExt.Text = "GroupBox1"
        '
        'rbXML
        '
        Me.rbXML.AutoSize = True
        Me.rbXML.Location = New System.Drawing.Point(7, 43)
        Me.rbXML.Name = "rbXML"
        Me.rbXML.Size = New System.Drawing.Size(90, 17)
        Me.rbXML.TabIndex = 1
        Me.rbXML.TabStop = True
        Me.rbXML.Text = "RadioButton2"
        Me.rbXML.UseVisualStyleBackColor = True
        '
        'rbDOCX
        '
        Me.rbDOCX.AutoSize = True
        Me.rbDOCX.Location = New System.Drawing.Point(7, 20)
        Me.rbDOCX.Name = "rbDOCX"
        Me.rbDOCX.Size = New System.Drawing.Size(90, 17)
        Me.rbDOCX.TabIndex = 0
        Me.rbDOCX.TabStop = True
        Me.rbDOCX.Text = "RadioButton1"
        Me.rbDOCX.UseVisualStyleBackColor = True
        '
        'btnConvert
        '
        Me.btnConvert.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnConvert.Location = New System.Drawing.Point(15, 147)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(143, 32)
        Me.btnConvert.TabIndex = 20
        Me.btnConvert.Text = "Convert document"
        Me.btnConvert.UseVisualStyleBackColor = True
        '
        'cbForceXML
        '
        Me.cbForceXML.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbForceXML.Location = New System.Drawing.Point(15, 255)
        Me.cbForceXML.Name = "cbForceXML"
        Me.cbForceXML.Size = New System.Drawing.Size(365, 36)
        Me.cbForceXML.TabIndex = 21
        Me.cbForceXML.Text = "Recreate temporary S/R XML each use"
        Me.cbForceXML.UseVisualStyleBackColor = True
        '
        'btnRecreateXML
        '
        Me.btnRecreateXML.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnRecreateXML.Location = New System.Drawing.Point(15, 185)
        Me.btnRecreateXML.Name = "btnRecreateXML"
        Me.btnRecreateXML.Size = New System.Drawing.Size(143, 32)
        Me.btnRecreateXML.TabIndex = 22
        Me.btnRecreateXML.Text = "Create temp S/R XML"
        Me.btnRecreateXML.UseVisualStyleBackColor = True
        Me.btnRecreateXML.Visible = False
        '
        'UC_search
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnRecreateXML)
        Me.Controls.Add(Me.cbForceXML)
        Me.Controls.Add(Me.btnConvert)
        Me.Controls.Add(Me.gbExt)
        Me.Controls.Add(Me.btnEditDoc)
        Me.Controls.Add(Me.cbAutoProc)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.btnVervang)
        Me.Controls.Add(Me.tbVervangDoc)
        Me.Name = "UC_search"
        Me.Size = New System.Drawing.Size(398, 301)
        Me.gbExt.ResumeLayout(False)
        Me.gbExt.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEditDoc As System.Windows.Forms.Button
    Friend WithEvents cbAutoProc As System.Windows.Forms.CheckBox
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents btnVervang As System.Windows.Forms.Button
    Friend WithEvents tbVervangDoc As System.Windows.Forms.TextBox
    Friend WithEvents gbExt As System.Windows.Forms.GroupBox
    Friend WithEvents rbXML As System.Windows.Forms.RadioButton
    Friend WithEvents rbDOCX As System.Windows.Forms.RadioButton
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents cbForceXML As System.Windows.Forms.CheckBox
    Friend WithEvents btnRecreateXML As System.Windows.Forms.Button

End Class
