<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_CustomRibbon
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
        Me.gbProcess = New System.Windows.Forms.GroupBox()
        Me.cbePUB = New System.Windows.Forms.CheckBox()
        Me.cbHTML = New System.Windows.Forms.CheckBox()
        Me.cbPrep = New System.Windows.Forms.CheckBox()
        Me.cbMathML = New System.Windows.Forms.CheckBox()
        Me.cbimpePUB = New System.Windows.Forms.CheckBox()
        Me.cbAccent = New System.Windows.Forms.CheckBox()
        Me.cbDial = New System.Windows.Forms.CheckBox()
        Me.cbSearch = New System.Windows.Forms.CheckBox()
        Me.gbTags = New System.Windows.Forms.GroupBox()
        Me.cbChapBreak = New System.Windows.Forms.CheckBox()
        Me.cbRuleSets = New System.Windows.Forms.CheckBox()
        Me.cbSceneBreak = New System.Windows.Forms.CheckBox()
        Me.cbSmartQuote = New System.Windows.Forms.CheckBox()
        Me.cbMark = New System.Windows.Forms.CheckBox()
        Me.gbCheckTools = New System.Windows.Forms.GroupBox()
        Me.cbCheckImages = New System.Windows.Forms.CheckBox()
        Me.cbSpellCheck = New System.Windows.Forms.CheckBox()
        Me.cbCheckScript = New System.Windows.Forms.CheckBox()
        Me.cbSmallCaps = New System.Windows.Forms.CheckBox()
        Me.gbAdditional = New System.Windows.Forms.GroupBox()
        Me.cbFieldCodes = New System.Windows.Forms.CheckBox()
        Me.cbVerCheck = New System.Windows.Forms.CheckBox()
        Me.cbTogQuotes = New System.Windows.Forms.CheckBox()
        Me.cbCleanup = New System.Windows.Forms.CheckBox()
        Me.cbFormatting = New System.Windows.Forms.CheckBox()
        Me.lblCustomizeRibbon = New System.Windows.Forms.Label()
        Me.lbNormal = New System.Windows.Forms.ListBox()
        Me.lbSmall = New System.Windows.Forms.ListBox()
        Me.lblNormal = New System.Windows.Forms.Label()
        Me.lblSmall = New System.Windows.Forms.Label()
        Me.cbSymbol = New System.Windows.Forms.CheckBox()
        Me.gbProcess.SuspendLayout()
        Me.gbTags.SuspendLayout()
        Me.gbCheckTools.SuspendLayout()
        Me.gbAdditional.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbProcess
        '
        Me.gbProcess.Controls.Add(Me.cbePUB)
        Me.gbProcess.Controls.Add(Me.cbHTML)
        Me.gbProcess.Controls.Add(Me.cbPrep)
        Me.gbProcess.Controls.Add(Me.cbMathML)
        Me.gbProcess.Controls.Add(Me.cbimpePUB)
        Me.gbProcess.Location = New System.Drawing.Point(17, 47)
        Me.gbProcess.Name = "gbProcess"
        Me.gbProcess.Size = New System.Drawing.Size(200, 136)
        Me.gbProcess.TabIndex = 0
        Me.gbProcess.TabStop = False
        Me.gbProcess.Text = "GroupBox1"
        '
        'cbePUB
        '
        Me.cbePUB.AutoSize = True
        Me.cbePUB.Location = New System.Drawing.Point(7, 66)
        Me.cbePUB.Name = "cbePUB"
        Me.cbePUB.Size = New System.Drawing.Size(81, 17)
        Me.cbePUB.TabIndex = 5
        Me.cbePUB.Text = "CheckBox6"
        Me.cbePUB.UseVisualStyleBackColor = True
        '
        'cbHTML
        '
        Me.cbHTML.AutoSize = True
        Me.cbHTML.Location = New System.Drawing.Point(7, 43)
        Me.cbHTML.Name = "cbHTML"
        Me.cbHTML.Size = New System.Drawing.Size(81, 17)
        Me.cbHTML.TabIndex = 4
        Me.cbHTML.Text = "CheckBox5"
        Me.cbHTML.UseVisualStyleBackColor = True
        '
        'cbPrep
        '
        Me.cbPrep.AutoSize = True
        Me.cbPrep.Location = New System.Drawing.Point(7, 20)
        Me.cbPrep.Name = "cbPrep"
        Me.cbPrep.Size = New System.Drawing.Size(81, 17)
        Me.cbPrep.TabIndex = 0
        Me.cbPrep.Text = "CheckBox1"
        Me.cbPrep.UseVisualStyleBackColor = True
        '
        'cbMathML
        '
        Me.cbMathML.AutoSize = True
        Me.cbMathML.Location = New System.Drawing.Point(6, 112)
        Me.cbMathML.Name = "cbMathML"
        Me.cbMathML.Size = New System.Drawing.Size(81, 17)
        Me.cbMathML.TabIndex = 6
        Me.cbMathML.Text = "CheckBox1"
        Me.cbMathML.UseVisualStyleBackColor = True
        '
        'cbimpePUB
        '
        Me.cbimpePUB.AutoSize = True
        Me.cbimpePUB.Location = New System.Drawing.Point(6, 89)
        Me.cbimpePUB.Name = "cbimpePUB"
        Me.cbimpePUB.Size = New System.Drawing.Size(81, 17)
        Me.cbimpePUB.TabIndex = 0
        Me.cbimpePUB.Text = "CheckBox1"
        Me.cbimpePUB.UseVisualStyleBackColor = True
        '
        'cbAccent
        '
        Me.cbAccent.AutoSize = True
        Me.cbAccent.Location = New System.Drawing.Point(7, 42)
        Me.cbAccent.Name = "cbAccent"
        Me.cbAccent.Size = New System.Drawing.Size(81, 17)
        Me.cbAccent.TabIndex = 3
        Me.cbAccent.Text = "CheckBox4"
        Me.cbAccent.UseVisualStyleBackColor = True
        '
        'cbDial
        '
        Me.cbDial.AutoSize = True
        Me.cbDial.Location = New System.Drawing.Point(7, 19)
        Me.cbDial.Name = "cbDial"
        Me.cbDial.Size = New System.Drawing.Size(81, 17)
        Me.cbDial.TabIndex = 2
        Me.cbDial.Text = "CheckBox3"
        Me.cbDial.UseVisualStyleBackColor = True
        '
        'cbSearch
        '
        Me.cbSearch.AutoSize = True
        Me.cbSearch.Location = New System.Drawing.Point(6, 20)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.Size = New System.Drawing.Size(81, 17)
        Me.cbSearch.TabIndex = 1
        Me.cbSearch.Text = "CheckBox2"
        Me.cbSearch.UseVisualStyleBackColor = True
        '
        'gbTags
        '
        Me.gbTags.Controls.Add(Me.cbSymbol)
        Me.gbTags.Controls.Add(Me.cbChapBreak)
        Me.gbTags.Controls.Add(Me.cbRuleSets)
        Me.gbTags.Controls.Add(Me.cbSceneBreak)
        Me.gbTags.Controls.Add(Me.cbSmartQuote)
        Me.gbTags.Controls.Add(Me.cbMark)
        Me.gbTags.Controls.Add(Me.cbSearch)
        Me.gbTags.Location = New System.Drawing.Point(251, 47)
        Me.gbTags.Name = "gbTags"
        Me.gbTags.Size = New System.Drawing.Size(200, 182)
        Me.gbTags.TabIndex = 1
        Me.gbTags.TabStop = False
        Me.gbTags.Text = "GroupBox1"
        '
        'cbChapBreak
        '
        Me.cbChapBreak.AutoSize = True
        Me.cbChapBreak.Location = New System.Drawing.Point(6, 112)
        Me.cbChapBreak.Name = "cbChapBreak"
        Me.cbChapBreak.Size = New System.Drawing.Size(81, 17)
        Me.cbChapBreak.TabIndex = 1
        Me.cbChapBreak.Text = "CheckBox2"
        Me.cbChapBreak.UseVisualStyleBackColor = True
        '
        'cbRuleSets
        '
        Me.cbRuleSets.AutoSize = True
        Me.cbRuleSets.Location = New System.Drawing.Point(6, 66)
        Me.cbRuleSets.Name = "cbRuleSets"
        Me.cbRuleSets.Size = New System.Drawing.Size(81, 17)
        Me.cbRuleSets.TabIndex = 8
        Me.cbRuleSets.Text = "CheckBox1"
        Me.cbRuleSets.UseVisualStyleBackColor = True
        '
        'cbSceneBreak
        '
        Me.cbSceneBreak.AutoSize = True
        Me.cbSceneBreak.Location = New System.Drawing.Point(6, 89)
        Me.cbSceneBreak.Name = "cbSceneBreak"
        Me.cbSceneBreak.Size = New System.Drawing.Size(81, 17)
        Me.cbSceneBreak.TabIndex = 0
        Me.cbSceneBreak.Text = "CheckBox1"
        Me.cbSceneBreak.UseVisualStyleBackColor = True
        '
        'cbSmartQuote
        '
        Me.cbSmartQuote.AutoSize = True
        Me.cbSmartQuote.Location = New System.Drawing.Point(6, 135)
        Me.cbSmartQuote.Name = "cbSmartQuote"
        Me.cbSmartQuote.Size = New System.Drawing.Size(81, 17)
        Me.cbSmartQuote.TabIndex = 3
        Me.cbSmartQuote.Text = "CheckBox1"
        Me.cbSmartQuote.UseVisualStyleBackColor = True
        '
        'cbMark
        '
        Me.cbMark.AutoSize = True
        Me.cbMark.Location = New System.Drawing.Point(6, 43)
        Me.cbMark.Name = "cbMark"
        Me.cbMark.Size = New System.Drawing.Size(81, 17)
        Me.cbMark.TabIndex = 7
        Me.cbMark.Text = "CheckBox1"
        Me.cbMark.UseVisualStyleBackColor = True
        '
        'gbCheckTools
        '
        Me.gbCheckTools.Controls.Add(Me.cbCheckImages)
        Me.gbCheckTools.Controls.Add(Me.cbSpellCheck)
        Me.gbCheckTools.Controls.Add(Me.cbAccent)
        Me.gbCheckTools.Controls.Add(Me.cbCheckScript)
        Me.gbCheckTools.Controls.Add(Me.cbSmallCaps)
        Me.gbCheckTools.Controls.Add(Me.cbDial)
        Me.gbCheckTools.Location = New System.Drawing.Point(17, 189)
        Me.gbCheckTools.Name = "gbCheckTools"
        Me.gbCheckTools.Size = New System.Drawing.Size(200, 159)
        Me.gbCheckTools.TabIndex = 2
        Me.gbCheckTools.TabStop = False
        Me.gbCheckTools.Text = "GroupBox1"
        '
        'cbCheckImages
        '
        Me.cbCheckImages.AutoSize = True
        Me.cbCheckImages.Location = New System.Drawing.Point(7, 134)
        Me.cbCheckImages.Name = "cbCheckImages"
        Me.cbCheckImages.Size = New System.Drawing.Size(81, 17)
        Me.cbCheckImages.TabIndex = 3
        Me.cbCheckImages.Text = "CheckBox1"
        Me.cbCheckImages.UseVisualStyleBackColor = True
        '
        'cbSpellCheck
        '
        Me.cbSpellCheck.AutoSize = True
        Me.cbSpellCheck.Location = New System.Drawing.Point(7, 111)
        Me.cbSpellCheck.Name = "cbSpellCheck"
        Me.cbSpellCheck.Size = New System.Drawing.Size(81, 17)
        Me.cbSpellCheck.TabIndex = 2
        Me.cbSpellCheck.Text = "CheckBox1"
        Me.cbSpellCheck.UseVisualStyleBackColor = True
        '
        'cbCheckScript
        '
        Me.cbCheckScript.AutoSize = True
        Me.cbCheckScript.Location = New System.Drawing.Point(7, 88)
        Me.cbCheckScript.Name = "cbCheckScript"
        Me.cbCheckScript.Size = New System.Drawing.Size(81, 17)
        Me.cbCheckScript.TabIndex = 1
        Me.cbCheckScript.Text = "CheckBox1"
        Me.cbCheckScript.UseVisualStyleBackColor = True
        '
        'cbSmallCaps
        '
        Me.cbSmallCaps.AutoSize = True
        Me.cbSmallCaps.Location = New System.Drawing.Point(7, 65)
        Me.cbSmallCaps.Name = "cbSmallCaps"
        Me.cbSmallCaps.Size = New System.Drawing.Size(81, 17)
        Me.cbSmallCaps.TabIndex = 0
        Me.cbSmallCaps.Text = "CheckBox1"
        Me.cbSmallCaps.UseVisualStyleBackColor = True
        '
        'gbAdditional
        '
        Me.gbAdditional.Controls.Add(Me.cbFieldCodes)
        Me.gbAdditional.Controls.Add(Me.cbVerCheck)
        Me.gbAdditional.Controls.Add(Me.cbTogQuotes)
        Me.gbAdditional.Controls.Add(Me.cbCleanup)
        Me.gbAdditional.Controls.Add(Me.cbFormatting)
        Me.gbAdditional.Location = New System.Drawing.Point(251, 235)
        Me.gbAdditional.Name = "gbAdditional"
        Me.gbAdditional.Size = New System.Drawing.Size(200, 136)
        Me.gbAdditional.TabIndex = 0
        Me.gbAdditional.TabStop = False
        Me.gbAdditional.Text = "GroupBox1"
        '
        'cbFieldCodes
        '
        Me.cbFieldCodes.AutoSize = True
        Me.cbFieldCodes.Location = New System.Drawing.Point(6, 88)
        Me.cbFieldCodes.Name = "cbFieldCodes"
        Me.cbFieldCodes.Size = New System.Drawing.Size(81, 17)
        Me.cbFieldCodes.TabIndex = 9
        Me.cbFieldCodes.Text = "CheckBox1"
        Me.cbFieldCodes.UseVisualStyleBackColor = True
        '
        'cbVerCheck
        '
        Me.cbVerCheck.AutoSize = True
        Me.cbVerCheck.Location = New System.Drawing.Point(6, 111)
        Me.cbVerCheck.Name = "cbVerCheck"
        Me.cbVerCheck.Size = New System.Drawing.Size(81, 17)
        Me.cbVerCheck.TabIndex = 5
        Me.cbVerCheck.Text = "CheckBox1"
        Me.cbVerCheck.UseVisualStyleBackColor = True
        '
        'cbTogQuotes
        '
        Me.cbTogQuotes.AutoSize = True
        Me.cbTogQuotes.Location = New System.Drawing.Point(6, 65)
        Me.cbTogQuotes.Name = "cbTogQuotes"
        Me.cbTogQuotes.Size = New System.Drawing.Size(81, 17)
        Me.cbTogQuotes.TabIndex = 4
        Me.cbTogQuotes.Text = "CheckBox1"
        Me.cbTogQuotes.UseVisualStyleBackColor = True
        '
        'cbCleanup
        '
        Me.cbCleanup.AutoSize = True
        Me.cbCleanup.Location = New System.Drawing.Point(6, 42)
        Me.cbCleanup.Name = "cbCleanup"
        Me.cbCleanup.Size = New System.Drawing.Size(81, 17)
        Me.cbCleanup.TabIndex = 2
        Me.cbCleanup.Text = "CheckBox1"
        Me.cbCleanup.UseVisualStyleBackColor = True
        '
        'cbFormatting
        '
        Me.cbFormatting.AutoSize = True
        Me.cbFormatting.Location = New System.Drawing.Point(6, 19)
        Me.cbFormatting.Name = "cbFormatting"
        Me.cbFormatting.Size = New System.Drawing.Size(81, 17)
        Me.cbFormatting.TabIndex = 1
        Me.cbFormatting.Text = "CheckBox1"
        Me.cbFormatting.UseVisualStyleBackColor = True
        '
        'lblCustomizeRibbon
        '
        Me.lblCustomizeRibbon.AutoSize = True
        Me.lblCustomizeRibbon.Location = New System.Drawing.Point(21, 11)
        Me.lblCustomizeRibbon.Name = "lblCustomizeRibbon"
        Me.lblCustomizeRibbon.Size = New System.Drawing.Size(99, 13)
        Me.lblCustomizeRibbon.TabIndex = 3
        Me.lblCustomizeRibbon.Text = "lblCustomizeRibbon"
        '
        'lbNormal
        '
        Me.lbNormal.AllowDrop = True
        Me.lbNormal.FormattingEnabled = True
        Me.lbNormal.Location = New System.Drawing.Point(469, 31)
        Me.lbNormal.Name = "lbNormal"
        Me.lbNormal.Size = New System.Drawing.Size(120, 147)
        Me.lbNormal.TabIndex = 4
        '
        'lbSmall
        '
        Me.lbSmall.AllowDrop = True
        Me.lbSmall.FormattingEnabled = True
        Me.lbSmall.Location = New System.Drawing.Point(469, 200)
        Me.lbSmall.Name = "lbSmall"
        Me.lbSmall.Size = New System.Drawing.Size(120, 160)
        Me.lbSmall.TabIndex = 5
        '
        'lblNormal
        '
        Me.lblNormal.AutoSize = True
        Me.lblNormal.Location = New System.Drawing.Point(469, 12)
        Me.lblNormal.Name = "lblNormal"
        Me.lblNormal.Size = New System.Drawing.Size(87, 13)
        Me.lblNormal.TabIndex = 6
        Me.lblNormal.Text = "Normal Icon Size"
        '
        'lblSmall
        '
        Me.lblSmall.AutoSize = True
        Me.lblSmall.Location = New System.Drawing.Point(469, 183)
        Me.lblSmall.Name = "lblSmall"
        Me.lblSmall.Size = New System.Drawing.Size(79, 13)
        Me.lblSmall.TabIndex = 7
        Me.lblSmall.Text = "Small Icon Size"
        '
        'cbSymbol
        '
        Me.cbSymbol.AutoSize = True
        Me.cbSymbol.Location = New System.Drawing.Point(6, 158)
        Me.cbSymbol.Name = "cbSymbol"
        Me.cbSymbol.Size = New System.Drawing.Size(81, 17)
        Me.cbSymbol.TabIndex = 9
        Me.cbSymbol.Text = "CheckBox1"
        Me.cbSymbol.UseVisualStyleBackColor = True
        '
        'UC_CustomRibbon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblSmall)
        Me.Controls.Add(Me.lblNormal)
        Me.Controls.Add(Me.lbSmall)
        Me.Controls.Add(Me.lbNormal)
        Me.Controls.Add(Me.lblCustomizeRibbon)
        Me.Controls.Add(Me.gbAdditional)
        Me.Controls.Add(Me.gbCheckTools)
        Me.Controls.Add(Me.gbTags)
        Me.Controls.Add(Me.gbProcess)
        Me.Name = "UC_CustomRibbon"
        Me.Size = New System.Drawing.Size(609, 373)
        Me.gbProcess.ResumeLayout(False)
        Me.gbProcess.PerformLayout()
        Me.gbTags.ResumeLayout(False)
        Me.gbTags.PerformLayout()
        Me.gbCheckTools.ResumeLayout(False)
        Me.gbCheckTools.PerformLayout()
        Me.gbAdditional.ResumeLayout(False)
        Me.gbAdditional.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbProcess As System.Windows.Forms.GroupBox
    Friend WithEvents gbTags As System.Windows.Forms.GroupBox
    Friend WithEvents gbCheckTools As System.Windows.Forms.GroupBox
    Friend WithEvents gbAdditional As System.Windows.Forms.GroupBox
    Friend WithEvents cbePUB As System.Windows.Forms.CheckBox
    Friend WithEvents cbHTML As System.Windows.Forms.CheckBox
    Friend WithEvents cbAccent As System.Windows.Forms.CheckBox
    Friend WithEvents cbDial As System.Windows.Forms.CheckBox
    Friend WithEvents cbSearch As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrep As System.Windows.Forms.CheckBox
    Friend WithEvents lblCustomizeRibbon As System.Windows.Forms.Label
    Friend WithEvents cbChapBreak As System.Windows.Forms.CheckBox
    Friend WithEvents cbSceneBreak As System.Windows.Forms.CheckBox
    Friend WithEvents cbCheckImages As System.Windows.Forms.CheckBox
    Friend WithEvents cbSpellCheck As System.Windows.Forms.CheckBox
    Friend WithEvents cbCheckScript As System.Windows.Forms.CheckBox
    Friend WithEvents cbSmallCaps As System.Windows.Forms.CheckBox
    Friend WithEvents cbVerCheck As System.Windows.Forms.CheckBox
    Friend WithEvents cbTogQuotes As System.Windows.Forms.CheckBox
    Friend WithEvents cbSmartQuote As System.Windows.Forms.CheckBox
    Friend WithEvents cbCleanup As System.Windows.Forms.CheckBox
    Friend WithEvents cbFormatting As System.Windows.Forms.CheckBox
    Friend WithEvents cbimpePUB As System.Windows.Forms.CheckBox
    Friend WithEvents cbMathML As System.Windows.Forms.CheckBox
    Friend WithEvents cbMark As System.Windows.Forms.CheckBox
    Friend WithEvents cbRuleSets As System.Windows.Forms.CheckBox
    Friend WithEvents cbFieldCodes As System.Windows.Forms.CheckBox
    Friend WithEvents lbNormal As System.Windows.Forms.ListBox
    Friend WithEvents lbSmall As System.Windows.Forms.ListBox
    Friend WithEvents lblNormal As System.Windows.Forms.Label
    Friend WithEvents lblSmall As System.Windows.Forms.Label
    Friend WithEvents cbSymbol As System.Windows.Forms.CheckBox

End Class
