' Holds every option of the add-in in Shared fields, lets the user edit them through a dialog of
' option pages, and writes them back to the configuration store and the Word ribbon. The
' constructor applies the configured UI culture before the form is built. The Load handler fills a
' ListView with one icon per page, centers the form and calls LoadParams to copy each value from
' ConfigOpt into its field. Picking a ListView item creates the matching user control and puts it
' alone in SettingPanel. Closing through btnExit can check the search-and-replace document and
' call SaveParams, then stores the configuration file between an .old and a .backup copy,
' refreshes the ribbon through CustomRibbon, and rebuilds the replace XML when the SR document's
' CRC32 has changed.
Imports ePUBTools.ConfigOpt
Imports ePUBTools.Helper
Imports ePUBTools.ProcessVervangDoc
Imports System.Globalization
Imports Dordara
Imports Microsoft.Office.Tools.Ribbon
Imports System.Resources

''' <summary>
''' The form itself keeps only the current page, the image list and the About flag per instance. All
''' option values are Shared, so a new SettingsDialog sees what an earlier one loaded or changed,
''' and SaveParams and CustomRibbon read those same fields.
''' </summary>
Public Class SettingsDialog
    'Optionbuttons
    Friend ctrlSetting As UserControl 'settings panel
    Public wordapp As Microsoft.Office.Interop.Word.Application  'word controller

    ''' <summary>
    ''' Backs lvOptions.LargeImageList. Icons are added under string keys that the ListView items
    ''' refer to through ImageKey, so a key that is not in this list leaves its item without an
    ''' icon.
    ''' </summary>
    Private m_clsImageList As ImageList  'imagelist for listview
    Private Shared langUI As CultureInfo 'selected UILang
    ''' <summary>
    ''' True only while the About page is in the panel. It is set in lvOptions_SelectedIndexChanged
    ''' and read there and in SettingPanel_SizeChanged to keep that page centered.
    ''' </summary>
    Private _about As Boolean = False  'about control

#Region "general options"
    ''' <summary>
    ''' The UI language
    ''' </summary>
    Public Shared UILang As String
    ''' <summary>
    ''' Language change after startup possible
    ''' </summary>
    Public Shared setLang As Boolean
    ''' <summary>
    ''' The document processing language
    ''' </summary>
    Public Shared docLang As String

    ''' <summary>
    ''' Value for removing frames
    ''' </summary>
    '''  <remarks></remarks>
    Public Shared remFrames As Boolean
    ''' <summary>
    ''' Value to remove sidebar
    ''' </summary>
    '''  <remarks></remarks>
    Public Shared remShapes As Boolean
    ''' <summary>
    ''' Value read for replacement of comma's to double quotes.
    ''' </summary>
    Public Shared DblQuot As Boolean
    ''' <summary>
    ''' value for scene detection
    ''' </summary>
    Public Shared SceneDet As Boolean
    ''' <summary>
    ''' Value for the scene type
    ''' </summary>
    Public Shared ScType As Boolean
    ''' <summary>
    ''' value for readinge of scene tag
    ''' </summary>
    Public Shared scTag As String
    ''' <summary>
    ''' Value for colorcoding during SD
    ''' </summary>
    Public Shared Colorcoding As Boolean
    ''' <summary>
    ''' Location of the search and replace document
    ''' </summary>
    Public Shared locVervang As String
    ''' <summary>
    ''' CRC32 hash value
    ''' </summary>
    Public Shared CRC32hash As String
    ''' <summary>
    ''' Value for running the document after processing
    ''' </summary>
    Public Shared AutoProc As Boolean
    ''' <summary>
    ''' Value for ignoring correct spelling during Accent check
    ''' </summary>
    Public Shared IgnCorSpel As Boolean
    ''' <summary>
    ''' value for the quotation char (from frmAccept) for Cd2
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared dblQuoteStyle As String
    ''' <summary>
    ''' The single and other quote style strings are loaded and saved under keys equal to their
    ''' field names, next to dblQuoteStyle.
    ''' </summary>
    Public Shared sglQuoteStyle As String
    Public Shared gsQuoteStyle As String

#End Region

#Region "HTML options"
    ''' <summary>
    ''' value boldremove
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared remBold As Boolean
    ''' <summary>
    ''' Value underlineremove
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared remUnderline As Boolean
    ''' <summary>
    ''' Value for aligning right
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared RightAlign As Boolean
    ''' <summary>
    ''' Value for own styles in user report
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ownStyles As Boolean

    ''' <summary>
    ''' Value for book
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared remBook As Boolean
    ''' <summary>
    ''' Value for smallcaps
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared chkScaps As Boolean
    ''' <summary>
    ''' NameStyle sheet
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared StyleScaps As String
    ''' <summary>
    ''' Stored as a string under the key nameStylesheet. NoteNumbering below is the one HTML option
    ''' read and written as an integer.
    ''' </summary>
    Public Shared nameStylesheet As String
    Public Shared NoteNumbering As Integer
#End Region


#Region "Epub options"
    ''' <summary>
    ''' The ePUB options below map one to one onto ConfigOpt keys of the same name. SplitChapter and
    ''' filenamesuggest go through GetInteger and SetInteger, SplitMarker, OwnStylesheet and
    ''' PrefOutputDir through the string accessors, and the rest are booleans.
    ''' </summary>
    Public Shared OwnStylesheet As String
    Public Shared DefaultStyleSheet As Boolean
    Public Shared GenStyle As Boolean
    Public Shared WhiteLine As Boolean
    Public Shared SigilSplit As Boolean
    Public Shared ChapterSplit As Boolean
    Public Shared MarkerSplit As Boolean
    Public Shared SplitMarker As String
    Public Shared NoSplit As Boolean
    Public Shared SplitChapter As Integer
    Public Shared filenamesuggest As Integer
    Public Shared NotesLocation As Boolean
    Public Shared PrefOutputDirBool As Boolean
    Public Shared PrefOutputDir As String
#End Region

#Region "Tag options"
    ''' <summary>
    ''' Tag and small caps options are saved together under their own names; scapsnum is the only
    ''' integer among them.
    ''' </summary>
    Public Shared tagitalic As Boolean
    Public Shared tagbold As Boolean
    Public Shared tagunderline As Boolean
#End Region

#Region "SmallCaps options"
    Public Shared scapsnum As Integer
    Public Shared autoSC As Boolean
    Public Shared ignoreSC As Boolean
#End Region

#Region "Break options"
    Public Shared InsertBreak As Boolean
#End Region

#Region "Module options"
    ''' <summary>
    ''' Module options are read in the module block of LoadParams but written inside the ePUB block
    ''' of SaveParams. SaveOther is kept under the key chkSaveOther rather than its own name.
    ''' </summary>
    Public Shared OpenAssociated As Boolean
    Public Shared OpenSelected As String
    Public Shared doctype As Boolean
    Public Shared CloseWord As Boolean
    Public Shared PreFill As Boolean
    Public Shared SaveOther As Boolean
#End Region

#Region "Check Accent options"
    ''' <summary>
    ''' The four bracket checks are plain booleans stored under identical key names.
    ''' </summary>
    Public Shared CheckBrackets As Boolean
    Public Shared CheckParenthesis As Boolean
    Public Shared CheckBraces As Boolean
    Public Shared CheckChevrons As Boolean
#End Region

#Region "Check Chapterheading options"
    ''' <summary>
    ''' Loaded and saved together with the accent and quote options.
    ''' </summary>
    Public Shared ParaQuote As Boolean
    Public Shared CD2ShowStep As Boolean
#End Region

#Region "Check images options"
    ''' <summary>
    ''' EmbedImage and LinkImage are two independent booleans; nothing in this class keeps them
    ''' mutually exclusive.
    ''' </summary>
    Public Shared EmbedImage As Boolean
    Public Shared LinkImage As Boolean
#End Region

#Region "Check SR options"
    ''' <summary>
    ''' Stored as text rather than through SetBool: SaveParams writes CStr(SRType) and LoadParams
    ''' reads it back with CBool. When False, btnExit_Click validates the file at locVervang as an
    ''' SR XML document before saving.
    ''' </summary>
    Public Shared SRType As Boolean
    Public Shared ForceXML As Boolean
    Public Shared UseMonoFont As Boolean
    ''' <summary>
    ''' Font name and font size are both kept as strings, so the size is not checked as a number
    ''' here.
    ''' </summary>
    Public Shared MonoFont As String
    Public Shared MonoFontSize As String
    Public Shared OpenePUB As Boolean
#End Region

#Region "Check equation options"
    ''' <summary>
    ''' StoreEquationsMethod is a string, while StoreEquationsSVG, declared separately further down,
    ''' is a boolean. The two are saved independently.
    ''' </summary>
    Public Shared UseEMSTRONG As Boolean
    Public Shared ChooseEqFolder As Boolean
    Public Shared StoreEquationsMethod As String
#End Region

    ''' <summary>
    ''' Start as HTML boolean
    ''' </summary>
    Public Shared AutomaticHTML As Boolean

    ''' <summary>
    ''' Use font size and style for headings
    ''' </summary>
    Public Shared FontInStyles As Boolean

    ''' <summary>
    ''' timestamp used for SRR label
    ''' </summary>
    Public Shared SRTimeStamp As String
    ''' <summary>
    ''' Save equations as svg or PNG
    ''' </summary>
    Public Shared StoreEquationsSVG As Boolean
#Region "Check spelling options"
    ''' <summary>
    ''' choose Chunspell or nHunspell
    ''' </summary>
    Public Shared SpellingEngine As Boolean
    ''' <summary>
    ''' Used language dictionary
    ''' </summary>
    Public Shared SpellingLang As String
    ''' <summary>
    ''' Location of user dictionary
    ''' </summary>
    Public Shared UserDic As String
    ''' <summary>
    ''' Stored with the spelling engine, language and user dictionary options.
    ''' </summary>
    Public Shared SkipSpellingReplace As Boolean
#End Region

#Region "Hidden text option"
    Public Shared RemoveHiddenText As Boolean
#End Region

#Region "Scene detection options"
    ''' <summary>
    ''' Read and written as an integer under the key SceneDistance.
    ''' </summary>
    Public Shared SceneDistance As Integer
#End Region

#Region "Markoptions"
    ''' <summary>
    ''' Created anew by each LoadParams call from the file at xmlMarkFileList. When that file is
    ''' missing or yields no tables, it gets a MarkFiles table with a File column. SaveParams writes
    ''' it straight back to the same file.
    ''' </summary>
    Public Shared MarkSet As DataSet
    Public Shared MarkTag As String
    Public Shared CRC32hashMark As String
    Public Shared MarkColor As String
#End Region

#Region "Symbolstring options"
    Public Shared SymbolString As String
#End Region

#Region "temporary PageBreakcolor"
    ''' <summary>
    ''' Colors are kept as strings and are loaded with the general settings.
    ''' </summary>
    Public Shared PageColor As String
    Public Shared BreakColor As String
#End Region

#Region "ePub Languageoption"
    ''' <summary>
    ''' ePUBLang is a string and SetePUBLang a boolean; both are saved among the ePUB options.
    ''' </summary>
    Public Shared ePUBLang As String
    Public Shared SetePUBLang As Boolean
#End Region

#Region "ePub Validationoption"
    ''' <summary>
    ''' Persisted under the key IgnoreHTMLCheck, so the configuration file holds no entry named
    ''' IgnoreCheck.
    ''' </summary>
    Public Shared IgnoreCheck As Boolean
#End Region

#Region "ePub ePUB3 option"
    Public Shared ePUB3 As Boolean
#End Region

#Region "ePub MathML option"
    Public Shared MathML As Boolean
#End Region

#Region "Auto break at number lines"
    Public Shared AutoBreakDia As Boolean
#End Region

#Region "Note in table"
    Public Shared NotesinTable As Boolean
#End Region

#Region "Ribbonoptions"
    'Ribbonbuttons to show
    Public Shared btnPrep As Boolean
    ''' <summary>
    ''' These flags are hide switches: CustomRibbon sets each control's Visible to Not the flag, so
    ''' True hides it. btnPrep controls btnPostOCR and is stored under that key, and btnFieldCodes
    ''' is stored under btnTogFieldCodes.
    ''' </summary>
    Public Shared btnSearch As Boolean
    Public Shared btnDial As Boolean
    Public Shared btnAcc As Boolean
    Public Shared btnHTML As Boolean
    Public Shared btnePUB As Boolean
    Public Shared btnSceneBreak As Boolean
    Public Shared btnChapBreak As Boolean
    Public Shared btnHTMLSettings As Boolean
    Public Shared btnSmallCaps As Boolean
    Public Shared btnCheckScript As Boolean
    Public Shared btnSpellCheck As Boolean
    Public Shared btnCheckImages As Boolean
    Public Shared btnImpePUB As Boolean
    Public Shared btnFormatting As Boolean
    Public Shared btnFieldCodes As Boolean
    Public Shared btnMark As Boolean
    Public Shared mnRuleSets As Boolean
    Public Shared btnCleanup As Boolean
    Public Shared btnSmartQuote As Boolean
    Public Shared btnTogQuotes As Boolean
    Public Shared btnMathML As Boolean
    Public Shared btnVerCheck As Boolean

    'Ribbonbuttons smal or large
    Public Shared btnPrep_icon As Boolean
    ''' <summary>
    ''' Size flags: True gives a regular (small) ribbon control and False a large one. Each is
    ''' stored under the matching key with an S suffix, except btnChapBreak_icon, which uses
    ''' btnChapBreaksS.
    ''' </summary>
    Public Shared btnSearch_icon As Boolean
    Public Shared btnDial_icon As Boolean
    Public Shared btnAcc_icon As Boolean
    Public Shared btnHTML_icon As Boolean
    Public Shared btnePUB_icon As Boolean
    Public Shared btnSceneBreak_icon As Boolean
    Public Shared btnChapBreak_icon As Boolean
    Public Shared btnHTMLSettings_icon As Boolean
    Public Shared btnSmallCaps_icon As Boolean
    Public Shared btnCheckScript_icon As Boolean
    Public Shared btnSpellCheck_icon As Boolean
    Public Shared btnCheckImages_icon As Boolean
    Public Shared btnImpePUB_icon As Boolean
    Public Shared btnFormatting_icon As Boolean
    Public Shared btnFieldCodes_icon As Boolean
    Public Shared btnMark_icon As Boolean
    Public Shared mnRuleSets_icon As Boolean
    Public Shared btnCleanup_icon As Boolean
    Public Shared btnSmartQuote_icon As Boolean
    Public Shared btnTogQuotes_icon As Boolean
    Public Shared btnMathML_icon As Boolean
    Public Shared btnVerCheck_icon As Boolean
    ''' <summary>
    ''' Applied to the ribbon's btnSymbol and stored under the key btnSymbolS.
    ''' </summary>
    Public Shared btnInsertSymbol_icon As Boolean
    ''' <summary>
    ''' Hides btnSymbol when True, like the other hide flags above; stored under the key btnSymbol.
    ''' </summary>
    Public Shared btnSymbol As Boolean
#End Region

#Region "Detection running"
    Public Shared ChkVer As Boolean = False
#End Region

    ''' <summary>
    ''' Initializes ConfigOpt and switches the thread's UI culture before InitializeComponent, so
    ''' the form's localized resources load in the configured language.
    ''' </summary>
    Public Sub New()

        'set the UI language
        ConfigOpt.Initialize(cfgFileName)
        ' The stored value default keeps the culture the thread already has. Any other value must
        ' be a culture name that CultureInfo accepts, such as nl-NL, or the constructor throws.
        If ConfigOpt.GetString("UILang") <> "default" Then
            Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(ConfigOpt.GetString("UILang"))
        End If

        ' Captures the resulting culture, changed or not, in the Shared langUI, overwriting
        ' whatever a previous dialog stored there.
        langUI = Threading.Thread.CurrentThread.CurrentUICulture 'set Culture for resources
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Runs when the form loads. It builds the option list, centers the form, selects the first
    ''' page and only then fills the Shared fields from ConfigOpt.
    ''' </summary>
    Private Sub SettingsDialog_Startup() Handles MyBase.Load
        ' Paired with ChangeDetectorLocation, which btnExit_Click calls as its last step.
        StopDetector()


        ' A fresh 32x32 image list per load. It must be the ListView's LargeImageList for the
        ' ImageKey values below to resolve.
        m_clsImageList = New ImageList
        m_clsImageList.ImageSize = New Size(32, 32)
        lvOptions.LargeImageList = m_clsImageList


        'Add Controls to Listview
        'Add icons
        m_clsImageList.Images.Add("About", My.Resources.logo)
        ' Items are added in a fixed order whose positions 0 to 16 are exactly the cases in
        ' lvOptions_SelectedIndexChanged, so inserting or reordering an item here needs the same
        ' change there. Display text and image key may differ, as with Postprocess OCR using the
        ' Preparation icon.
        Dim lvi As ListViewItem = lvOptions.Items.Add("About")
        lvi.ImageKey = "About"
        m_clsImageList.Images.Add("General", My.Resources.setting_tools)
        lvi = lvOptions.Items.Add("General")
        lvi.ImageKey = "General"
        m_clsImageList.Images.Add("Preparation", My.Resources.traffic_lights_green)
        lvi = lvOptions.Items.Add("Postprocess OCR")
        lvi.ImageKey = "Preparation"
        m_clsImageList.Images.Add("Search", My.Resources.page_white_edit)
        lvi = lvOptions.Items.Add("Search/Replace")
        lvi.ImageKey = "Search"
        m_clsImageList.Images.Add("Accents", My.Resources.accents)
        lvi = lvOptions.Items.Add("Accents")
        lvi.ImageKey = "Accents"
        m_clsImageList.Images.Add("Dialogues", My.Resources.dialogue)
        lvi = lvOptions.Items.Add("Dialogues")
        lvi.ImageKey = "Dialogues"
        m_clsImageList.Images.Add("HTML", My.Resources.html_go)
        lvi = lvOptions.Items.Add("HTML Export")
        lvi.ImageKey = "HTML"
        m_clsImageList.Images.Add("ePUB", My.Resources.epubbook)
        lvi = lvOptions.Items.Add("ePUB")
        lvi.ImageKey = "ePUB"
        m_clsImageList.Images.Add("Tag", My.Resources.text_italic)
        lvi = lvOptions.Items.Add("Tag Formatting")
        lvi.ImageKey = "Tag"
        m_clsImageList.Images.Add("Mark", My.Resources.highlight)
        lvi = lvOptions.Items.Add("Mark")
        lvi.ImageKey = "Mark"
        m_clsImageList.Images.Add("SmallCaps", My.Resources.text_smallcaps)
        lvi = lvOptions.Items.Add("Check Small Caps")
        lvi.ImageKey = "SmallCaps"
        m_clsImageList.Images.Add("Spelling", My.Resources.spellcheck)
        lvi = lvOptions.Items.Add("Check Spelling")
        lvi.ImageKey = "Spelling"
        m_clsImageList.Images.Add("Break", My.Resources.document_break)
        lvi = lvOptions.Items.Add("Breaks")
        lvi.ImageKey = "Break"
        m_clsImageList.Images.Add("Symbol", My.Resources.Symbol)
        lvi = lvOptions.Items.Add("Symbol")
        lvi.ImageKey = "Symbol"
        m_clsImageList.Images.Add("Images", My.Resources.picture_check_icon)
        lvi = lvOptions.Items.Add("Check Images")
        lvi.ImageKey = "Images"
        m_clsImageList.Images.Add("Equations", My.Resources.mathml)
        lvi = lvOptions.Items.Add("Export Equations")
        lvi.ImageKey = "Equations"
        m_clsImageList.Images.Add("Ribbon", My.Resources.ribbon)
        lvi = lvOptions.Items.Add("Configure Ribbon")
        lvi.ImageKey = "Ribbon"


        ' Center the window on the screen that contains it.
        '-------------------------------------------------
        Dim Area As Rectangle 'declare area
        ' Uses the working area of the screen the form is on, so taskbars are excluded and a form
        ' on a second monitor stays on that monitor.
        Area = Screen.FromControl(Me).WorkingArea
        ' Example: a working area with Top 0 and Height 1040 and a form Height of 600 give Top = 0
        ' + CInt(520 - 300) = 220. Left is computed the same way from the widths.
        Me.Top = Area.Top + CInt((Area.Height / 2) - (Me.Height / 2)) 'vertical
        Me.Left = Area.Left + CInt((Area.Width / 2) - (Me.Width / 2)) 'horizontal
        '-------------------------------------------------

        ConfigOpt.Initialize(cfgFileName) 'check filename

        'make choice
        lvOptions.Items(0).Selected = True

        lvOptions.Alignment = ListViewAlignment.Left 'align left


        ' Runs after item 0 has been selected, so the About page is already shown when the Shared
        ' fields receive their values. SaveParams relies on this call having created MarkSet.
        LoadParams() 'load params on startup
    End Sub

    ''' <summary>
    ''' Handles both exit paths. With cbSaveExit checked it validates the SR document and copies the
    ''' fields into ConfigOpt. Checked or not, it then closes the dialog, stores the configuration
    ''' with backups, and refreshes the ribbon and replace file where needed.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        ' Messages come from the stringcol resources in UC_search's assembly, looked up in the
        ' current UI culture.
        Dim SRM As New ResourceManager("ePUBTools.stringcol", GetType(UC_search).Assembly)
        Dim SRmsg As String
        ConfigOpt.Initialize(cfgFileName) 'check filename
        LogAppEvent("Exiting Settings, saving settings if required.", True)
        ' When this box is unchecked, none of the edited values go into ConfigOpt, yet ConfigOpt
        ' is still stored and the backups below are still made.
        If cbSaveExit.Checked Then
            ' An empty SR location skips both SR checks and goes straight to saving.
            If locVervang <> "" Then
                ' If CheckSRFile fails, the handler logs, shows an error and returns before
                ' closing, so the dialog stays open and nothing is saved or stored.
                If UC_search.CheckSRFile Then
                    ' Only the XML type is validated. ValidateSRR must return exactly the text
                    ' Valid; any other text is shown to the user as the reason.
                    If SRType = False Then
                        SRmsg = Validate_XML.ValidateSRR(locVervang)
                        If SRmsg <> "Valid" Then
                            TDialog.TDialog.Show(SRM.GetString("NoValidate") + vbNewLine + SRmsg, SRM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Returning here keeps the dialog open with the user's changes
                            ' unsaved, so the SR file can be corrected first.
                            Return
                        End If
                    End If

                Else
                    LogAppEvent("Save failed. SRDocument extension does not match choice for filetype.", True)
                    TDialog.TDialog.Show(SRM.GetString("NoMatchSave"), SRM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            End If

            LogAppEvent("Saving settings", True)
            ' Only fills ConfigOpt in memory; the file itself is written by ConfigOpt.Store
            ' further down.
            SaveParams()
        End If
        ' The steps below still run after this call, so storing and the ribbon update happen as
        ' the dialog goes away.
        forms.closeSettingsdialog()


        ' The configuration folder is created first so that the copies and Store below have a
        ' directory to write into.
        Dim AppDir As String = IO.Path.GetDirectoryName(cfgFileName)
        If Not IO.Directory.Exists(AppDir) Then
            IO.Directory.CreateDirectory(AppDir)
        End If

        LogAppEvent("Making backup of old settings file", True)
        ' The file as it was before this save is copied beside it with the extension .old,
        ' overwriting any earlier .old. For example, a cfgFileName ending in settings.xml yields
        ' settings.old in the same folder.
        If IO.File.Exists(cfgFileName) Then
            IO.File.Copy(cfgFileName, IO.Path.ChangeExtension(cfgFileName, ".old"), True)
        End If

        'store settings
        Try
            ' A failure to write the file is only logged. The handler continues, and the copy
            ' below then takes whatever file is on disk at that moment.
            ConfigOpt.Store()
        Catch ex As Exception
            LogAppEvent("Saving settings file failed: " & ex.Message, True)
        End Try


        LogAppEvent("Making backup of current settings file", True)
        ' After Store, the .backup copy holds the newly written settings while .old still holds
        ' the previous ones.
        If IO.File.Exists(cfgFileName) Then
            IO.File.Copy(cfgFileName, IO.Path.ChangeExtension(cfgFileName, ".backup"), True)
        End If
        ' Application settings kept by My.Settings are saved separately from the ConfigOpt file.
        My.Settings.Save()


        ' The ribbon is refreshed only when settings were saved. CustomRibbon reads the Shared
        ' fields, not the file, so it shows the values just saved.
        If cbSaveExit.Checked Then
            'update Ribbon
            LogAppEvent("Update Ribbon", True)
            CustomRibbon()
        Else
            'do nothing
        End If

        'update vervang file if SR document has changed
        If Not CRC32hash = TorviZo.Encryption.CRC32_hash(xmlSRFile) Then
            ' Rebuilds the replace XML only when the CRC32 stored in CRC32hash differs from the
            ' hash computed now over xmlSRFile, so an unchanged SR document is left alone.
            CreateVervangXML(False)
        End If

        'set stop detector
        ChangeDetectorLocation()

    End Sub


    ''' <summary>
    ''' Applies the Shared ribbon fields to Globals.Ribbons.Ribbon1. It hides buttons and whole
    ''' groups, relabels the controls in the chosen UI language and sets each button's size. It
    ''' reads the fields, not the file, so LoadParams must have run for the values to be current.
    ''' </summary>
    Public Sub CustomRibbon()
        ' Label strings come from the same stringcol resources, found through frmCE1's assembly.
        ' The culture used is the thread's UI culture at each GetString call.
        Dim rm As New ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly) 'set language

        'Read parameters
        ConfigOpt.Initialize(cfgFileName)

        'Set UI language
        If UILang <> "default" Then
            ' Changing the thread culture here makes the GetString calls below return UILang's
            ' strings. The change stays on the thread after the method returns.
            Threading.Thread.CurrentThread.CurrentUICulture = New CultureInfo(UILang)
        End If

        LogAppEvent("Update Im-/Export group on Ribbon", True)
        ' Each button is shown only when its flag is False, since the flags are hide switches.
        Globals.Ribbons.Ribbon1.btnPostOCR.Visible = Not btnPrep
        Globals.Ribbons.Ribbon1.btnExport.Visible = Not btnHTML
        Globals.Ribbons.Ribbon1.btnEPUB.Visible = Not btnePUB
        Globals.Ribbons.Ribbon1.btnOpenePUB.Visible = Not btnImpePUB
        Globals.Ribbons.Ribbon1.btnMathML.Visible = Not btnMathML

        ' A group is hidden only when all five of its buttons are hidden. For example, with only
        ' btnPrep True the group stays visible with four buttons.
        If btnPrep And btnHTML And btnePUB And btnImpePUB And btnMathML Then
            Globals.Ribbons.Ribbon1.grpImExport.Visible = False
        Else
            Globals.Ribbons.Ribbon1.grpImExport.Visible = True
        End If

        LogAppEvent("Update Check group on Ribbon", True)
        Globals.Ribbons.Ribbon1.btnDialog.Visible = Not btnDial
        Globals.Ribbons.Ribbon1.btnAccent.Visible = Not btnAcc
        Globals.Ribbons.Ribbon1.btnSmallCaps.Visible = Not btnSmallCaps
        Globals.Ribbons.Ribbon1.btnCheckScript.Visible = Not btnCheckScript
        Globals.Ribbons.Ribbon1.btnSpellCheck.Visible = Not btnSpellCheck
        Globals.Ribbons.Ribbon1.btnCheckImages.Visible = Not btnCheckImages

        ' The same rule applies to the six checker buttons: grpCheckers disappears only when all
        ' six flags are True.
        If btnDial And btnAcc And btnSmallCaps And btnCheckScript And btnSpellCheck And btnCheckImages Then
            Globals.Ribbons.Ribbon1.grpCheckers.Visible = False
        Else
            Globals.Ribbons.Ribbon1.grpCheckers.Visible = True
        End If

        LogAppEvent("Update Insert/Replace group on Ribbon", True)
        Globals.Ribbons.Ribbon1.btnZoekVervang.Visible = Not btnSearch
        Globals.Ribbons.Ribbon1.mnMark.Visible = Not btnMark
        Globals.Ribbons.Ribbon1.mnRulesets.Visible = Not mnRuleSets
        Globals.Ribbons.Ribbon1.btnSceneBreak.Visible = Not btnSceneBreak
        Globals.Ribbons.Ribbon1.btnChapBreak.Visible = Not btnChapBreak
        Globals.Ribbons.Ribbon1.btnSmartQuote.Visible = Not btnSmartQuote

        ' grpInserts follows the same all-hidden rule over its six controls, including the menus
        ' mnMark and mnRulesets.
        If btnSearch And btnMark And mnRuleSets And btnSceneBreak And btnChapBreak And btnSmartQuote Then
            Globals.Ribbons.Ribbon1.grpInserts.Visible = False
        Else
            Globals.Ribbons.Ribbon1.grpInserts.Visible = True
        End If

        LogAppEvent("Update Additional Tools group on Ribbon", True)
        ' The Additional Tools buttons are shown or hidden one by one. There is no all-hidden rule
        ' here, so grpTools keeps whatever visibility it had.
        Globals.Ribbons.Ribbon1.btnFormatting.Visible = Not btnFormatting
        Globals.Ribbons.Ribbon1.btnCleanup.Visible = Not btnCleanup
        Globals.Ribbons.Ribbon1.btnTogQuotes.Visible = Not btnTogQuotes
        Globals.Ribbons.Ribbon1.btnFieldCodes.Visible = Not btnFieldCodes
        Globals.Ribbons.Ribbon1.btnSymbol.Visible = Not btnSymbol
        Globals.Ribbons.Ribbon1.btnVerCheck.Visible = Not btnVerCheck

        LogAppEvent("Update language on Ribbon", True)
        'Change language
        Globals.Ribbons.Ribbon1.btnPostOCR.Label = rm.GetString("btnPostOCR")
        Globals.Ribbons.Ribbon1.btnZoekVervang.Label = rm.GetString("btnZoekVervang")
        Globals.Ribbons.Ribbon1.btnDialog.Label = rm.GetString("btnCDialog")
        Globals.Ribbons.Ribbon1.btnAccent.Label = rm.GetString("btnCAccent")
        Globals.Ribbons.Ribbon1.btnExport.Label = rm.GetString("btnExport")
        Globals.Ribbons.Ribbon1.btnEPUB.Label = rm.GetString("btnEPUB")
        Globals.Ribbons.Ribbon1.btnSceneBreak.Label = rm.GetString("btnScene")
        Globals.Ribbons.Ribbon1.btnChapBreak.Label = rm.GetString("btnChap")
        Globals.Ribbons.Ribbon1.btnHTMLSettings.Label = rm.GetString("btnSettings")
        Globals.Ribbons.Ribbon1.btnSmallCaps.Label = rm.GetString("btnScaps")
        Globals.Ribbons.Ribbon1.btnCheckScript.Label = rm.GetString("btnScript")
        Globals.Ribbons.Ribbon1.btnSpellCheck.Label = rm.GetString("btnSpellCheck")
        Globals.Ribbons.Ribbon1.btnCheckImages.Label = rm.GetString("btnImages")
        Globals.Ribbons.Ribbon1.btnOpenePUB.Label = rm.GetString("btnOpenePUB")
        Globals.Ribbons.Ribbon1.btnFormatting.Label = rm.GetString("btnFormat")
        Globals.Ribbons.Ribbon1.mnMark.Label = rm.GetString("btnMark")
        Globals.Ribbons.Ribbon1.btnCleanup.Label = rm.GetString("btnCleanup")
        Globals.Ribbons.Ribbon1.btnSmartQuote.Label = rm.GetString("btnSmartQuote")
        Globals.Ribbons.Ribbon1.btnFieldCodes.Label = rm.GetString("btnFieldCodes")
        ' The toggle's label depends on its current Checked state: checked shows btnQuotesOn and
        ' unchecked shows btnQuotesOff.
        If Globals.Ribbons.Ribbon1.btnTogQuotes.Checked Then
            Globals.Ribbons.Ribbon1.btnTogQuotes.Label = rm.GetString("btnQuotesOn")
        Else
            Globals.Ribbons.Ribbon1.btnTogQuotes.Label = rm.GetString("btnQuotesOff")
        End If

        Globals.Ribbons.Ribbon1.btnMathML.Label = rm.GetString("btnMathML")
        Globals.Ribbons.Ribbon1.btnVerCheck.Label = rm.GetString("btnUpdate")
        Globals.Ribbons.Ribbon1.grpImExport.Label = rm.GetString("grpImExport")
        Globals.Ribbons.Ribbon1.grpInserts.Label = rm.GetString("grpInserts")
        Globals.Ribbons.Ribbon1.grpCheckers.Label = rm.GetString("grpCheckers")
        Globals.Ribbons.Ribbon1.grpTools.Label = rm.GetString("grpTools")

        ' mnMark is the only control that also gets a localized screen tip here.
        Globals.Ribbons.Ribbon1.mnMark.ScreenTip = rm.GetString("TipMark")

        LogAppEvent("Setting size of icons", True)
        'Change size from icons
        'Add large buttons to a dictionary 
        Dim btnSize As New Dictionary(Of RibbonButton, Boolean)
        ' Each RibbonButton maps to its size flag. Dictionary.Add throws on a duplicate key, so a
        ' button may appear only once. btnSymbol takes its size from btnInsertSymbol_icon.
        btnSize.Add(Globals.Ribbons.Ribbon1.btnAccent, btnAcc_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnChapBreak, btnChapBreak_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnCheckImages, btnCheckImages_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnCheckScript, btnCheckScript_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnCleanup, btnCleanup_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnDialog, btnDial_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnEPUB, btnePUB_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnExport, btnHTML_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnHTMLSettings, btnHTMLSettings_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnOpenePUB, btnImpePUB_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnMathML, btnMathML_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnPostOCR, btnPrep_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnSceneBreak, btnSceneBreak_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnZoekVervang, btnSearch_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnSmallCaps, btnSmallCaps_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnSmartQuote, btnSmartQuote_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnSpellCheck, btnSpellCheck_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnVerCheck, btnVerCheck_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnFieldCodes, btnFieldCodes_icon)
        btnSize.Add(Globals.Ribbons.Ribbon1.btnSymbol, btnInsertSymbol_icon)

        ' True selects the regular (small) size and False the large one. The loop changes only the
        ' buttons, not the dictionary it walks.
        For Each key As RibbonButton In btnSize.Keys
            Dim btn As RibbonButton = key
            If btnSize(key) Then
                btn.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
            Else
                btn.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
            End If
        Next key

        'intoggle buttons
        If btnTogQuotes_icon Then
            ' btnTogQuotes and btnFormatting are sized outside the dictionary with the same rule,
            ' where True means regular.
            Globals.Ribbons.Ribbon1.btnTogQuotes.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            Globals.Ribbons.Ribbon1.btnTogQuotes.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If
        If btnFormatting_icon Then
            Globals.Ribbons.Ribbon1.btnFormatting.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            Globals.Ribbons.Ribbon1.btnFormatting.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If
        'menubuttons
        If btnMark_icon Then
            ' The two menus, mnMark and mnRulesets, follow the same rule: True gives regular and
            ' False gives large.
            Globals.Ribbons.Ribbon1.mnMark.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            Globals.Ribbons.Ribbon1.mnMark.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If
        If mnRuleSets_icon Then
            Globals.Ribbons.Ribbon1.mnRulesets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular
        Else
            Globals.Ribbons.Ribbon1.mnRulesets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        End If
        LogAppEvent("End update of Ribbon", True)
    End Sub

    ''' <summary>
    ''' Builds a new option page for the selected ListView position and makes it the only control in
    ''' SettingPanel. A ListView raises this event for a deselection too. With nothing selected,
    ''' alistview keeps its default of 0, so the About page is built.
    ''' </summary>
    Private Sub lvOptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvOptions.SelectedIndexChanged

        Dim item As ListViewItem 'get item 
        Dim alistview As Integer 'selected listview
        ' If more than one item is selected, the last one in SelectedItems decides the page.
        For Each item In lvOptions.SelectedItems 'loop through listview items
            If item.Selected = True Then
                alistview = item.Index
            Else
                'do nothing
            End If
        Next

        ' Cleared before every switch so that only the About case can set it again.
        _about = False


        'create controls
        Select Case alistview
            ' Case numbers are the positions in which SettingsDialog_Startup adds the items. Each
            ' case creates a new control instance every time its page is chosen.
            Case 0 'About
                _about = True
                ctrlSetting = New UC_about
            Case 1 'General
                ctrlSetting = New UC_general
            Case 2 'preparation
                ctrlSetting = New UC_preparation
            Case 3 'Search
                ctrlSetting = New UC_search
            Case 4 'Accents
                ctrlSetting = New UC_accents
            Case 5 ' Dialog
                ctrlSetting = New UC_dialogues
            Case 6   'HTML
                ctrlSetting = New UC_HTML
            Case 7 'ePUB
                ctrlSetting = New UC_EPUB
            Case 8 'Tag
                ctrlSetting = New UC_tag
            Case 9 ' Mark
                ctrlSetting = New UC_mark
            Case 10 'Small Caps
                ctrlSetting = New UC_scaps
            Case 11 'Spelling
                ctrlSetting = New UC_spelling
            Case 12 'Breaks
                ctrlSetting = New UC_break
            Case 13 'Symbol
                ctrlSetting = New UC_symbol
            Case 14 ' Images
                ctrlSetting = New UC_checkimage
            Case 15 ' EquationExport
                ctrlSetting = New UC_equation
            Case 16 ' Ribbon
                ctrlSetting = New UC_CustomRibbon
            ' An index outside 0 to 16 leaves ctrlSetting as it was, so the current page stays and
            ' is added back below.
            Case Else
        End Select

        ' Only one option page is in the panel at a time; the page it replaces is disposed.
        If SettingPanel.Controls.Count > 0 AndAlso SettingPanel.Controls(0) IsNot ctrlSetting Then SettingPanel.Controls(0).Dispose()
        ' Clear only removes controls without disposing them, which is why the old page is
        ' disposed explicitly just above. When ctrlSetting is still the current page, it is kept
        ' and added back.
        SettingPanel.Controls.Clear()
        SettingPanel.Controls.Add(ctrlSetting)

        If _about Then
            ' Centers the About page in the panel; for example, a 400-pixel-high panel and a
            ' 100-pixel-high control give Top 150. Other pages keep their default position.
            ctrlSetting.Top = SettingPanel.Height / 2 - ctrlSetting.Height / 2
            ctrlSetting.Left = SettingPanel.Width / 2 - ctrlSetting.Width / 2
        End If

    End Sub

    ''' <summary>
    ''' Copies every option from ConfigOpt into its Shared field and assumes ConfigOpt.Initialize
    ''' has already run. Keys mostly equal field names. The exceptions (chkSaveOther,
    ''' IgnoreHTMLCheck, btnPostOCR, btnimpePUB, btnTogFieldCodes, btnChapBreaksS, btnSymbolS and
    ''' the S suffix of the size flags) must match the keys SaveParams writes, or a value would be
    ''' saved under one name and read from another.
    ''' </summary>
    Private Sub LoadParams()

        'general settings
        UILang = ConfigOpt.GetString("UILang")
        setLang = ConfigOpt.GetBool("setLang")
        docLang = ConfigOpt.GetString("docLang")
        remFrames = ConfigOpt.GetBool("remFrames")
        remShapes = ConfigOpt.GetBool("remShapes")
        DblQuot = ConfigOpt.GetBool("DblQuot")
        SceneDet = ConfigOpt.GetBool("SceneDet")
        ScType = ConfigOpt.GetBool("ScType")
        scTag = ConfigOpt.GetString("scTag")
        Colorcoding = ConfigOpt.GetBool("Colorcoding")
        PageColor = ConfigOpt.GetString("PageColor")
        BreakColor = ConfigOpt.GetString("BreakColor")
        SceneDistance = ConfigOpt.GetInteger("SceneDistance")

        'S&R Settings
        locVervang = ConfigOpt.GetString("locVervang")
        AutoProc = ConfigOpt.GetBool("AutoProc")
        CRC32hash = ConfigOpt.GetString("CRC32hash")
        ' SRType is the one boolean stored as text. CBool turns True or False back into a Boolean
        ' and raises InvalidCastException for text that is neither a Boolean nor a number.
        SRType = CBool(ConfigOpt.GetString("SRType"))
        ForceXML = ConfigOpt.GetBool("ForceXML")
        SRTimeStamp = ConfigOpt.GetString("SRTimeStamp")

        'Accents settings
        IgnCorSpel = ConfigOpt.GetBool("IgnCorSpel")
        dblQuoteStyle = ConfigOpt.GetString("dblQuoteStyle")
        sglQuoteStyle = ConfigOpt.GetString("sglQuoteStyle")
        gsQuoteStyle = ConfigOpt.GetString("gsQuoteStyle")
        CheckBrackets = ConfigOpt.GetBool("CheckBrackets")
        CheckParenthesis = ConfigOpt.GetBool("CheckParenthesis")
        CheckBraces = ConfigOpt.GetBool("CheckBraces")
        CheckChevrons = ConfigOpt.GetBool("CheckChevrons")
        ParaQuote = ConfigOpt.GetBool("ParaQuote")
        CD2ShowStep = ConfigOpt.GetBool("CD2ShowStep")
        AutoBreakDia = ConfigOpt.GetBool("AutoBreakDia")

        'HTML settings
        remBold = ConfigOpt.GetBool("remBold")
        remUnderline = ConfigOpt.GetBool("remUnderline")
        RightAlign = ConfigOpt.GetBool("RightAlign")
        ownStyles = ConfigOpt.GetBool("ownStyles")
        remBook = ConfigOpt.GetBool("remBook")
        chkScaps = ConfigOpt.GetBool("chkScaps")
        StyleScaps = ConfigOpt.GetString("StyleScaps")
        nameStylesheet = ConfigOpt.GetString("nameStylesheet")
        NoteNumbering = ConfigOpt.GetInteger("NoteNumbering")
        ' SaveOther is loaded with the HTML options under the key chkSaveOther.
        SaveOther = ConfigOpt.GetBool("chkSaveOther")

        UseEMSTRONG = ConfigOpt.GetBool("UseEMSTRONG")
        FontInStyles = ConfigOpt.GetBool("FontInStyles")
        StoreEquationsSVG = ConfigOpt.GetBool("StoreEquationsSVG")
        ' IgnoreCheck reads the key IgnoreHTMLCheck.
        IgnoreCheck = ConfigOpt.GetBool("IgnoreHTMLCheck")
        RemoveHiddenText = ConfigOpt.GetBool("RemoveHiddenText")

        'Epub options
        OwnStylesheet = ConfigOpt.GetString("OwnStylesheet")
        DefaultStyleSheet = ConfigOpt.GetBool("DefaultStyleSheet")
        GenStyle = ConfigOpt.GetBool("GenStyle")
        WhiteLine = ConfigOpt.GetBool("WhiteLine")
        SigilSplit = ConfigOpt.GetBool("SigilSplit")
        ChapterSplit = ConfigOpt.GetBool("ChapterSplit")
        MarkerSplit = ConfigOpt.GetBool("MarkerSplit")
        SplitMarker = ConfigOpt.GetString("SplitMarker")
        NoSplit = ConfigOpt.GetBool("NoSplit")
        SplitChapter = ConfigOpt.GetInteger("SplitChapter")
        filenamesuggest = ConfigOpt.GetInteger("filenamesuggest")
        NotesLocation = ConfigOpt.GetBool("NotesLocation")
        PrefOutputDirBool = ConfigOpt.GetBool("PrefOutputDirBool")
        PrefOutputDir = ConfigOpt.GetString("PrefOutputDir")


        'Module settings
        OpenAssociated = ConfigOpt.GetBool("OpenAssociated")
        OpenSelected = ConfigOpt.GetString("OpenSelected")
        doctype = ConfigOpt.GetBool("doctype")
        CloseWord = ConfigOpt.GetBool("CloseWord")
        PreFill = ConfigOpt.GetBool("PreFill")
        OpenePUB = ConfigOpt.GetBool("OpenePUB")
        AutomaticHTML = ConfigOpt.GetBool("AutomaticHTML")
        ePUBLang = ConfigOpt.GetString("ePUBLang")
        SetePUBLang = ConfigOpt.GetBool("SetePUBLang")
        ePUB3 = ConfigOpt.GetBool("ePUB3")
        MathML = ConfigOpt.GetBool("MathML")
        NotesinTable = ConfigOpt.GetBool("NotesinTable")

        'Tag options
        tagitalic = ConfigOpt.GetBool("tagitalic")
        tagbold = ConfigOpt.GetBool("tagbold")
        tagunderline = ConfigOpt.GetBool("tagunderline")

        'SmallCaps settings
        scapsnum = ConfigOpt.GetInteger("scapsnum")
        autoSC = ConfigOpt.GetBool("autoSC")
        ignoreSC = ConfigOpt.GetBool("ignoreSC")

        'Break options
        InsertBreak = ConfigOpt.GetBool("InsertBreak")

        'check image options
        EmbedImage = ConfigOpt.GetBool("EmbedImage")
        LinkImage = ConfigOpt.GetBool("LinkImage")

        'check source options
        UseMonoFont = ConfigOpt.GetBool("UseMonoFont")
        MonoFont = ConfigOpt.GetString("MonoFont")
        MonoFontSize = ConfigOpt.GetString("MonoFontSize")

        'spellcheck options
        SpellingLang = ConfigOpt.GetString("SpellingLang")
        SpellingEngine = ConfigOpt.GetBool("SpellingEngine")
        UserDic = ConfigOpt.GetString("UserDic")
        SkipSpellingReplace = ConfigOpt.GetBool("SkipSpellingReplace")

        'check formula options
        ChooseEqFolder = ConfigOpt.GetBool("ChooseEqFolder")
        StoreEquationsMethod = ConfigOpt.GetString("StoreEquationsMethod")

        'Mark options
        MarkTag = ConfigOpt.GetString("MarkTag")
        CRC32hashMark = ConfigOpt.GetString("CRC32hashMark")
        MarkColor = ConfigOpt.GetString("MarkColor")

        'symbol
        SymbolString = ConfigOpt.GetString("SymbolString")

        ' ribbonbuttons
        btnPrep = ConfigOpt.GetBool("btnPostOCR")
        btnSearch = ConfigOpt.GetBool("btnSearch")
        btnDial = ConfigOpt.GetBool("btnDial")
        btnAcc = ConfigOpt.GetBool("btnAcc")
        btnHTML = ConfigOpt.GetBool("btnHTML")
        btnePUB = ConfigOpt.GetBool("btnePUB")
        btnSceneBreak = ConfigOpt.GetBool("btnSceneBreak")
        btnChapBreak = ConfigOpt.GetBool("btnChapBreak")
        btnHTMLSettings = ConfigOpt.GetBool("btnHTMLSettings")
        btnSmallCaps = ConfigOpt.GetBool("btnSmallCaps")
        btnCheckScript = ConfigOpt.GetBool("btnCheckScript")
        btnSpellCheck = ConfigOpt.GetBool("btnSpellCheck")
        btnCheckImages = ConfigOpt.GetBool("btnCheckImages")
        btnFormatting = ConfigOpt.GetBool("btnFormatting")
        btnMark = ConfigOpt.GetBool("btnMark")
        btnCleanup = ConfigOpt.GetBool("btnCleanup")
        btnSmartQuote = ConfigOpt.GetBool("btnSmartQuote")
        btnTogQuotes = ConfigOpt.GetBool("btnTogQuotes")
        btnVerCheck = ConfigOpt.GetBool("btnVerCheck")
        ' The key spells impePUB with a lowercase i, matching the spelling SaveParams writes.
        btnImpePUB = ConfigOpt.GetBool("btnimpePUB")
        btnMathML = ConfigOpt.GetBool("btnMathML")
        mnRuleSets = ConfigOpt.GetBool("mnRuleSets")
        btnFieldCodes = ConfigOpt.GetBool("btnTogFieldCodes")
        btnSymbol = ConfigOpt.GetBool("btnSymbol")

        'ribbonbuttons small or large
        btnPrep_icon = ConfigOpt.GetBool("btnPostOCRS")
        btnSearch_icon = ConfigOpt.GetBool("btnSearchS")
        btnDial_icon = ConfigOpt.GetBool("btnDialS")
        btnAcc_icon = ConfigOpt.GetBool("btnAccS")
        btnHTML_icon = ConfigOpt.GetBool("btnHTMLS")
        btnePUB_icon = ConfigOpt.GetBool("btnePUBS")
        btnSceneBreak_icon = ConfigOpt.GetBool("btnSceneBreakS")
        ' The key is btnChapBreaksS, with an extra s, the same spelling SaveParams writes.
        btnChapBreak_icon = ConfigOpt.GetBool("btnChapBreaksS")
        btnHTMLSettings_icon = ConfigOpt.GetBool("btnHTMLSettingsS")
        btnSmallCaps_icon = ConfigOpt.GetBool("btnSmallCapsS")
        btnCheckScript_icon = ConfigOpt.GetBool("btnCheckScriptS")
        btnSpellCheck_icon = ConfigOpt.GetBool("btnSpellCheckS")
        btnCheckImages_icon = ConfigOpt.GetBool("btnCheckImagesS")
        btnImpePUB_icon = ConfigOpt.GetBool("btnimpePUBS")
        btnFormatting_icon = ConfigOpt.GetBool("btnFormattingS")
        btnFieldCodes_icon = ConfigOpt.GetBool("btnTogFieldCodesS")
        btnMark_icon = ConfigOpt.GetBool("btnMarkS")
        mnRuleSets_icon = ConfigOpt.GetBool("mnRuleSetsS")
        btnCleanup_icon = ConfigOpt.GetBool("btnCleanupS")
        btnSmartQuote_icon = ConfigOpt.GetBool("btnSmartQuoteS")
        btnTogQuotes_icon = ConfigOpt.GetBool("btnTogQuotesS")
        btnMathML_icon = ConfigOpt.GetBool("btnMathMLS")
        btnVerCheck_icon = ConfigOpt.GetBool("btnVerCheckS")
        btnInsertSymbol_icon = ConfigOpt.GetBool("btnSymbolS")


        'load mark sourcedocuments
        MarkSet = New DataSet("Mark")
        If IO.File.Exists(xmlMarkFileList) Then
            ' Tables read from the file are used as they are, without checking for a MarkFiles
            ' table or a File column.
            MarkSet.ReadXml(xmlMarkFileList)
            ' A file that yields no tables gets the same empty MarkFiles table as a missing file,
            ' so MarkFiles exists in both cases.
            If MarkSet.Tables.Count = 0 Then
                MarkSet.Tables.Add("MarkFiles")        ' create a datatable for the pathnames
                MarkSet.Tables("MarkFiles").Columns.Add("File", GetType(String))  'add column for pathnames
            End If
        Else
            MarkSet.Tables.Add("MarkFiles")        ' create a datatable for the pathnames
            MarkSet.Tables("MarkFiles").Columns.Add("File", GetType(String))  'add column for pathnames
        End If
    End Sub

    ''' <summary>
    ''' Writes every Shared field back into ConfigOpt in memory, under the same keys LoadParams
    ''' reads, then writes MarkSet to disk. Nothing reaches the configuration file until
    ''' ConfigOpt.Store runs, as it does in btnExit_Click. MarkSet must have been created by
    ''' LoadParams first.
    ''' </summary>
    Public Sub SaveParams()
        LogAppEvent("Save general and preparation settings", True)
        ConfigOpt.SetString("UILang", UILang)
        ConfigOpt.SetBool("setLang", setLang)
        ConfigOpt.SetString("docLang", docLang)
        ConfigOpt.SetBool("remFrames", remFrames)
        ConfigOpt.SetBool("remShapes", remShapes)
        ConfigOpt.SetBool("DblQuot", DblQuot)
        ConfigOpt.SetBool("SceneDet", SceneDet)
        ConfigOpt.SetBool("ScType", ScType)
        ConfigOpt.SetString("scTag", scTag)
        ConfigOpt.SetBool("Colorcoding", Colorcoding)
        ConfigOpt.SetString("PageColor", PageColor)
        ConfigOpt.SetString("BreakColor", BreakColor)
        ConfigOpt.SetInteger("SceneDistance", SceneDistance)

        'save S&R settings
        LogAppEvent("Save S&R settings", True)
        ConfigOpt.SetString("locVervang", locVervang)
        ConfigOpt.SetBool("AutoProc", AutoProc)
        ConfigOpt.SetString("CRC32hash", CRC32hash)
        ' Written as the text True or False so that LoadParams can read it back with CBool.
        ConfigOpt.SetString("SRType", CStr(SRType))
        ConfigOpt.SetBool("ForceXML", ForceXML)
        ConfigOpt.SetString("SRTimeStamp", SRTimeStamp)

        'save Accents settings
        LogAppEvent("Save accent settings", True)
        ConfigOpt.SetBool("IgnCorSpel", IgnCorSpel)

        'save quote style and check settings
        LogAppEvent("Save accent settings", True)
        ConfigOpt.SetString("dblQuoteStyle", dblQuoteStyle)
        ConfigOpt.SetString("sglQuoteStyle", sglQuoteStyle)
        ConfigOpt.SetString("gsQuoteStyle", gsQuoteStyle)
        ConfigOpt.SetBool("CheckBrackets", CheckBrackets)
        ConfigOpt.SetBool("CheckParenthesis", CheckParenthesis)
        ConfigOpt.SetBool("CheckBraces", CheckBraces)
        ConfigOpt.SetBool("CheckChevrons", CheckChevrons)
        ConfigOpt.SetBool("ParaQuote", ParaQuote)
        ConfigOpt.SetBool("CD2ShowStep", CD2ShowStep)
        ConfigOpt.SetBool("AutoBreakDia", AutoBreakDia)


        LogAppEvent("Save HTML settings", True)
        ConfigOpt.SetBool("remBold", remBold)
        ConfigOpt.SetBool("remUnderline", remUnderline)
        ConfigOpt.SetBool("RightAlign", RightAlign)
        ConfigOpt.SetBool("ownStyles", ownStyles)
        ConfigOpt.SetBool("remBook", remBook)
        ConfigOpt.SetBool("chkScaps", chkScaps)
        ConfigOpt.SetString("StyleScaps", StyleScaps)
        ConfigOpt.SetString("nameStylesheet", nameStylesheet)
        ConfigOpt.SetInteger("NoteNumbering", NoteNumbering)
        ConfigOpt.SetBool("chkSaveOther", SaveOther)

        ConfigOpt.SetBool("UseEMSTRONG", UseEMSTRONG)
        ConfigOpt.SetBool("FontInStyles", FontInStyles)
        ConfigOpt.SetBool("StoreEquationsSVG", StoreEquationsSVG)
        ConfigOpt.SetBool("IgnoreHTMLCheck", IgnoreCheck)
        ConfigOpt.SetBool("RemoveHiddenText", RemoveHiddenText)

        'save ePUB settings
        LogAppEvent("Save ePUB settings", True)
        ConfigOpt.SetString("OwnStylesheet", OwnStylesheet)
        ConfigOpt.SetBool("DefaultStyleSheet", DefaultStyleSheet)
        ConfigOpt.SetBool("GenStyle", GenStyle)
        ConfigOpt.SetBool("WhiteLine", WhiteLine)
        ConfigOpt.SetBool("SigilSplit", SigilSplit)
        ConfigOpt.SetBool("ChapterSplit", ChapterSplit)
        ConfigOpt.SetBool("MarkerSplit", MarkerSplit)
        ConfigOpt.SetString("SplitMarker", SplitMarker)
        ConfigOpt.SetBool("NoSplit", NoSplit)
        ConfigOpt.SetInteger("SplitChapter", SplitChapter)
        ConfigOpt.SetInteger("filenamesuggest", filenamesuggest)
        ConfigOpt.SetBool("NotesLocation", NotesLocation)
        ConfigOpt.SetBool("PrefOutputDirBool", PrefOutputDirBool)
        ConfigOpt.SetString("PrefOutputDir", PrefOutputDir)
        ConfigOpt.SetBool("OpenAssociated", OpenAssociated)
        ConfigOpt.SetString("OpenSelected", OpenSelected)
        ConfigOpt.SetBool("doctype", doctype)
        ConfigOpt.SetBool("CloseWord", CloseWord)
        ConfigOpt.SetBool("PreFill", PreFill)

        ConfigOpt.SetBool("OpenePUB", OpenePUB)
        ConfigOpt.SetBool("AutomaticHTML", AutomaticHTML)
        ConfigOpt.SetString("ePUBLang", ePUBLang)
        ConfigOpt.SetBool("SetePUBLang", SetePUBLang)
        ConfigOpt.SetBool("ePUB3", ePUB3)
        ConfigOpt.SetBool("MathML", MathML)
        ConfigOpt.SetBool("NotesinTable", NotesinTable)

        'save Additional Tools settings
        LogAppEvent("Save additional tools settings", True)

        'Tag options
        ConfigOpt.SetBool("tagitalic", tagitalic)
        ConfigOpt.SetBool("tagbold", tagbold)
        ConfigOpt.SetBool("tagunderline", tagunderline)

        ConfigOpt.SetInteger("scapsnum", scapsnum)
        ConfigOpt.SetBool("autoSC", autoSC)
        ConfigOpt.SetBool("ignoreSC", ignoreSC)
        ConfigOpt.SetBool("InsertBreak", InsertBreak)

        'images options
        ConfigOpt.SetBool("EmbedImage", EmbedImage)
        ConfigOpt.SetBool("LinkImage", LinkImage)


        ConfigOpt.SetBool("UseMonoFont", UseMonoFont)
        ConfigOpt.SetString("MonoFont", MonoFont)
        ConfigOpt.SetString("MonoFontSize", MonoFontSize)

        ConfigOpt.SetBool("SpellingEngine", SpellingEngine)
        ConfigOpt.SetString("SpellingLang", SpellingLang)
        ConfigOpt.SetString("UserDic", UserDic)
        ConfigOpt.SetBool("SkipSpellingReplace", SkipSpellingReplace)

        ConfigOpt.SetBool("ChooseEqFolder", ChooseEqFolder)
        ConfigOpt.SetString("StoreEquationsMethod", StoreEquationsMethod)

        ConfigOpt.SetString("MarkTag", MarkTag)
        ConfigOpt.SetString("CRC32hashMark", CRC32hashMark)
        ConfigOpt.SetString("MarkColor", MarkColor)
        ConfigOpt.SetString("SymbolString", SymbolString)

        'save ribbon settings
        LogAppEvent("Save ribbon settings", True)
        ' Ribbon keys are written in a different order than LoadParams reads them; only the key
        ' names need to match.
        ConfigOpt.SetBool("btnSceneBreak", btnSceneBreak)
        ConfigOpt.SetBool("btnChapBreak", btnChapBreak)
        ConfigOpt.SetBool("btnHTMLSettings", btnHTMLSettings)
        ConfigOpt.SetBool("btnSmallCaps", btnSmallCaps)
        ConfigOpt.SetBool("btnCheckScript", btnCheckScript)
        ConfigOpt.SetBool("btnSpellCheck", btnSpellCheck)
        ConfigOpt.SetBool("btnCheckImages", btnCheckImages)
        ConfigOpt.SetBool("btnFormatting", btnFormatting)
        ConfigOpt.SetBool("btnCleanup", btnCleanup)
        ConfigOpt.SetBool("btnSmartQuote", btnSmartQuote)
        ConfigOpt.SetBool("btnTogQuotes", btnTogQuotes)
        ConfigOpt.SetBool("btnVerCheck", btnVerCheck)
        ConfigOpt.SetBool("btnimpePUB", btnImpePUB)
        ConfigOpt.SetBool("btnPostOCR", btnPrep)
        ConfigOpt.SetBool("btnSearch", btnSearch)
        ConfigOpt.SetBool("btnDial", btnDial)
        ConfigOpt.SetBool("btnAcc", btnAcc)
        ConfigOpt.SetBool("btnHTML", btnHTML)
        ConfigOpt.SetBool("btnePUB", btnePUB)
        ConfigOpt.SetBool("btnMathML", btnMathML)
        ConfigOpt.SetBool("btnMark", btnMark)
        ConfigOpt.SetBool("mnRuleSets", mnRuleSets)
        ConfigOpt.SetBool("btnTogFieldCodes", btnFieldCodes)
        ConfigOpt.SetBool("btnSymbol", btnSymbol)

        'smal or large
        ConfigOpt.SetBool("btnPostOCRS", btnPrep_icon)
        ConfigOpt.SetBool("btnSearchS", btnSearch_icon)
        ConfigOpt.SetBool("btnDialS", btnDial_icon)
        ConfigOpt.SetBool("btnAccS", btnAcc_icon)
        ConfigOpt.SetBool("btnHTMLS", btnHTML_icon)
        ConfigOpt.SetBool("btnePUBS", btnePUB_icon)
        ConfigOpt.SetBool("btnSceneBreakS", btnSceneBreak_icon)
        ConfigOpt.SetBool("btnChapBreaksS", btnChapBreak_icon)
        ConfigOpt.SetBool("btnHTMLSettingsS", btnHTMLSettings_icon)
        ConfigOpt.SetBool("btnSmallCapsS", btnSmallCaps_icon)
        ConfigOpt.SetBool("btnCheckScriptS", btnCheckScript_icon)
        ConfigOpt.SetBool("btnSpellCheckS", btnSpellCheck_icon)
        ConfigOpt.SetBool("btnCheckImagesS", btnCheckImages_icon)
        ConfigOpt.SetBool("btnimpePUBS", btnImpePUB_icon)
        ConfigOpt.SetBool("btnFormattingS", btnFormatting_icon)
        ConfigOpt.SetBool("btnTogFieldCodesS", btnFieldCodes_icon)
        ConfigOpt.SetBool("btnMarkS", btnMark_icon)
        ConfigOpt.SetBool("mnRuleSetsS", mnRuleSets_icon)
        ConfigOpt.SetBool("btnCleanupS", btnCleanup_icon)
        ConfigOpt.SetBool("btnSmartQuoteS", btnSmartQuote_icon)
        ConfigOpt.SetBool("btnTogQuotesS", btnTogQuotes_icon)
        ConfigOpt.SetBool("btnMathMLS", btnMathML_icon)
        ConfigOpt.SetBool("btnVerCheckS", btnVerCheck_icon)
        ConfigOpt.SetBool("btnSymbolS", btnInsertSymbol_icon)

        ' The mark list goes straight to xmlMarkFileList, outside ConfigOpt and outside the .old
        ' and .backup copies made in btnExit_Click.
        MarkSet.WriteXml(xmlMarkFileList)
    End Sub

    ''' <summary>
    ''' Keeps the About page centered whenever the panel is resized; other pages are left where they
    ''' are.
    ''' </summary>
    Private Sub SettingPanel_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SettingPanel.SizeChanged
        If _about Then
            ctrlSetting.Top = SettingPanel.Height / 2 - ctrlSetting.Height / 2
            ctrlSetting.Left = SettingPanel.Width / 2 - ctrlSetting.Width / 2
        End If
    End Sub

End Class
