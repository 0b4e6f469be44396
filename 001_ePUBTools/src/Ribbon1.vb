' Builds and drives the add-in's Word ribbon tab. On load it resolves the base directory, keeps
' one backup of the previous log, and makes sure the config file holds a row for every default
' option before ConfigOpt reads it. It then applies the UI culture, localises every label and tip,
' and sizes and hides controls from config flags. After that it converts a .doc search/replace
' source to .docx, starts background work, and fills the rule and mark dropdowns. Click handlers
' log the action and hand off to routines in other modules. A background worker polls Word every
' second to keep the quote toggle and the export and ePUB buttons in step, until the shared
' CloseAddin flag ends its loop.
Imports System.IO
Imports System.IO.Path
Imports System.Threading
Imports System.Resources
Imports System.Globalization
Imports System.Threading.Tasks
Imports Dordara.TorviZo
Imports Dordara.TDialog
Imports Dordara.TorviZo.Language
Imports Dordara.TorviZo.ArrayRoutines
Imports System.ComponentModel
Imports System.Drawing
Imports System.Diagnostics
Imports Microsoft.Office.Tools.Ribbon

Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase
    ''' <summary>
    ''' Shared flag read once per pass of the polling loop in backgroundWorker2_DoWork; setting it
    ''' True ends that loop within about a second, and because it is Shared it applies to every
    ''' Ribbon1 instance.
    ''' </summary>
    Public Shared CloseAddin As Boolean = False
    Public Property Dynamic As Boolean = True

#Region "Support function Start and Exit"
    ''' <summary>
    ''' Disposing the worker does not leave the polling loop in backgroundWorker2_DoWork; that loop
    ''' only exits when CloseAddin is True.
    ''' </summary>
    Private Sub Ribbon1_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Close
        BackgroundWorker2.Dispose()
    End Sub

#End Region

#Region "Building Ribbon"
    ''' <summary>
    ''' The order of steps matters: base directory, log rotation, CheckSettings,
    ''' ConfigOpt.Initialize, culture, then the resource lookups and every config-driven control
    ''' setting that depend on them.
    ''' </summary>
    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        ' If SetBaseDir returns False, the handler logs, disposes the ribbon and returns before
        ' any file, config or UI work is done.
        Dim canuse As Boolean = SetBaseDir()
        Dim LogKeeper As Boolean = CheckUseMonitoring()
        If Not canuse Then
            LogAppEvent("Settings Base Application Directory failed. Exiting add-in.", False)
            Dispose()
            Exit Sub
        End If
        ' Only one backup is kept, with the log's name and the extension swapped to .old, for
        ' example "addin.log" becomes "addin.old".
        Dim oldlog As String = ChangeExtension(LogFile, ".old")
        ' Directory.CreateDirectory also creates every missing parent folder, so making the
        ' subfolder brings BaseAppDir into existence too.
        If Not Directory.Exists(BaseAppDir) Then
            Directory.CreateDirectory(BaseAppDir & "\Dordara")
        End If
        ' The earlier backup is deleted first because File.Move throws when the destination
        ' already exists.
        If File.Exists(oldlog) Then File.Delete(oldlog)
        LogAppEvent("Backup old log", False)
        If File.Exists(LogFile) Then
            ' Polls every 100 ms until FileInUse reports the log free; the wait has no limit, so
            ' loading blocks for as long as another handle holds the file.
            Do While OperationsIO.FileInUse(LogFile)
                Thread.Sleep(100)
            Loop
            File.Move(LogFile, oldlog)
        End If
        LogAppEvent("Checking settings file", False)
        ' Runs before ConfigOpt.Initialize so that the file on disk already has a row for every
        ' key in GetOptions when the GetBool and GetString calls below read it.
        CheckSettings()
        LogAppEvent("Continuing with setting start conditions", False)

        ConfigOpt.Initialize(cfgFileName)
        ' "default" keeps Word's current UI culture; any other value must be a culture name that
        ' CultureInfo accepts, such as "nl-NL", or the constructor throws.
        If Not ConfigOpt.GetString("UILang") = "default" Then
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        ' langUI is set in both cases, so it always matches the thread's culture after this point.
        langUI = Thread.CurrentThread.CurrentUICulture
        LogAppEvent("Starting add-in", False)
        FillWordColors()
        FillSystemColors()

        'Internationalise text on Ribbon
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(Ribbon1).Assembly)

        ' Each GetString below resolves against the thread's CurrentUICulture set above, so a
        ' culture of "nl-NL" returns the Dutch entry when one exists and falls back to the neutral
        ' resources otherwise; a missing key yields Nothing.
        LogAppEvent("Creating Ribbon", False)
        grpImExport.Label = rm.GetString("grpImExport")
        grpInserts.Label = rm.GetString("grpInserts")
        grpCheckers.Label = rm.GetString("grpCheckers")
        grpTools.Label = rm.GetString("grpTools")
        btnPostOCR.Label = rm.GetString("btnPostOCR")
        btnZoekVervang.Label = rm.GetString("btnZoekVervang")
        btnDialog.Label = rm.GetString("btnCDialog")
        btnAccent.Label = rm.GetString("btnCAccent")
        btnExport.Label = rm.GetString("btnExport")
        btnEPUB.Label = rm.GetString("btnEPUB")
        btnSceneBreak.Label = rm.GetString("btnScene")
        btnChapBreak.Label = rm.GetString("btnChap")
        btnHTMLSettings.Label = rm.GetString("btnSettings")
        btnSmallCaps.Label = rm.GetString("btnScaps")
        btnCheckScript.Label = rm.GetString("btnScript")
        btnSpellCheck.Label = rm.GetString("btnSpellCheck")
        btnCheckImages.Label = rm.GetString("btnImages")
        btnFormatting.Label = rm.GetString("btnFormat")
        btnCleanup.Label = rm.GetString("btnCleanup")
        btnSmartQuote.Label = rm.GetString("btnSmartQuote")
        btnTogQuotes.Label = rm.GetString("btnQuotesOn")
        btnFieldCodes.Label = rm.GetString("btnFieldCodes")
        btnVerCheck.Label = rm.GetString("btnUpdate")
        btnOpenePUB.Label = rm.GetString("btnOpenePUB")
        btnMathML.Label = rm.GetString("btnMathML")
        btnSymbol.Label = rm.GetString("btnSymbol")

        ' The two menus get their label and tip here as well as the buttons; btnSpellCheck and
        ' btnOpenePUB receive a label but no screen tip.
        mnMark.Label = rm.GetString("btnMark")
        mnRulesets.Label = rm.GetString("mnRulesets")
        btnPostOCR.ScreenTip = rm.GetString("TipPrep")
        btnZoekVervang.ScreenTip = rm.GetString("TipZoekVervang")
        btnDialog.ScreenTip = rm.GetString("TipDialog")
        btnAccent.ScreenTip = rm.GetString("TipAccent")
        btnExport.ScreenTip = rm.GetString("TipExport")
        btnEPUB.ScreenTip = rm.GetString("TipEPUB")
        btnSceneBreak.ScreenTip = rm.GetString("TipScene")
        btnChapBreak.ScreenTip = rm.GetString("TipChap")
        btnHTMLSettings.ScreenTip = rm.GetString("TipSettings")
        btnSmallCaps.ScreenTip = rm.GetString("TipScaps")
        btnCheckScript.ScreenTip = rm.GetString("TipScript")
        btnCheckImages.ScreenTip = rm.GetString("TipImages")
        btnFormatting.ScreenTip = rm.GetString("TipFormat")
        btnCleanup.ScreenTip = rm.GetString("TipCleanup")
        btnSmartQuote.ScreenTip = rm.GetString("TipSmartQuote")
        btnTogQuotes.ScreenTip = rm.GetString("TipQuotes")
        btnFieldCodes.ScreenTip = rm.GetString("TipFieldcodes")
        btnVerCheck.ScreenTip = rm.GetString("TipUpdate")
        btnMathML.ScreenTip = rm.GetString("TipMathML")

        mnMark.ScreenTip = rm.GetString("TipMark")
        mnRulesets.ScreenTip = rm.GetString("TipRuleSet")
        'Make button large of small
        Dim button_array As New Dictionary(Of String, RibbonButton)
        ' Keys are config option names with an "S" suffix and values are the buttons they size;
        ' Dictionary.Add throws on a duplicate key, so each option appears once.
        button_array.Add("btnAccS", btnAccent)
        button_array.Add("btnChapBreaksS", btnChapBreak)
        button_array.Add("btnCheckImagesS", btnCheckImages)
        button_array.Add("btnCheckScriptS", btnCheckScript)
        button_array.Add("btnCleanupS", btnCleanup)
        button_array.Add("btnDialS", btnDialog)
        button_array.Add("btnePUBS", btnEPUB)
        button_array.Add("btnHTMLS", btnExport)
        button_array.Add("btnHTMLSettingsS", btnHTMLSettings)
        button_array.Add("btnimpePUBS", btnOpenePUB)
        button_array.Add("btnMathMLS", btnMathML)
        button_array.Add("btnPostOCRS", btnPostOCR)
        button_array.Add("btnSceneBreakS", btnSceneBreak)
        button_array.Add("btnSearchS", btnZoekVervang)
        button_array.Add("btnSmallCapsS", btnSmallCaps)
        button_array.Add("btnSmartQuoteS", btnSmartQuote)
        button_array.Add("btnSpellCheckS", btnSpellCheck)
        button_array.Add("btnVerCheckS", btnVerCheck)
        button_array.Add("btnTogFieldCodesS", btnFieldCodes)
        button_array.Add("btnSymbolS", btnSymbol)
        ' A True flag gives a regular (small) control and False a large one; with the defaults,
        ' btnCleanupS "True" makes Cleanup small, while btnAccS "False" makes Accent large.
        For Each name As String In button_array.Keys
            Dim Buttoncontrol As RibbonButton = button_array(name)
            If ConfigOpt.GetBool(name) Then
                Buttoncontrol.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
            Else
                Buttoncontrol.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            End If
        Next

        ' These four controls are sized one by one: the two menus are not buttons, and the two
        ' controls with a Checked property are not of the RibbonButton type the dictionary holds.
        If ConfigOpt.GetBool("btnTogQuotesS") Then
            btnTogQuotes.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            btnTogQuotes.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If
        If ConfigOpt.GetBool("btnFormattingS") Then
            btnFormatting.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            btnFormatting.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If
        If ConfigOpt.GetBool("btnMarkS") Then
            mnMark.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            mnMark.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If

        If ConfigOpt.GetBool("mnRuleSetsS") Then
            mnRulesets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            mnRulesets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If

        ' Visibility is inverted, so an option set True hides its control; with the defaults every
        ' flag here is "False" and all five import/export controls show.
        btnPostOCR.Visible = Not (ConfigOpt.GetBool("btnPostOCR"))
        btnExport.Visible = Not (ConfigOpt.GetBool("btnHTML"))
        btnEPUB.Visible = Not (ConfigOpt.GetBool("btnePUB"))
        btnOpenePUB.Visible = Not (ConfigOpt.GetBool("btnImpePUB"))
        btnMathML.Visible = Not (ConfigOpt.GetBool("btnMathML"))
        ' The group is hidden only when all five of its controls are hidden; VB's And does not
        ' short-circuit, so every GetBool call runs.
        If ConfigOpt.GetBool("btnPostOCR") And _
           ConfigOpt.GetBool("btnHTML") And _
           ConfigOpt.GetBool("btnePUB") And _
           ConfigOpt.GetBool("btnImpePUB") And _
           ConfigOpt.GetBool("btnMathML") Then
            grpImExport.Visible = False
        Else
            grpImExport.Visible = True
        End If
        ' With the default btnFormatting "True", the formatting toggle set further down starts
        ' hidden, while these checker buttons start visible.
        btnDialog.Visible = Not (ConfigOpt.GetBool("btnDial"))
        btnAccent.Visible = Not (ConfigOpt.GetBool("btnAcc"))
        btnSmallCaps.Visible = Not (ConfigOpt.GetBool("btnSmallCaps"))
        btnCheckScript.Visible = Not (ConfigOpt.GetBool("btnCheckScript"))
        btnSpellCheck.Visible = Not (ConfigOpt.GetBool("btnSpellCheck"))
        btnCheckImages.Visible = Not (ConfigOpt.GetBool("btnCheckImages"))
        ' The checkers group disappears only when all six checker controls are switched off.
        If ConfigOpt.GetBool("btnSmallCaps") And _
            ConfigOpt.GetBool("btnCheckScript") And _
            ConfigOpt.GetBool("btnSpellCheck") And _
            ConfigOpt.GetBool("btnCheckImages") And _
            ConfigOpt.GetBool("btnAcc") And _
            ConfigOpt.GetBool("btnDial") Then
            grpCheckers.Visible = False
        Else
            grpCheckers.Visible = True
        End If
        ' The search, mark, ruleset, scene, chapter and smart-quote controls make up the inserts
        ' group tested just below.
        btnZoekVervang.Visible = Not (ConfigOpt.GetBool("btnSearch"))
        mnMark.Visible = Not (ConfigOpt.GetBool("btnMark"))
        mnRulesets.Visible = Not (ConfigOpt.GetBool("mnRuleSets"))
        btnSceneBreak.Visible = Not (ConfigOpt.GetBool("btnSceneBreak"))
        btnChapBreak.Visible = Not (ConfigOpt.GetBool("btnChapBreak"))
        btnSmartQuote.Visible = Not (ConfigOpt.GetBool("btnSmartQuote"))
        ' The inserts group is hidden only when all six of its controls are hidden.
        If ConfigOpt.GetBool("btnSceneBreak") And _
            ConfigOpt.GetBool("btnChapBreak") And _
            ConfigOpt.GetBool("btnSmartQuote") And _
            ConfigOpt.GetBool("mnRuleSets") And _
            ConfigOpt.GetBool("btnMark") And _
            ConfigOpt.GetBool("btnSearch") Then
            grpInserts.Visible = False
        Else
            grpInserts.Visible = True
        End If

        ' Tools controls are shown or hidden one at a time, and no group-level check follows for
        ' them.
        btnSymbol.Visible = Not (ConfigOpt.GetBool("btnSymbol"))
        btnFormatting.Visible = Not (ConfigOpt.GetBool("btnFormatting"))
        btnCleanup.Visible = Not (ConfigOpt.GetBool("btnCleanup"))
        btnTogQuotes.Visible = Not (ConfigOpt.GetBool("btnTogQuotes"))
        btnFieldCodes.Visible = Not (ConfigOpt.GetBool("btnTogFieldCodes"))
        btnVerCheck.Visible = Not (ConfigOpt.GetBool("btnVerCheck"))

        Dim analysis As Boolean = False
        analysis = ConfigOpt.GetBool("AnalysisButton")  ' Beta code
        ' The analysis button is only ever made visible here; when the option is False, its
        ' designer visibility stays in force.
        If analysis = True Then
            btnAnalysis.Visible = True
        End If

        ' A .doc search/replace source is opened hidden and read-only, saved beside itself as
        ' .docx, and the new path is stored, so later loads skip this step; for example
        ' "rules.doc" becomes "rules.docx".
        If GetExtension(ConfigOpt.GetString("locVervang")) = ".doc" Then
            'make docx
            Dim worddoc As Microsoft.Office.Interop.Word.Document
            worddoc = wordapp.Documents.Open(ConfigOpt.GetString("locVervang"), ReadOnly:=True, Visible:=False)
            worddoc.SaveAs(ChangeExtension(ConfigOpt.GetString("locVervang"), ".docx"), Microsoft.Office.Interop.Word.WdSaveFormat.wdFormatDocumentDefault)
            worddoc.Close()
            ConfigOpt.SetString("locVervang", ChangeExtension(ConfigOpt.GetString("locVervang"), ".docx"))
            ConfigOpt.Store()
        End If

        LogAppEvent("Checking existence of XML SR file", False)
        ' VervangXML is reset, and the stored CRC32hash is loaded into VervangHash before the
        ' background rebuild starts.
        VervangXML = False
        VervangHash = ""
        VervangHash = ConfigOpt.GetString("CRC32hash")
        Dim VervangLoc As String = ConfigOpt.GetString("locVervang")
        Dim CurrentHash As String

        'create XML Replace&Search
        If Not VervangLoc = "" Then
            If File.Exists(VervangLoc) Then
                CurrentHash = Encryption.CRC32_hash(ConfigOpt.GetString("locVervang"))
                LogAppEvent("Recreate working XML SR file to ensure latest version is used", False)
                ' CreateVervangXML runs on a thread-pool task that Load does not wait for, so the
                ' dropdown fill below reads whatever xmlSRFile is already on disk at that moment.
                Task.Factory.StartNew(Sub() CreateVervangXML(False))
            End If
        End If
        ' Each dropdown is filled only when its list file exists, so on a first run without the
        ' files the menus stay as designed.
        If File.Exists(xmlSRFile) Then
            LogAppEvent("Fill execute ruleset dropdown list", False)
            FillDropDownRibbonRuleset()
        End If
        If File.Exists(xmlMarkFileList) Then
            LogAppEvent("Fill execute mark dropdown list", False)
            FillDropDownRibbonMark()
        End If
        StartDetector()
        ' The IsBusy guard is needed because RunWorkerAsync throws InvalidOperationException when
        ' the worker is already running.
        If Not BackgroundWorker2.IsBusy Then BackgroundWorker2.RunWorkerAsync()
        ' The font and locale work in LongProcess runs off the load thread, so Load finishes
        ' without waiting for it.
        Task.Factory.StartNew(Sub() LongProcess())
        LogAppEvent("Starting conditions set.", True)
    End Sub

#End Region

#Region "UI commands"
#Region "Import"

    ''' <summary>
    ''' The shared worddoc field is pointed at the active document before af is called, since af
    ''' takes no argument.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnExport.Click
        LogAppEvent("Starting Export to HTML.", True)
        worddoc = wordapp.ActiveDocument
        af()

    End Sub
#End Region
#Region "Check and Replace pane"
    Private Sub btnDialog_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnDialog.Click
        LogAppEvent("Starting Check Dialogues procedure.", True)
        dialogues.CheckDialogs()
    End Sub

    Private Sub btnZoekVervang_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnZoekVervang.Click
        LogAppEvent("Starting Search/Replace procedure.", True)
        vervang.VervangingsMacro4()

    End Sub

    Private Sub btnAccent_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnAccent.Click
        LogAppEvent("Starting Check Accents procedure.", True)
        accenten.CheckAccents()
    End Sub
#End Region
#Region "Settings"
    Private Sub btnHTMLSettings_Click_1(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnHTMLSettings.Click
        LogAppEvent("Starting Settings dialog.", True)
        forms.callSettingsDialog()
    End Sub
#End Region
#Region "Process WordDoc"
    Private Sub btnPre_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnPostOCR.Click
        LogAppEvent("Starting Preparation procedure.", True)
        voorbewerken.premacro()
    End Sub

    ''' <summary>
    ''' Three cases: if HTMLrun is True, only callCE1 runs; if it is False and AutomaticHTML is
    ''' True, af runs first and then callCE1; if both are False, only the error dialog is shown.
    ''' </summary>
    Private Sub btnEPUB_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnEPUB.Click
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        ' Re-reading the config picks up any change saved in the settings dialog since load.
        ConfigOpt.Initialize(cfgFileName)
        If Not HTMLrun And Not ConfigOpt.GetBool("AutomaticHTML") Then
            TDialog.Show(rm.GetString("HTMLnorun") _
                         , rm.GetString("ErrorTitle") _
                         , MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not HTMLrun Then
                LogAppEvent("Starting Export to HTML.", True)
                af()
            End If
            LogAppEvent("Starting ePUB compiler.", True)
            callCE1()
        End If

    End Sub
#End Region
#Region "Tools"
    ''' <summary>
    ''' By the time this runs, the click has already flipped Checked, so Checked True means tag and
    ''' False means untag.
    ''' </summary>
    Private Sub tbFormatting_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnFormatting.Click
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)

        ConfigOpt.Initialize(cfgFileName)
        Dim worddoc As Microsoft.Office.Interop.Word.Document
        Try
            ' Word's ActiveDocument throws when no document is open; the catch then shows the
            ' error and resets the toggle, so it does not stay checked with nothing tagged.
            worddoc = Globals.ThisAddIn.Application.ActiveDocument
        Catch ex As Exception
            TDialog.Show(rm.GetString("NoDoc") _
                         , rm.GetString("ErrorTitle") _
                         , MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnFormatting.Checked = False
            Exit Sub
        End Try
        ' Each of b, i and u is tagged or untagged only when its option is on, and MarkupTagged
        ' records the direction that was applied.
        If btnFormatting.Checked = True Then
            LogAppEvent("Start procedure for tagging formatting.", True)
            If ConfigOpt.GetBool("tagbold") Then voorbewerken.tag_formating("b")
            If ConfigOpt.GetBool("tagitalic") Then voorbewerken.tag_formating("i")
            If ConfigOpt.GetBool("tagunderline") Then voorbewerken.tag_formating("u")
            voorbewerken.MarkupTagged = True
        Else
            LogAppEvent("Start procedure for untagging formatting.", True)
            If ConfigOpt.GetBool("tagbold") Then voorbewerken.untag_formating("b")
            If ConfigOpt.GetBool("tagitalic") Then voorbewerken.untag_formating("i")
            If ConfigOpt.GetBool("tagunderline") Then voorbewerken.untag_formating("u")
            voorbewerken.MarkupTagged = False
        End If

    End Sub

    Private Sub btnCleanup_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCleanup.Click
        LogAppEvent("Start Cleanup procedure.", True)
        voorbewerken.cleancopy()
    End Sub

    ''' <summary>
    ''' Compares the running version with every line of a downloaded text file and reports each
    ''' differing, non-empty line as a new version.
    ''' </summary>
    Private Sub btnVerCheck_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnVerCheck.Click
        LogAppEvent("Start version check.", True)
        Dim appver As String = My.Application.Info.Version.ToString
        appver = appver.Substring(0, appver.Length - 2)
        Dim match As Boolean = False
        ' Only the path is derived from the temp name. The download writes the .txt file, which is
        ' deleted after reading, together with the empty .tmp file GetTempFileName made.
        Dim webfile As String = ChangeExtension(System.IO.Path.GetTempFileName, ".txt")
        My.Computer.Network.DownloadFile("http://www.updates.example/ePUBTools_version.txt", webfile)
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)

        Using sr As StreamReader = New StreamReader(webfile)
            Dim line As String
            Dim message As Integer
            Do
                line = sr.ReadLine()
                ' At end of file ReadLine returns Nothing, which VB's string "=" treats as equal
                ' to "", so the final pass shows no message before the loop stops.
                If Not line = appver And Not line = "" Then
                    message = MsgBox(rm.GetString("newversion") & line)
                    match = True
                End If
            Loop Until line Is Nothing
        End Using
        ' When every line is empty or equals appver, match stays False and the no-new-version
        ' message is shown instead.
        If Not match Then
            MsgBox(rm.GetString("nonewversion"))
        End If
        ' Removes the downloaded .txt and the empty .tmp file created by GetTempFileName, which
        ' share the same name.
        My.Computer.FileSystem.DeleteFile(webfile)
        File.Delete(ChangeExtension(webfile, ".tmp"))
    End Sub

    Private Sub btnTogQuotes_Click_1(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnTogQuotes.Click
        Dim currentsetting As Boolean = wordapp.Options.AutoFormatAsYouTypeReplaceQuotes
        LogAppEvent("Toggle settings for automating formatting of quotes.", True)
        ' The button's Checked state and label are not set here; the polling loop refreshes them
        ' from Word's option within about a second.
        ToggleQuotes()
    End Sub

#Region "Inserts"
#Region "Inserts - Marking"
    ''' <summary>
    ''' Scene and chapter breaks are inserted by voorbewerken, and each click is logged first like
    ''' the other handlers.
    ''' </summary>
    Private Sub btnSceneBreak_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSceneBreak.Click
        LogAppEvent("Insert scene break.", True)
        voorbewerken.insert_scbreak()
    End Sub

    Private Sub btnChapBreak_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnChapBreak.Click
        LogAppEvent("Insert chapter break.", True)
        voorbewerken.insert_chapbreak()
    End Sub
#End Region
#End Region
#Region "put seperate pane"
    ''' <summary>
    ''' The small caps, script, image and smart-quote checks below are module routines; this class
    ''' only logs and calls them.
    ''' </summary>
    Private Sub btnSmallCaps_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSmallCaps.Click
        LogAppEvent("Start Small Caps procedure.", True)
        check_scaps()
    End Sub

    Private Sub btnCheckScript_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckScript.Click
        LogAppEvent("Start procedure for checking sub-/superscript.", True)
        check_script()
    End Sub

    Private Sub CheckImages_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnCheckImages.Click
        LogAppEvent("Start Check Images procedure.", True)
        check_images()
    End Sub

    Private Sub btnSmartQuote_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSmartQuote.Click
        LogAppEvent("Start Smarten Quotes procedure.", True)
        ' smarten_quotes is called with True from this button; the argument is passed through
        ' unchanged.
        smarten_quotes(True)
    End Sub

    Private Sub btnOpenePUB_Click_1(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnOpenePUB.Click
        LogAppEvent("Start import of ePUB.", True)
        open_epub()
    End Sub

    ''' <summary>
    ''' Before the spell-check pane opens, the same no-document probe as the formatting toggle runs;
    ''' the local worddoc exists only to trigger the exception.
    ''' </summary>
    Private Sub btnSpellCheck_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSpellCheck.Click
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Try
            Dim worddoc As Microsoft.Office.Interop.Word.Document = Globals.ThisAddIn.Application.ActiveDocument
        Catch ex As Exception
            TDialog.Show(rm.GetString("NoDoc") _
                         , rm.GetString("ErrorTitle") _
                         , MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        LogAppEvent("Start Spelling checker procedure.", True)
        showCS1()
    End Sub
#End Region

#End Region
#End Region

#Region "Background worker"

    ''' <summary>
    ''' Loops until CloseAddin is True. Each pass sleeps one second, reads Word's replace-quotes
    ''' option, mirrors it into the quote toggle, and, while any document is open, sets which of
    ''' Export and ePUB is enabled.
    ''' </summary>
    Private Sub backgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(Ribbon1).Assembly)
        LogAppEvent("Backgroundworker started", True)
        Do While True
            If CloseAddin Then Exit Do

            System.Threading.Thread.Sleep(1000)
            Dim oldvalue As Boolean
            Dim currentsetting As Boolean
            Try
                currentsetting = Globals.ThisAddIn.Application.Options.AutoFormatAsYouTypeReplaceQuotes
                oldvalue = currentsetting
            Catch ex As Exception
                'keep the last known value if Word cannot be read
                currentsetting = oldvalue
            End Try
            ' The culture set in Load applies only to that thread, so the worker sets its own
            ' before rm lookups, which also picks up a UILang change made in settings.
            If Not ConfigOpt.GetString("UILang") = "default" Then
                Thread.CurrentThread.CurrentUICulture = New CultureInfo(ConfigOpt.GetString("UILang"))
            End If
            langUI = Thread.CurrentThread.CurrentUICulture
            ' The toggle is inverted relative to Word: when Word's quote replacement is on, the
            ' button is unchecked and labelled with the "on" text, and when it is off, the button
            ' is checked and labelled with the "off" text.
            If currentsetting Then
                btnTogQuotes.Checked = False
                btnTogQuotes.Label = rm.GetString("btnQuotesOn")
            Else
                btnTogQuotes.Checked = True
                btnTogQuotes.Label = rm.GetString("btnQuotesOff")
            End If

            ' With no document open, the enabled states stay as the last pass left them.
            If wordapp.Documents.Count > 0 Then
                ' If HTMLrun or AutomaticHTML is True, ePUB is enabled and Export is enabled only
                ' when IgnoreHTMLCheck is set; otherwise ePUB is disabled and Export is enabled.
                If HTMLrun Or ConfigOpt.GetBool("AutomaticHTML") Then
                    btnEPUB.Enabled = True
                    If ConfigOpt.GetBool("IgnoreHTMLCheck") Then
                        btnExport.Enabled = True
                    Else
                        btnExport.Enabled = False
                    End If
                Else
                    btnEPUB.Enabled = False
                    btnExport.Enabled = True
                End If
            End If
        Loop
        ' Reached only after CloseAddin has broken the loop, so the condition always holds at this
        ' point.
        If CloseAddin Then BackgroundWorker2.Dispose()
    End Sub


#Region "Experimental code"
    Private Sub btnMathML_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnMathML.Click

        LogAppEvent("Export equations as MathML.", True)
        ' HandleEquations is called with False from this button; the argument is passed through
        ' unchanged.
        HandleEquations(False)
    End Sub
#End Region

    Private Sub btnAnalysis_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnAnalysis.Click
        ' Runs the analysis routine directly, without logging the action first.
        Analyse_WordDOC()
    End Sub

#End Region

#Region "Longprocess"
    ''' <summary>
    ''' Keeps the settings button disabled while the locale ID and the monospaced font list are
    ''' computed, and re-enables it once UC_spelling.FontNames is filled.
    ''' </summary>
    Private Sub LongProcess()
        btnHTMLSettings.Enabled = False
        LCID = GetLCID_Native()
        ' The Graphics object is built from the Word process's main window handle and is used only
        ' for the font query below.
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(Process.GetCurrentProcess.MainWindowHandle)

        UC_spelling.FontNames = FontRoutines.GetMonoSpacedFonts(g)

        btnHTMLSettings.Enabled = True
    End Sub

#End Region

#Region "Checks"
    ''' <summary>
    ''' Loads the config DataSet, or creates an empty ConfigValues table with OptionName and
    ''' OptionValue columns, and adds a row for every default key that is missing. Existing values
    ''' are kept, extra keys are left alone, and the result is written back; for example, a file
    ''' without SceneDistance gains SceneDistance=25, while a stored UILang of "nl-NL" is untouched.
    ''' </summary>
    Public Sub CheckSettings()
        Dim WorkDS As DataSet = New DataSet("ConfigOpt")
        If System.IO.File.Exists(cfgFileName) Then
            LogAppEvent("Config file exists", True)
            WorkDS.ReadXml(cfgFileName)
        Else
            LogAppEvent("Config file does not yet exist, it will be created", True)
            Dim tempTable As DataTable
            tempTable = New DataTable("ConfigValues")
            tempTable.Columns.Add("OptionName", System.Type.GetType("System.String"))
            tempTable.Columns.Add("OptionValue", System.Type.GetType("System.String"))
            WorkDS.Tables.Add(tempTable)
        End If

        Dim defaults As Dictionary(Of String, String) = GetOptions()

        Dim cfgTable As DataTable = WorkDS.Tables("ConfigValues")
        ' DefaultView.Find searches on the sort column, so sorting by OptionName is required; it
        ' returns -1 when the key has no row.
        cfgTable.DefaultView.Sort = "OptionName ASC"
        For Each item As KeyValuePair(Of String, String) In defaults
            Dim i As Integer = cfgTable.DefaultView.Find(item.Key)
            Dim recStr As String
            Try
                If i = -1 Then
                    Dim NewRow As DataRow
                    NewRow = cfgTable.NewRow()
                    NewRow.Item(0) = item.Key
                    NewRow.Item(1) = item.Value
                    cfgTable.Rows.Add((NewRow))
                Else
                    ' Reading OptionValue into a String throws when the stored value is DBNull,
                    ' and the catch then writes the default into that same row.
                    recStr = cfgTable.DefaultView(i).Row("OptionValue")
                End If
            Catch ex As Exception
                LogAppEvent("Error found: " & ex.Message, True)
                cfgTable.DefaultView(i).Row("OptionValue") = item.Value
            End Try
        Next
        LogAppEvent("Writing config file", True)
        ' The file is written even when nothing was added, so it always exists after this call.
        WorkDS.WriteXml(cfgFileName)
    End Sub

    ''' <summary>
    ''' Returns every option with its default value as a string: booleans as "True" or "False",
    ''' numbers as digits, and empty strings for unset paths and window positions. Keys ending in
    ''' "S" choose small control size, and the plain button keys hide the control when "True".
    ''' Dictionary.Add throws on a repeated key, so each key appears once.
    ''' </summary>
    Public Function GetOptions() As Dictionary(Of String, String)
        Dim defaults As New Dictionary(Of String, String)
        defaults.Add("AutoProc", "True")
        defaults.Add("autoSC", "True")

        defaults.Add("btnAcc", "False")
        defaults.Add("btnChapBreak", "False")
        defaults.Add("btnCheckImages", "False")
        defaults.Add("btnCheckScript", "False")
        defaults.Add("btnCleanup", "False")
        defaults.Add("btnDial", "False")
        defaults.Add("btnePUB", "False")
        defaults.Add("btnFormatting", "True")
        defaults.Add("btnMark", "False")
        defaults.Add("mnRuleSets", "False")
        defaults.Add("btnHTML", "False")
        defaults.Add("btnHTMLSettings", "False")
        defaults.Add("btnimpePUB", "False")
        defaults.Add("btnMathML", "False")
        defaults.Add("btnPostOCR", "False")
        defaults.Add("btnSceneBreak", "False")
        defaults.Add("btnSearch", "False")
        defaults.Add("btnSmallCaps", "False")
        defaults.Add("btnSmartQuote", "False")
        defaults.Add("btnSpellCheck", "False")
        defaults.Add("btnTogQuotes", "False")
        defaults.Add("btnVerCheck", "False")
        defaults.Add("btnSymbol", "False")
        defaults.Add("btnAccS", "False")
        defaults.Add("btnChapBreaksS", "True")
        defaults.Add("btnCheckImagesS", "False")
        defaults.Add("btnCheckScriptS", "False")
        defaults.Add("btnCleanupS", "True")
        defaults.Add("btnDialS", "False")
        defaults.Add("btnePUBS", "False")
        defaults.Add("btnFormattingS", "True")
        defaults.Add("btnMarkS", "False")
        defaults.Add("mnRuleSetsS", "False")
        defaults.Add("btnHTMLS", "False")
        defaults.Add("btnHTMLSettingsS", "False")
        defaults.Add("btnimpePUBS", "False")
        defaults.Add("btnMathMLS", "False")
        defaults.Add("btnPostOCRS", "False")
        defaults.Add("btnSceneBreakS", "True")
        defaults.Add("btnSearchS", "False")
        defaults.Add("btnSmallCapsS", "False")
        defaults.Add("btnSmartQuoteS", "True")
        defaults.Add("btnSpellCheckS", "False")
        defaults.Add("btnTogQuotesS", "True")
        defaults.Add("btnVerCheckS", "True")
        defaults.Add("btnTogFieldCodesS", "True")
        defaults.Add("btnSymbolS", "False")
        defaults.Add("CA2x", "")
        defaults.Add("CA2y", "")
        defaults.Add("CD2ax", "")
        defaults.Add("CD2ay", "")
        defaults.Add("CD2ShowStep", "False")
        defaults.Add("CD2x", "")
        defaults.Add("CD2y", "")
        defaults.Add("ChapterSplit", "True")
        defaults.Add("CheckBraces", "True")
        defaults.Add("CheckBrackets", "True")
        defaults.Add("CheckChevrons", "True")
        defaults.Add("CheckParenthesis", "True")
        defaults.Add("chkSaveOther", "False")
        defaults.Add("chkScaps", "True")
        defaults.Add("CloseWord", "True")
        defaults.Add("Colorcoding", "True")
        defaults.Add("CS1x", "")
        defaults.Add("CS1y", "")
        defaults.Add("CSCax", "")
        defaults.Add("CSCay", "")
        defaults.Add("CSCx", "")
        defaults.Add("CSCy", "")
        defaults.Add("CSSax", "")
        defaults.Add("CSSay", "")
        defaults.Add("CSSx", "")
        defaults.Add("CSSy", "")
        defaults.Add("DblQuot", "False")
        defaults.Add("dblQuoteStyle", "1")
        defaults.Add("DefaultStyleSheet", "False")
        defaults.Add("docLang", "English (United States)")
        defaults.Add("doctype", "True")
        defaults.Add("EmbedImage", "True")
        defaults.Add("filenamesuggest", "")
        defaults.Add("ForceXML", "False")
        defaults.Add("GenStyle", "False")
        defaults.Add("gsQuoteStyle", "6")
        defaults.Add("IgnCorSpel", "True")
        defaults.Add("ignoreSC", "True")
        defaults.Add("InsertBreak", "True")
        defaults.Add("LinkImage", "True")
        defaults.Add("locVervang", "")
        defaults.Add("LT1x", "")
        defaults.Add("LT1y", "")
        defaults.Add("MarkerSplit", "False")
        defaults.Add("CRC32hash", "")
        defaults.Add("SRTimeStamp", "")
        defaults.Add("nameStylesheet", "")
        defaults.Add("NoSplit", "False")
        defaults.Add("NoteNumbering", "0")
        defaults.Add("NotesLocation", "False")
        defaults.Add("OpenAssociated", "False")
        defaults.Add("OpenSelected", "")
        defaults.Add("ownStyles", "False")
        defaults.Add("OwnStylesheet", "")
        defaults.Add("ParaQuote", "True")
        defaults.Add("PreFill", "True")
        defaults.Add("PrefOutputDir", "")
        defaults.Add("PrefOutputDirBool", "False")
        defaults.Add("remBold", "True")
        defaults.Add("remBook", "True")
        defaults.Add("remFrames", "True")
        defaults.Add("remShapes", "True")
        defaults.Add("remUnderline", "True")
        defaults.Add("RightAlign", "True")
        defaults.Add("scapsnum", "")
        defaults.Add("SceneDet", "True")
        defaults.Add("scTag", "[scbreak]")
        defaults.Add("ScType", "True")
        defaults.Add("setLang", "True")
        defaults.Add("sglQuoteStyle", "1")
        defaults.Add("SigilSplit", "False")
        defaults.Add("SplitChapter", "")
        defaults.Add("SplitMarker", "[chbreak]")
        defaults.Add("SRType", "True")
        defaults.Add("StyleScaps", "scaps")
        defaults.Add("tagbold", "True")
        defaults.Add("tagitalic", "True")
        defaults.Add("tagunderline", "True")
        defaults.Add("UILang", "default")
        defaults.Add("VB1x", "")
        defaults.Add("VB1y", "")
        defaults.Add("VM4ax", "")
        defaults.Add("VM4ay", "")
        defaults.Add("VM4bx", "")
        defaults.Add("VM4by", "")
        defaults.Add("VM4x", "")
        defaults.Add("VM4y", "")
        defaults.Add("WhiteLine", "False")
        defaults.Add("xImageAction", "")
        defaults.Add("yImageAction", "")
        defaults.Add("UseMonoFont", "True")
        defaults.Add("MonoFont", "Courier New")
        defaults.Add("MonoFontSize", "9")
        defaults.Add("OpenePUB", "True")
        defaults.Add("UseEMSTRONG", "False")
        defaults.Add("ChooseEqFolder", "True")
        defaults.Add("StoreEquationsMethod", "rbMML")
        defaults.Add("FontInStyles", "False")
        defaults.Add("SpellingLang", "")
        defaults.Add("SpellingEngine", "True")
        defaults.Add("UserDic", "")
        defaults.Add("MarkTag", "DordaraMark")
        defaults.Add("CRC32hashMark", "")
        defaults.Add("MarkColor", "wdColorPink")
        defaults.Add("PageColor", "wdColorRed")
        defaults.Add("BreakColor", "wdColorYellow")
        defaults.Add("ePUBLang", "English (United States)")
        defaults.Add("SetePUBLang", "False")
        defaults.Add("IgnoreHTMLCheck", "False")
        defaults.Add("btnTogFieldCodes", "False")
        defaults.Add("ePUB3", "False")
        defaults.Add("MathML", "False")
        defaults.Add("AutoBreakDia", "False")
        defaults.Add("NotesinTable", "False")
        defaults.Add("SceneDistance", "25")
        defaults.Add("SymbolString", "€–—‚‘’“”„«»…′″°ÀÁÂÃÄÅÈÉÊËÌÍÎÏÒÓÔÕÖØÙÚÛÜàáãäâåèéëêìíïîòóôõöùúüû")
        defaults.Add("SkipSpellingReplace", "False")
        defaults.Add("RemoveHiddenText", "True")

        Return defaults
    End Function

    Private Sub btnTogFieldCodes_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnFieldCodes.Click
        LogAppEvent("Toggle settings for showing fieldcodes.", True)
        ' Flips field-code display for every field in the active document through Word's
        ' ToggleShowCodes.
        wordapp.ActiveDocument.Fields.ToggleShowCodes()
    End Sub

#End Region

    ''' <summary>
    ''' One handler serves the Click events of both symbol controls, and each opens the same
    ''' insert-character routine.
    ''' </summary>
    Private Sub bntSymbol_Click(sender As System.Object, e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles btnSymbol.Click, bntSymbol.Click
        showInsertChar()
    End Sub

End Class
