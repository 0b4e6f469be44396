' Handles the Word add-in's lifecycle and ties the ribbon's tool buttons to whether any document
' is open. Startup loads the configuration, logs, and sets the UI culture. Shutdown logs, stops
' the detector and flags the ribbon as closing. Opening a document stores it as the shared
' Helper.worddoc and enables the buttons. Closing the last document resets HTMLClean.HTMLrun and
' disables them again.
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Threading
Imports Microsoft.Office.Core
Imports Word = Microsoft.Office.Interop.Word
Public Class ThisAddIn

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' Must run before the UILang lookups below, which read from this configuration.
        ConfigOpt.Initialize(Helper.cfgFileName)
        Helper.LogAppEvent("Starting add-in", False)
        ' A UILang of "default" or empty falls back to Word's own UI language; any other value is
        ' used as a culture name.
        If Not ConfigOpt.GetString("UILang") = "default" And Not ConfigOpt.GetString("UILang") = "" Then
            Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        Else
            ' LanguageID gives a numeric locale ID, which GetCultureInfo turns into the matching
            ' culture.
            Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(Application.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI))

        End If

    End Sub
    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        Helper.LogAppEvent("Closing add-in", True)
        Helper.StopDetector()
        Ribbon1.CloseAddin = True
    End Sub

    ''' <summary>
    ''' Enables or disables every tool control together.
    ''' </summary>
    Private Sub ToggleButtons(state As Boolean)
        With Globals.Ribbons.Ribbon1
            .btnPostOCR.Enabled = state 'Post OCR
            .btnAccent.Enabled = state 'accenten
            .btnChapBreak.Enabled = state 'hoofdstuk
            .btnCheckImages.Enabled = state 'Images
            .btnCheckScript.Enabled = state 'Script
            .btnCleanup.Enabled = state 'Cleanup
            .btnDialog.Enabled = state 'Dialoog
            .btnFormatting.Enabled = state 'Opmaak
            .btnSceneBreak.Enabled = state 'scene change
            .btnSmallCaps.Enabled = state 'kapitalen
            .btnSmartQuote.Enabled = state 'aanhalingstekens
            .btnSpellCheck.Enabled = state 'spell check
            .btnZoekVervang.Enabled = state 'zoek-vervang
            .btnMathML.Enabled = state 'MathML
            .btnExport.Enabled = state ' Export
            .btnEPUB.Enabled = state
            .btnAnalysis.Enabled = state
            .btnFieldCodes.Enabled = state
            .mnMark.Enabled = state
            .mnRulesets.Enabled = state
        End With
    End Sub

    Private Sub Application_DocumentOpen(Doc As Word.Document) Handles Application.DocumentOpen
        ' Takes ActiveDocument rather than the Doc argument.
        Helper.worddoc = Globals.ThisAddIn.Application.ActiveDocument
        Helper.LogAppEvent("Opening document", True)
        Call ToggleButtons(True)
    End Sub

    Private Sub Application_DocumentBeforeClose() Handles Application.DocumentBeforeClose
        ' The event fires before the close, so a count of 1 means the last open document is
        ' closing.
        If Helper.wordapp.Documents.Count = 1 Then
            HTMLClean.HTMLrun = False
            Call ToggleButtons(False)
        End If
    End Sub

End Class
