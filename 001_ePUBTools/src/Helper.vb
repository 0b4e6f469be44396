Imports System.IO
Imports Dordara.TorviZo
Imports Microsoft.Office.Tools.Ribbon
Imports Word = Microsoft.Office.Interop.Word

Public Module Helper

#Region "Word"
    ''' <summary>
    ''' The host's Word application. It is read from the poller thread as well.
    ''' </summary>
    Public ReadOnly Property wordapp As Word.Application
        Get
            Return Globals.ThisAddIn.Application
        End Get
    End Property

    Public worddoc As Word.Document
#End Region

#Region "Paths"
    ''' <summary>
    ''' The Dordara folder under the user's application data. LogFile and cfgFileName are valid
    ''' from the start, because ThisAddIn_Startup reads them before Ribbon1_Load calls SetBaseDir.
    ''' </summary>
    Public BaseAppDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Dordara")
    Public LogFile As String = Path.Combine(BaseAppDir, "ePUBTools.log")
    Public cfgFileName As String = Path.Combine(BaseAppDir, "ePUBToolsSettings.xml")
    Public xmlSRFile As String
    Public xmlMarkFile As String
    Public xmlMarkFileList As String
    ''' <summary>
    ''' Folders end in a separator, because callers append file names directly.
    ''' </summary>
    Public LangDir As String
    Public UserDicDirH As String
    Public SmallCapsFile As String
    Public AccentFile As String

    ''' <summary>
    ''' Sets the working files in BaseAppDir and creates the folders. False when they cannot be
    ''' created.
    ''' </summary>
    Public Function SetBaseDir() As Boolean
        xmlSRFile = Path.Combine(BaseAppDir, "SRRules.xml")
        xmlMarkFile = Path.Combine(BaseAppDir, "MarkRules.xml")
        xmlMarkFileList = Path.Combine(BaseAppDir, "MarkFiles.xml")
        LangDir = Path.Combine(BaseAppDir, "Hunspell") & Path.DirectorySeparatorChar
        UserDicDirH = Path.Combine(BaseAppDir, "Dictionaries") & Path.DirectorySeparatorChar
        ' The base names are the ones forms.showEL1 gives a localized title.
        SmallCapsFile = Path.Combine(BaseAppDir, "smallcaps.txt")
        AccentFile = Path.Combine(BaseAppDir, "Accentwoorden.txt")
        Try
            Directory.CreateDirectory(LangDir)
            Directory.CreateDirectory(UserDicDirH)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "Logging"
    Private ReadOnly LogLock As New Object

    ''' <summary>
    ''' The log is kept only once its folder exists.
    ''' </summary>
    Public Function CheckUseMonitoring() As Boolean
        Return Directory.Exists(Path.GetDirectoryName(LogFile))
    End Function

    ''' <summary>
    ''' Appends one line to LogFile. The file is closed after each line.
    ''' </summary>
    Public Sub LogAppEvent(ByVal EventData As String, Optional ByVal Monitor As Boolean = False)
        If Not CheckUseMonitoring() Then Exit Sub
        SyncLock LogLock
            File.AppendAllText(LogFile, String.Format("[{0}] {1}" & vbNewLine, DateTime.Now.ToString, EventData))
        End SyncLock
    End Sub
#End Region

#Region "Settings and language"
    Public langUI As System.Globalization.CultureInfo
    ''' <summary>
    ''' Native language name to LCID, filled by Ribbon1.LongProcess.
    ''' </summary>
    Public LCID As SortedDictionary(Of String, Integer)

    ''' <summary>
    ''' The native name, which TranslateLangName or LCID turn back into the same LCID.
    ''' </summary>
    Public Function GetLanguageFromLCID(ByVal LangID As Integer) As String
        Return Language.NativeNameLCID(LangID)
    End Function

    Public Sub SaveSingleOption(ByVal OptionName As String, ByVal OptionValue As String)
        ConfigOpt.Initialize(cfgFileName)
        ConfigOpt.SetString(OptionName, OptionValue)
        ConfigOpt.Store()
    End Sub
#End Region

#Region "Cursor"
    ''' <summary>
    ''' Moves the mouse pointer to the start (True) or the end (False) of the selection.
    ''' </summary>
    Public Sub SetCursorPos(ByVal AtStart As Boolean)
        Dim pLeft, pTop, pWidth, pHeight As Integer
        wordapp.ActiveWindow.GetPoint(pLeft, pTop, pWidth, pHeight, wordapp.Selection.Range)
        If AtStart Then
            Cursor.Position = New Point(pLeft, pTop + pHeight)
        Else
            Cursor.Position = New Point(pLeft + pWidth, pTop + pHeight)
        End If
    End Sub
#End Region

#Region "Colors"
    ''' <summary>
    ''' Keyed by the colour names of the myCC1 buttons and the colour settings, e.g. wdColorPink.
    ''' </summary>
    Public WordKleuren As New Dictionary(Of String, Word.WdColor)
    Public WordIndexKleuren As New Dictionary(Of String, Word.WdColorIndex)
    Private SystemKleuren As New Dictionary(Of Word.WdColor, Color)

    Public Sub FillWordColors()
        WordKleuren.Clear()
        WordIndexKleuren.Clear()
        WordKleuren.Add("wdColorYellow", Word.WdColor.wdColorYellow)
        WordKleuren.Add("wdColorRed", Word.WdColor.wdColorRed)
        WordKleuren.Add("wdColorDarkRed", Word.WdColor.wdColorDarkRed)
        WordKleuren.Add("wdColorDarkBlue", Word.WdColor.wdColorDarkBlue)
        WordKleuren.Add("wdColorBrightGreen", Word.WdColor.wdColorBrightGreen)
        WordKleuren.Add("wdColorTurquoise", Word.WdColor.wdColorTurquoise)
        WordKleuren.Add("wdColorPink", Word.WdColor.wdColorPink)
        WordKleuren.Add("wdColorBlue", Word.WdColor.wdColorBlue)
        WordKleuren.Add("wdColorTeal", Word.WdColor.wdColorTeal)
        WordKleuren.Add("wdColorGreen", Word.WdColor.wdColorGreen)
        WordKleuren.Add("wdColorViolet", Word.WdColor.wdColorViolet)
        WordKleuren.Add("wdColorDarkYellow", Word.WdColor.wdColorDarkYellow)
        WordKleuren.Add("wdColorGray50", Word.WdColor.wdColorGray50)
        WordKleuren.Add("wdColorGray25", Word.WdColor.wdColorGray25)
        WordKleuren.Add("wdColorBlack", Word.WdColor.wdColorBlack)
        WordIndexKleuren.Add("wdColorYellow", Word.WdColorIndex.wdYellow)
        WordIndexKleuren.Add("wdColorRed", Word.WdColorIndex.wdRed)
        WordIndexKleuren.Add("wdColorDarkRed", Word.WdColorIndex.wdDarkRed)
        WordIndexKleuren.Add("wdColorDarkBlue", Word.WdColorIndex.wdDarkBlue)
        WordIndexKleuren.Add("wdColorBrightGreen", Word.WdColorIndex.wdBrightGreen)
        WordIndexKleuren.Add("wdColorTurquoise", Word.WdColorIndex.wdTurquoise)
        WordIndexKleuren.Add("wdColorPink", Word.WdColorIndex.wdPink)
        WordIndexKleuren.Add("wdColorBlue", Word.WdColorIndex.wdBlue)
        WordIndexKleuren.Add("wdColorTeal", Word.WdColorIndex.wdTeal)
        WordIndexKleuren.Add("wdColorGreen", Word.WdColorIndex.wdGreen)
        WordIndexKleuren.Add("wdColorViolet", Word.WdColorIndex.wdViolet)
        WordIndexKleuren.Add("wdColorDarkYellow", Word.WdColorIndex.wdDarkYellow)
        WordIndexKleuren.Add("wdColorGray50", Word.WdColorIndex.wdGray50)
        WordIndexKleuren.Add("wdColorGray25", Word.WdColorIndex.wdGray25)
        WordIndexKleuren.Add("wdColorBlack", Word.WdColorIndex.wdBlack)
    End Sub

    ''' <summary>
    ''' A WdColor holds the RGB value in BGR order, as an OLE colour does.
    ''' </summary>
    Public Sub FillSystemColors()
        SystemKleuren.Clear()
        For Each wdKleur As Word.WdColor In [Enum].GetValues(GetType(Word.WdColor))
            SystemKleuren(wdKleur) = ColorTranslator.FromOle(wdKleur)
        Next
    End Sub

    Public Function ConvertWdColorToSystemColor(ByVal wdKleur As Word.WdColor) As Color
        Return SystemKleuren(wdKleur)
    End Function
#End Region

#Region "Running jobs"
    Public SRRunning As Boolean = False
    Public MarkRunning As Boolean = False
    Public SREditorRunning As Boolean = False
#End Region

#Region "Ribbon menus"
    ''' <summary>
    ''' Column 0 is the table number, column 1 the description that is the button's Label.
    ''' </summary>
    Public RulesetTable As DataTable
    ''' <summary>
    ''' Column 0 is the mark file's path, which is the button's ScreenTip.
    ''' </summary>
    Public MarkTable As DataTable

    Public Sub FillDropDownRibbonRuleset()
        Dim SRRules As New DataSet("SRRules")
        SRRules.ReadXml(xmlSRFile)
        ' A rule file without tables gives an empty menu.
        Globals.Ribbons.Ribbon1.mnRulesets.Items.Clear()
        If SRRules.Tables.Count = 0 Then Exit Sub
        RulesetTable = SRRules.Tables(0)
        For Each row As DataRow In RulesetTable.Rows
            Dim btn As RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
            btn.Label = row(1)
            AddHandler btn.Click, AddressOf ExecuteRuleSet.CatchRuleButtonEvent
            Globals.Ribbons.Ribbon1.mnRulesets.Items.Add(btn)
        Next
    End Sub

    Public Sub FillDropDownRibbonMark()
        Dim MarkSet As New DataSet("Mark")
        MarkSet.ReadXml(xmlMarkFileList)
        ' An empty list is written without its table.
        Globals.Ribbons.Ribbon1.mnMark.Items.Clear()
        If MarkSet.Tables.Count = 0 Then Exit Sub
        MarkTable = MarkSet.Tables("MarkFiles")
        For Each row As DataRow In MarkTable.Rows
            Dim btn As RibbonButton = Globals.Ribbons.Ribbon1.Factory.CreateRibbonButton()
            btn.Label = Path.GetFileNameWithoutExtension(row(0))
            btn.ScreenTip = row(0)
            AddHandler btn.Click, AddressOf ExecuteMark.CatchMarkButtonEvent
            Globals.Ribbons.Ribbon1.mnMark.Items.Add(btn)
        Next
    End Sub
#End Region

#Region "Detector"
    ''' <summary>
    ''' One detector watches the search/replace source document (locVervang), not xmlSRFile,
    ''' which it rebuilds.
    ''' </summary>
    Private Detector As DetectChanges

    Public Sub StartDetector()
        If Detector Is Nothing Then Detector = New DetectChanges
        Detector.SRFile = ConfigOpt.GetString("locVervang")
        Detector.Start()
    End Sub

    Public Sub StopDetector()
        If Detector IsNot Nothing Then Detector.Stop()
    End Sub

    Public Sub ChangeDetectorLocation()
        StopDetector()
        StartDetector()
    End Sub
#End Region

End Module
