<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        If Not My.Settings.UILang = "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(My.Settings.UILang)
        End If

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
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

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ePUBTools = Me.Factory.CreateRibbonTab
        Me.grpImExport = Me.Factory.CreateRibbonGroup
        Me.btnPostOCR = Me.Factory.CreateRibbonButton
        Me.btnExport = Me.Factory.CreateRibbonButton
        Me.btnEPUB = Me.Factory.CreateRibbonButton
        Me.btnOpenePUB = Me.Factory.CreateRibbonButton
        Me.btnMathML = Me.Factory.CreateRibbonButton
        Me.grpCheckers = Me.Factory.CreateRibbonGroup
        Me.btnDialog = Me.Factory.CreateRibbonButton
        Me.btnAccent = Me.Factory.CreateRibbonButton
        Me.btnSmallCaps = Me.Factory.CreateRibbonButton
        Me.btnCheckScript = Me.Factory.CreateRibbonButton
        Me.btnSpellCheck = Me.Factory.CreateRibbonButton
        Me.btnCheckImages = Me.Factory.CreateRibbonButton
        Me.grpInserts = Me.Factory.CreateRibbonGroup
        Me.btnZoekVervang = Me.Factory.CreateRibbonButton
        Me.mnRulesets = Me.Factory.CreateRibbonMenu
        Me.mnMark = Me.Factory.CreateRibbonMenu
        Me.btnSceneBreak = Me.Factory.CreateRibbonButton
        Me.btnChapBreak = Me.Factory.CreateRibbonButton
        Me.btnSmartQuote = Me.Factory.CreateRibbonButton
        Me.btnSymbol = Me.Factory.CreateRibbonButton
        Me.grpTools = Me.Factory.CreateRibbonGroup
        Me.btnFormatting = Me.Factory.CreateRibbonToggleButton
        Me.btnCleanup = Me.Factory.CreateRibbonButton
        Me.btnTogQuotes = Me.Factory.CreateRibbonToggleButton
        Me.btnFieldCodes = Me.Factory.CreateRibbonButton
        Me.btnVerCheck = Me.Factory.CreateRibbonButton
        Me.btnAnalysis = Me.Factory.CreateRibbonButton
        Me.btnHTMLSettings = Me.Factory.CreateRibbonButton
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.bntSymbol = Me.Factory.CreateRibbonButton()
        Me.ePUBTools.SuspendLayout()
        Me.grpImExport.SuspendLayout()
        Me.grpCheckers.SuspendLayout()
        Me.grpInserts.SuspendLayout()
        Me.grpTools.SuspendLayout()
        '
        'ePUBTools
        '
        Me.ePUBTools.Groups.Add(Me.grpImExport)
        Me.ePUBTools.Groups.Add(Me.grpCheckers)
        Me.ePUBTools.Groups.Add(Me.grpInserts)
        Me.ePUBTools.Groups.Add(Me.grpTools)
        Me.ePUBTools.Label = "ePUBTools"
        Me.ePUBTools.Name = "ePUBTools"
        '
        'grpImExport
        '
        Me.grpImExport.Items.Add(Me.btnPostOCR)
        Me.grpImExport.Items.Add(Me.btnExport)
        Me.grpImExport.Items.Add(Me.btnEPUB)
        Me.grpImExport.Items.Add(Me.btnOpenePUB)
        Me.grpImExport.Items.Add(Me.btnMathML)
        Me.grpImExport.Label = "Im-/Export functions"
        Me.grpImExport.Name = "grpImExport"
        '
        'btnPostOCR
        '
        Me.btnPostOCR.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnPostOCR.Image = My.Resources.Resources.traffic_lights_green
        Me.btnPostOCR.Label = "Post OCR"
        Me.btnPostOCR.Name = "btnPostOCR"
        Me.btnPostOCR.ShowImage = True
        '
        'btnExport
        '
        Me.btnExport.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnExport.Image = My.Resources.Resources.html_go
        Me.btnExport.Label = "Convert to HTML"
        Me.btnExport.Name = "btnExport"
        Me.btnExport.ScreenTip = "Convert to HTML"
        Me.btnExport.ShowImage = True
        '
        'btnEPUB
        '
        Me.btnEPUB.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnEPUB.Enabled = False
        Me.btnEPUB.Image = My.Resources.Resources.epubbook
        Me.btnEPUB.Label = "Generate ePUB"
        Me.btnEPUB.Name = "btnEPUB"
        Me.btnEPUB.ShowImage = True
        '
        'btnOpenePUB
        '
        Me.btnOpenePUB.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnOpenePUB.Image = My.Resources.Resources.openepub
        Me.btnOpenePUB.Label = "Import ePUB"
        Me.btnOpenePUB.Name = "btnOpenePUB"
        Me.btnOpenePUB.ShowImage = True
        '
        'btnMathML
        '
        Me.btnMathML.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnMathML.Image = My.Resources.Resources.mathml
        Me.btnMathML.Label = "export mathml"
        Me.btnMathML.Name = "btnMathML"
        Me.btnMathML.ShowImage = True
        '
        'grpCheckers
        '
        Me.grpCheckers.Items.Add(Me.btnDialog)
        Me.grpCheckers.Items.Add(Me.btnAccent)
        Me.grpCheckers.Items.Add(Me.btnSmallCaps)
        Me.grpCheckers.Items.Add(Me.btnCheckScript)
        Me.grpCheckers.Items.Add(Me.btnSpellCheck)
        Me.grpCheckers.Items.Add(Me.btnCheckImages)
        Me.grpCheckers.Label = "Check tools"
        Me.grpCheckers.Name = "grpCheckers"
        '
        'btnDialog
        '
        Me.btnDialog.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnDialog.Image = My.Resources.Resources.dialogue
        Me.btnDialog.Label = "Check Dialogue"
        Me.btnDialog.Name = "btnDialog"
        Me.btnDialog.ShowImage = True
        '
        'btnAccent
        '
        Me.btnAccent.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnAccent.Image = My.Resources.Resources.accents
        Me.btnAccent.Label = "Check Accents"
        Me.btnAccent.Name = "btnAccent"
        Me.btnAccent.ShowImage = True
        '
        'btnSmallCaps
        '
        Me.btnSmallCaps.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSmallCaps.Image = My.Resources.Resources.text_smallcaps
        Me.btnSmallCaps.Label = "Check for Smallcaps"
        Me.btnSmallCaps.Name = "btnSmallCaps"
        Me.btnSmallCaps.ShowImage = True
        '
        'btnCheckScript
        '
        Me.btnCheckScript.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnCheckScript.Image = My.Resources.Resources.text_subscript
        Me.btnCheckScript.Label = "Check Sub-/Superscript"
        Me.btnCheckScript.Name = "btnCheckScript"
        Me.btnCheckScript.ShowImage = True
        '
        'btnSpellCheck
        '
        Me.btnSpellCheck.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSpellCheck.Image = My.Resources.Resources.spellcheck
        Me.btnSpellCheck.Label = "Check Spelling"
        Me.btnSpellCheck.Name = "btnSpellCheck"
        Me.btnSpellCheck.ShowImage = True
        '
        'btnCheckImages
        '
        Me.btnCheckImages.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnCheckImages.Image = My.Resources.Resources.picture_check_icon
        Me.btnCheckImages.Label = "Check Images"
        Me.btnCheckImages.Name = "btnCheckImages"
        Me.btnCheckImages.ShowImage = True
        '
        'grpInserts
        '
        Me.grpInserts.Items.Add(Me.btnZoekVervang)
        Me.grpInserts.Items.Add(Me.mnRulesets)
        Me.grpInserts.Items.Add(Me.mnMark)
        Me.grpInserts.Items.Add(Me.btnSceneBreak)
        Me.grpInserts.Items.Add(Me.btnChapBreak)
        Me.grpInserts.Items.Add(Me.btnSmartQuote)
        Me.grpInserts.Items.Add(Me.btnSymbol)
        Me.grpInserts.Label = "Insert & Change"
        Me.grpInserts.Name = "grpInserts"
        '
        'btnZoekVervang
        '
        Me.btnZoekVervang.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnZoekVervang.Image = My.Resources.Resources.page_white_edit
        Me.btnZoekVervang.Label = "Search & Replace"
        Me.btnZoekVervang.Name = "btnZoekVervang"
        Me.btnZoekVervang.ShowImage = True
        '
        'mnRulesets
        '
        Me.mnRulesets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnRulesets.Dynamic = True
        Me.mnRulesets.Image = My.Resources.Resources.rules
        Me.mnRulesets.Label = "RuleSet"
        Me.mnRulesets.Name = "mnRulesets"
        Me.mnRulesets.ShowImage = True
        '
        'mnMark
        '
        Me.mnMark.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.mnMark.Dynamic = True
        Me.mnMark.Image = My.Resources.Resources.highlight
        Me.mnMark.Label = "Mark"
        Me.mnMark.Name = "mnMark"
        Me.mnMark.ShowImage = True
        '
        'btnSceneBreak
        '
        Me.btnSceneBreak.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSceneBreak.Image = My.Resources.Resources.scene
        Me.btnSceneBreak.Label = "Scene Break"
        Me.btnSceneBreak.Name = "btnSceneBreak"
        Me.btnSceneBreak.ShowImage = True
        '
        'btnChapBreak
        '
        Me.btnChapBreak.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnChapBreak.Image = My.Resources.Resources.document_break
        Me.btnChapBreak.Label = "Chapter Break"
        Me.btnChapBreak.Name = "btnChapBreak"
        Me.btnChapBreak.ShowImage = True
        '
        'btnSmartQuote
        '
        Me.btnSmartQuote.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSmartQuote.Image = My.Resources.Resources.smartenquotes
        Me.btnSmartQuote.Label = "Smarten Quotes"
        Me.btnSmartQuote.Name = "btnSmartQuote"
        Me.btnSmartQuote.ShowImage = True
        '
        'btnSymbol
        '
        Me.btnSymbol.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSymbol.Image = My.Resources.Resources.Symbol
        Me.btnSymbol.Label = "Symbol"
        Me.btnSymbol.Name = "btnSymbol"
        Me.btnSymbol.ShowImage = True
        '
        'grpTools
        '
        Me.grpTools.Items.Add(Me.btnFormatting)
        Me.grpTools.Items.Add(Me.btnCleanup)
        Me.grpTools.Items.Add(Me.btnTogQuotes)
        Me.grpTools.Items.Add(Me.btnFieldCodes)
        Me.grpTools.Items.Add(Me.btnVerCheck)
        Me.grpTools.Items.Add(Me.btnAnalysis)
        Me.grpTools.Items.Add(Me.btnHTMLSettings)
        Me.grpTools.Label = "Additional tools"
        Me.grpTools.Name = "grpTools"
        '
        'btnFormatting
        '
        Me.btnFormatting.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnFormatting.Image = My.Resources.Resources.text_italic
        Me.btnFormatting.Label = "Tag formatting"
        Me.btnFormatting.Name = "btnFormatting"
        Me.btnFormatting.ShowImage = True
        '
        'btnCleanup
        '
        Me.btnCleanup.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnCleanup.Image = My.Resources.Resources.broom
        Me.btnCleanup.Label = "Cleanup styles"
        Me.btnCleanup.Name = "btnCleanup"
        Me.btnCleanup.ShowImage = True
        '
        'btnTogQuotes
        '
        Me.btnTogQuotes.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnTogQuotes.Image = My.Resources.Resources.quotes
        Me.btnTogQuotes.Label = "Toggle automatic quotes"
        Me.btnTogQuotes.Name = "btnTogQuotes"
        Me.btnTogQuotes.ShowImage = True
        '
        'btnFieldCodes
        '
        Me.btnFieldCodes.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnFieldCodes.Image = My.Resources.Resources.fieldcodes
        Me.btnFieldCodes.Label = "Toggle fieldcodes"
        Me.btnFieldCodes.Name = "btnFieldCodes"
        Me.btnFieldCodes.ShowImage = True
        '
        'btnVerCheck
        '
        Me.btnVerCheck.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnVerCheck.Image = My.Resources.Resources.update
        Me.btnVerCheck.Label = "Check for update"
        Me.btnVerCheck.Name = "btnVerCheck"
        Me.btnVerCheck.ShowImage = True
        '
        'btnAnalysis
        '
        Me.btnAnalysis.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnAnalysis.Image = My.Resources.Resources.analysis_icon
        Me.btnAnalysis.Label = "Analysis"
        Me.btnAnalysis.Name = "btnAnalysis"
        Me.btnAnalysis.ShowImage = True
        Me.btnAnalysis.Visible = False
        '
        'btnHTMLSettings
        '
        Me.btnHTMLSettings.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnHTMLSettings.Image = My.Resources.Resources.setting_tools
        Me.btnHTMLSettings.Label = "Settings"
        Me.btnHTMLSettings.Name = "btnHTMLSettings"
        Me.btnHTMLSettings.ScreenTip = "Settings"
        Me.btnHTMLSettings.ShowImage = True
        '
        'bntSymbol
        '
        Me.bntSymbol.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.bntSymbol.Image = My.Resources.Resources.Symbol
        Me.bntSymbol.Label = "Symbol"
        Me.bntSymbol.Name = "bntSymbol"
        Me.bntSymbol.ShowImage = True
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Word.Document"
        Me.Tabs.Add(Me.ePUBTools)
        Me.ePUBTools.ResumeLayout(False)
        Me.ePUBTools.PerformLayout()
        Me.grpImExport.ResumeLayout(False)
        Me.grpImExport.PerformLayout()
        Me.grpCheckers.ResumeLayout(False)
        Me.grpCheckers.PerformLayout()
        Me.grpInserts.ResumeLayout(False)
        Me.grpInserts.PerformLayout()
        Me.grpTools.ResumeLayout(False)
        Me.grpTools.PerformLayout()

    End Sub
    Friend WithEvents grpImExport As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnDialog As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnExport As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnPostOCR As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnZoekVervang As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnAccent As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnHTMLSettings As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnEPUB As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpTools As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnFormatting As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents btnCleanup As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnVerCheck As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnTogQuotes As Microsoft.Office.Tools.Ribbon.RibbonToggleButton
    Friend WithEvents grpInserts As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSceneBreak As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnChapBreak As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnSmallCaps As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckScript As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckImages As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnSmartQuote As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnOpenePUB As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnSpellCheck As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpCheckers As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnMathML As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnAnalysis As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ePUBTools As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents mnMark As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents mnRulesets As Microsoft.Office.Tools.Ribbon.RibbonMenu
    Friend WithEvents btnFieldCodes As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnSymbol As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents bntSymbol As Microsoft.Office.Tools.Ribbon.RibbonButton

End Class
