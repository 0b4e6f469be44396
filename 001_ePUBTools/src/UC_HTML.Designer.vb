<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_HTML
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
        Me.lblEndnote = New System.Windows.Forms.Label()
        Me.cbNoteRef = New System.Windows.Forms.ComboBox()
        Me.cbRightAlign = New System.Windows.Forms.CheckBox()
        Me.cbBookmark = New System.Windows.Forms.CheckBox()
        Me.tbStylesheet = New System.Windows.Forms.TextBox()
        Me.tbScaps = New System.Windows.Forms.TextBox()
        Me.lblStylesheet = New System.Windows.Forms.Label()
        Me.chkScaps = New System.Windows.Forms.CheckBox()
        Me.chkStyles = New System.Windows.Forms.CheckBox()
        Me.chkUnderline = New System.Windows.Forms.CheckBox()
        Me.chkBold = New System.Windows.Forms.CheckBox()
        Me.chkSaveOther = New System.Windows.Forms.CheckBox()
        Me.cbEMSTRONG = New System.Windows.Forms.CheckBox()
        Me.cbEquationsSVG = New System.Windows.Forms.CheckBox()
        Me.cbIgnoreCheck = New System.Windows.Forms.CheckBox()
        Me.cbHiddenText = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblEndnote
        '
        Me.lblEndnote.AutoSize = True
        Me.lblEndnote.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEndnote.Location = New System.Drawing.Point(12, 251)
        Me.lblEndnote.Name = "lblEndnote"
        Me.lblEndnote.Size = New System.Drawing.Size(107, 13)
        Me.lblEndnote.TabIndex = 23
        Me.lblEndnote.Text = "Endnote Numb. Style"
        '
        'cbNoteRef
        '
        Me.cbNoteRef.FormattingEnabled = True
        Me.cbNoteRef.Items.AddRange(New Object() {"1, 2, 3, ...", "a, b, c, ...", "A, B, C, ...", "i, ii, iii, ...", "I, II, III, ...", "*, †, ‡, ..."})
        Me.cbNoteRef.Location = New System.Drawing.Point(245, 248)
        Me.cbNoteRef.Name = "cbNoteRef"
        Me.cbNoteRef.Size = New System.Drawing.Size(135, 21)
        Me.cbNoteRef.TabIndex = 22
        '
        'cbRightAlign
        '
        Me.cbRightAlign.AutoSize = True
        Me.cbRightAlign.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbRightAlign.Location = New System.Drawing.Point(15, 106)
        Me.cbRightAlign.Name = "cbRightAlign"
        Me.cbRightAlign.Size = New System.Drawing.Size(204, 17)
        Me.cbRightAlign.TabIndex = 21
        Me.cbRightAlign.Text = "Retain Right align (if not part of Style!)"
        Me.cbRightAlign.UseVisualStyleBackColor = True
        '
        'cbBookmark
        '
        Me.cbBookmark.AutoSize = True
        Me.cbBookmark.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbBookmark.Location = New System.Drawing.Point(15, 175)
        Me.cbBookmark.Name = "cbBookmark"
        Me.cbBookmark.Size = New System.Drawing.Size(122, 17)
        Me.cbBookmark.TabIndex = 20
        Me.cbBookmark.Text = "Remove Bookmarks"
        Me.cbBookmark.UseVisualStyleBackColor = True
        '
        'tbStylesheet
        '
        Me.tbStylesheet.Location = New System.Drawing.Point(245, 222)
        Me.tbStylesheet.Name = "tbStylesheet"
        Me.tbStylesheet.Size = New System.Drawing.Size(135, 20)
        Me.tbStylesheet.TabIndex = 17
        Me.tbStylesheet.Text = "stylesheet.css"
        '
        'tbScaps
        '
        Me.tbScaps.Location = New System.Drawing.Point(245, 196)
        Me.tbScaps.Name = "tbScaps"
        Me.tbScaps.Size = New System.Drawing.Size(135, 20)
        Me.tbScaps.TabIndex = 15
        Me.tbScaps.Text = "scaps"
        '
        'lblStylesheet
        '
        Me.lblStylesheet.AutoSize = True
        Me.lblStylesheet.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblStylesheet.Location = New System.Drawing.Point(12, 225)
        Me.lblStylesheet.Name = "lblStylesheet"
        Me.lblStylesheet.Size = New System.Drawing.Size(85, 13)
        Me.lblStylesheet.TabIndex = 16
        Me.lblStylesheet.Text = "Name stylesheet"
        '
        'chkScaps
        '
        Me.chkScaps.AutoSize = True
        Me.chkScaps.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkScaps.Location = New System.Drawing.Point(15, 198)
        Me.chkScaps.Name = "chkScaps"
        Me.chkScaps.Size = New System.Drawing.Size(119, 17)
        Me.chkScaps.TabIndex = 19
        Me.chkScaps.Text = "Style for smallcaps?"
        Me.chkScaps.UseVisualStyleBackColor = True
        '
        'chkStyles
        '
        Me.chkStyles.AutoSize = True
        Me.chkStyles.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkStyles.Location = New System.Drawing.Point(15, 129)
        Me.chkStyles.Name = "chkStyles"
        Me.chkStyles.Size = New System.Drawing.Size(135, 17)
        Me.chkStyles.TabIndex = 18
        Me.chkStyles.Text = "Retain own stylenames"
        Me.chkStyles.UseVisualStyleBackColor = True
        '
        'chkUnderline
        '
        Me.chkUnderline.AutoSize = True
        Me.chkUnderline.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkUnderline.Location = New System.Drawing.Point(15, 60)
        Me.chkUnderline.Name = "chkUnderline"
        Me.chkUnderline.Size = New System.Drawing.Size(163, 17)
        Me.chkUnderline.TabIndex = 14
        Me.chkUnderline.Text = "Remove Underline formatting"
        Me.chkUnderline.UseVisualStyleBackColor = True
        '
        'chkBold
        '
        Me.chkBold.AutoSize = True
        Me.chkBold.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkBold.Location = New System.Drawing.Point(15, 37)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(139, 17)
        Me.chkBold.TabIndex = 13
        Me.chkBold.Text = "Remove Bold formatting"
        Me.chkBold.UseVisualStyleBackColor = True
        '
        'chkSaveOther
        '
        Me.chkSaveOther.AutoSize = True
        Me.chkSaveOther.Location = New System.Drawing.Point(15, 14)
        Me.chkSaveOther.Name = "chkSaveOther"
        Me.chkSaveOther.Size = New System.Drawing.Size(151, 17)
        Me.chkSaveOther.TabIndex = 24
        Me.chkSaveOther.Text = "Save under different name"
        Me.chkSaveOther.UseVisualStyleBackColor = True
        '
        'cbEMSTRONG
        '
        Me.cbEMSTRONG.AutoSize = True
        Me.cbEMSTRONG.Location = New System.Drawing.Point(15, 84)
        Me.cbEMSTRONG.Name = "cbEMSTRONG"
        Me.cbEMSTRONG.Size = New System.Drawing.Size(139, 17)
        Me.cbEMSTRONG.TabIndex = 25
        Me.cbEMSTRONG.Text = "Use <em> and <strong>"
        Me.cbEMSTRONG.UseVisualStyleBackColor = True
        '
        'cbEquationsSVG
        '
        Me.cbEquationsSVG.AutoSize = True
        Me.cbEquationsSVG.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cbEquationsSVG.Location = New System.Drawing.Point(15, 152)
        Me.cbEquationsSVG.Name = "cbEquationsSVG"
        Me.cbEquationsSVG.Size = New System.Drawing.Size(97, 17)
        Me.cbEquationsSVG.TabIndex = 26
        Me.cbEquationsSVG.Text = "SVG equations"
        Me.cbEquationsSVG.UseVisualStyleBackColor = True
        '
        'cbIgnoreCheck
        '
        Me.cbIgnoreCheck.AutoSize = True
        Me.cbIgnoreCheck.Location = New System.Drawing.Point(15, 280)
        Me.cbIgnoreCheck.Name = "cbIgnoreCheck"
        Me.cbIgnoreCheck.Size = New System.Drawing.Size(145, 17)
        Me.cbIgnoreCheck.TabIndex = 27
        Me.cbIgnoreCheck.Text = "Ignore Conversion check"
        Me.cbIgnoreCheck.UseVisualStyleBackColor = True
        '
        'cbHiddenText
        '
        Me.cbHiddenText.AutoSize = True
        Me.cbHiddenText.Location = New System.Drawing.Point(15, 301)
        Me.cbHiddenText.Name = "cbHiddenText"
        Me.cbHiddenText.Size = New System.Drawing.Size(81, 17)
        Me.cbHiddenText.TabIndex = 28
        Me.cbHiddenText.Text = "CheckBox1"
        Me.cbHiddenText.UseVisualStyleBackColor = True
        '
        'UC_HTML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbHiddenText)
        Me.Controls.Add(Me.cbIgnoreCheck)
        Me.Controls.Add(Me.cbEquationsSVG)
        Me.Controls.Add(Me.cbEMSTRONG)
        Me.Controls.Add(Me.chkSaveOther)
        Me.Controls.Add(Me.lblEndnote)
        Me.Controls.Add(Me.cbNoteRef)
        Me.Controls.Add(Me.cbRightAlign)
        Me.Controls.Add(Me.cbBookmark)
        Me.Controls.Add(Me.tbStylesheet)
        Me.Controls.Add(Me.tbScaps)
        Me.Controls.Add(Me.lblStylesheet)
        Me.Controls.Add(Me.chkScaps)
        Me.Controls.Add(Me.chkStyles)
        Me.Controls.Add(Me.chkUnderline)
        Me.Controls.Add(Me.chkBold)
        Me.Name = "UC_HTML"
        Me.Size = New System.Drawing.Size(404, 319)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEndnote As System.Windows.Forms.Label
    Friend WithEvents cbNoteRef As System.Windows.Forms.ComboBox
    Friend WithEvents cbRightAlign As System.Windows.Forms.CheckBox
    Friend WithEvents cbBookmark As System.Windows.Forms.CheckBox
    Friend WithEvents tbStylesheet As System.Windows.Forms.TextBox
    Friend WithEvents tbScaps As System.Windows.Forms.TextBox
    Friend WithEvents lblStylesheet As System.Windows.Forms.Label
    Friend WithEvents chkScaps As System.Windows.Forms.CheckBox
    Friend WithEvents chkStyles As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnderline As System.Windows.Forms.CheckBox
    Friend WithEvents chkBold As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveOther As System.Windows.Forms.CheckBox
    Friend WithEvents cbEMSTRONG As System.Windows.Forms.CheckBox
    Friend WithEvents cbEquationsSVG As System.Windows.Forms.CheckBox
    Friend WithEvents cbIgnoreCheck As System.Windows.Forms.CheckBox
    Friend WithEvents cbHiddenText As System.Windows.Forms.CheckBox

End Class
