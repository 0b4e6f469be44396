''' <summary>
''' Keeps one module-level reference per application form and wraps its creation, display, hiding
''' and disposal. A call or show routine resets the answer flags that other modules hold for that
''' form, builds a new instance, sets its caption and labels from the stringcol resources, and opens
''' it modally or modelessly. The matching close routine writes the form's X and Y into the
''' configuration file under form-specific keys and disposes the form. The hide and show pairs reuse
''' an existing instance, so a call routine must have run first and its close must not yet have
''' disposed the form.
''' </summary>
Module forms
    ''' <summary>
    ''' Shared resource lookup used by callCD2; several routines below declare a local RM of the
    ''' same name that shadows this one.
    ''' </summary>
    Private RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmCD2).Assembly)
    Private myfrmCD2 As frmCD2
    Private myfrmCD2a As frmCD2a
    Private myfrmCA2a As frmCA2a
    Private myfrmCA2 As frmCA2
    Private myfrmVM4 As frmVM4
    Private myfrmVM4a As frmVM4a
    Private myfrmCE1 As frmCE1
    Private myfrmVB1 As frmVB1
    Private myfrmPB1 As frmPB1
    Private myfrmUS1 As frmUS1
    Private myfrmVE1 As frmVE1
    Private myfrmCSCa As frmCSCa
    Private myfrmCSC As frmCSC
    Private myfrmCSS As frmCSS
    Private myfrmCSSa As frmCSSa
    Private myfrmLT1 As frmLT1
    Private myfrmCS1 As frmCS1
    Private myfrmEL1 As frmEL1
    Private myfrmACD As frmACD
    Private myfrmME1 As frmME1
    Private myfrmInsertChar As frmInsertChar
    Private mySettingsDialog As SettingsDialog

    ''' <summary>
    ''' Clears the five dialogues answer flags and sets CD2Doorstarten True before each question.
    ''' When AutoBreakDia is on, no modal dialog appears: CD2Doorstarten becomes False and the
    ''' modeless CD2a window opens with the CheckDia caption instead.
    ''' </summary>
    Public Sub callCD2(ByVal title As String, ByVal label As String)
        dialogues.CD2OK = False
        dialogues.CD2NO = False
        dialogues.CD2ANN = False
        dialogues.CD2AL = False
        dialogues.CD2UitstapjeGemaakt = False
        dialogues.CD2Doorstarten = True
        If ConfigOpt.GetBool("AutoBreakDia") Then
            dialogues.CD2Doorstarten = False
            callCD2a(RM.GetString("CheckDia"))
        Else
            myfrmCD2 = New frmCD2
            myfrmCD2.Text = title
            myfrmCD2.lblExpContent.Text = label
            ' Reopens the dialog at the position saved by closeCD2 under CD2x and CD2y.
            myfrmCD2.Location = New System.Drawing.Point(ConfigOpt.GetInteger("CD2x"), ConfigOpt.GetInteger("CD2y"))
            myfrmCD2.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Publishes the window's final Top and Left through dialogues, saves the location under CD2x
    ''' and CD2y, then closes and disposes the instance.
    ''' </summary>
    Public Sub closeCD2()
        dialogues.CD2Boven = myfrmCD2.Top
        dialogues.CD2Links = myfrmCD2.Left
        ' The Initialize, Set, Store order used here recurs in every routine that saves a
        ' position.
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CD2x", myfrmCD2.Location.X)
        ConfigOpt.SetInteger("CD2y", myfrmCD2.Location.Y)
        ConfigOpt.Store()
        myfrmCD2.Close()
        myfrmCD2.Dispose()
    End Sub

    ''' <summary>
    ''' Closing a modally shown form hides it without disposing it, so the instance and its control
    ''' values survive.
    ''' </summary>
    Public Sub hideCD2()
        myfrmCD2.Close()
        myfrmCD2.Hide()
    End Sub

    ''' <summary>
    ''' Modeless and TopMost, so the caller continues after Show while the window stays above other
    ''' windows.
    ''' </summary>
    Public Sub callCD2a(ByVal title As String)
        myfrmCD2a = New frmCD2a
        myfrmCD2a.Text = title
        myfrmCD2a.TopMost = True
        myfrmCD2a.Show()
    End Sub

    ''' <summary>
    ''' Modeless; no saved position is applied here, although closeVB1 writes VB1x and VB1y.
    ''' </summary>
    Public Sub callVB1()
        myfrmVB1 = New frmVB1()
        myfrmVB1.Show()
    End Sub

    Public Sub closeVB1()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("VB1x", myfrmVB1.Location.X)
        ConfigOpt.SetInteger("VB1y", myfrmVB1.Location.Y)
        ConfigOpt.Store()
        myfrmVB1.Dispose()
    End Sub

    Public Sub closeCD2a()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CD2ax", myfrmCD2a.Location.X)
        ConfigOpt.SetInteger("CD2ay", myfrmCD2a.Location.Y)
        ConfigOpt.Store()
        myfrmCD2a.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the five accenten flags before each question; unlike callCD2, no saved position is
    ''' applied before ShowDialog.
    ''' </summary>
    Public Sub callCA2(ByVal label As String)
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmCA2).Assembly)
        accenten.CA2AF = False
        accenten.CA2OK = False
        accenten.CA2NO = False
        accenten.CA2ANN = False
        accenten.CA2UitstapjeGemaakt = False
        myfrmCA2 = New frmCA2()
        myfrmCA2.Text = RM.GetString("CheckAcc")
        myfrmCA2.lblExpContent.Text = label
        myfrmCA2.ShowDialog()
    End Sub

    Public Sub closeCA2()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CA2x", myfrmCA2.Location.X)
        ConfigOpt.SetInteger("CA2y", myfrmCA2.Location.Y)
        ConfigOpt.Store()
        myfrmCA2.Close()
        myfrmCA2.Dispose()
    End Sub

    Public Sub hideCA2()
        myfrmCA2.Close()
        myfrmCA2.Hide()
    End Sub

    ''' <summary>
    ''' Re-displays the instance created by callCA2 modally at the position stored under CA2x and
    ''' CA2y; that instance must not yet have been disposed by closeCA2.
    ''' </summary>
    Public Sub showCA2()
        ConfigOpt.Initialize(Helper.cfgFileName)
        myfrmCA2.Location = New System.Drawing.Point(ConfigOpt.GetInteger("CA2x"), ConfigOpt.GetInteger("CA2y"))
        myfrmCA2.ShowDialog()
    End Sub

    Public Sub callCA2a(ByVal title As String)
        myfrmCA2a = New frmCA2a
        myfrmCA2a.Text = title
        myfrmCA2a.TopMost = True
        myfrmCA2a.Show()
    End Sub

    Public Sub closeCA2a()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CA2ax", myfrmCA2a.Location.X)
        ConfigOpt.SetInteger("CA2ay", myfrmCA2a.Location.Y)
        ConfigOpt.Store()
        myfrmCA2a.Dispose()
    End Sub

    ''' <summary>
    ''' Hands the file name to the form before showing it modally; closeVE1 only closes and disposes
    ''' it, saving no position.
    ''' </summary>
    Public Sub callVE1(ByVal searchfile As String)
        myfrmVE1 = New frmVE1()
        myfrmVE1.FileName = searchfile
        myfrmVE1.ShowDialog()
    End Sub

    Public Sub closeVE1()
        myfrmVE1.Close()
        myfrmVE1.Dispose()
    End Sub


    Public Sub callME1(ByVal markfile As String)
        myfrmME1 = New frmME1()
        myfrmME1.FileName = markfile
        myfrmME1.ShowDialog()
    End Sub

    Public Sub closeME1()
        myfrmME1.Close()
        myfrmME1.Dispose()
    End Sub

    ''' <summary>
    ''' Resets six vervang flags, then fills the main label with label and the ignore/replace-all
    ''' label with ignore; the two button captions come from the resources.
    ''' </summary>
    Public Sub callVM4(ByVal label As String, ByVal ignore As String)
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmVM4).Assembly)
        vervang.VM4OK = False
        vervang.VM4NO = False
        vervang.VM4ANN = False
        vervang.VM4VOLG = False
        vervang.VM4IGNORE = False
        vervang.VM4REPOCC = False
        myfrmVM4 = New frmVM4()
        myfrmVM4.Text = RM.GetString("zoekvervang")
        myfrmVM4.lblExpContent.Text = label
        myfrmVM4.lblIgnoreRepAll.Text = ignore
        myfrmVM4.btnVM4_ignore.Text = RM.GetString("VM4Ignore")
        myfrmVM4.btnVM4_repAll.Text = RM.GetString("VM4RepOcc")
        myfrmVM4.ShowDialog()
    End Sub

    Public Sub closeVM4()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("VM4x", myfrmVM4.Location.X)
        ConfigOpt.SetInteger("VM4y", myfrmVM4.Location.Y)
        ConfigOpt.Store()
        myfrmVM4.Close()
        myfrmVM4.Dispose()
    End Sub

    Public Sub hideVM4()
        myfrmVM4.Close()
        myfrmVM4.Hide()
    End Sub

    ''' <summary>
    ''' Same reuse pattern as showCA2, using the VM4x and VM4y position.
    ''' </summary>
    Public Sub showVM4()
        ConfigOpt.Initialize(Helper.cfgFileName)
        myfrmVM4.Location = New System.Drawing.Point(ConfigOpt.GetInteger("VM4x"), ConfigOpt.GetInteger("VM4y"))
        myfrmVM4.ShowDialog()
    End Sub


    Public Sub callVM4a(ByVal title As String)
        myfrmVM4a = New frmVM4a
        myfrmVM4a.Text = title
        myfrmVM4a.TopMost = True
        myfrmVM4a.Show()
    End Sub

    Public Sub closeVM4a()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("VM4ax", myfrmVM4a.Location.X)
        ConfigOpt.SetInteger("VM4ay", myfrmVM4a.Location.Y)
        ConfigOpt.Store()
        myfrmVM4a.Dispose()
    End Sub

    ''' <summary>
    ''' Modal, with no position handling at open or close.
    ''' </summary>
    Public Sub callCE1()
        myfrmCE1 = New frmCE1()
        myfrmCE1.ShowDialog()
    End Sub

    Public Sub closeCE1()
        myfrmCE1.Close()
        myfrmCE1.Dispose()
    End Sub

    Public Sub callPB1()
        myfrmPB1 = New frmPB1()
        myfrmPB1.Show()
    End Sub

    Public Sub closePB1()
        myfrmPB1.Dispose()
    End Sub

    ''' <summary>
    ''' Forwards the text and value to the progress form, then pumps the message queue with DoEvents
    ''' so the form can repaint while work continues on the same thread; callPB1 must have run
    ''' first.
    ''' </summary>
    Public Sub updPB1(ByVal Progress As String, ByVal value As Integer)
        myfrmPB1.ProgressChanged(Progress, value)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Sub callUS1()
        myfrmUS1 = New frmUS1()
        myfrmUS1.Show()
    End Sub

    Public Sub closeUS1()
        myfrmUS1.Dispose()
    End Sub

    ''' <summary>
    ''' Delegates to the fill method of the instance created by callUS1.
    ''' </summary>
    Public Sub US1fill()
        myfrmUS1.fill()
    End Sub

    Public Sub callCSCa(ByVal title As String)
        myfrmCSCa = New frmCSCa
        myfrmCSCa.Text = title
        myfrmCSCa.TopMost = True
        myfrmCSCa.Show()
    End Sub

    Public Sub closeCSCa()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CSCax", myfrmCSCa.Location.X)
        ConfigOpt.SetInteger("CSCay", myfrmCSCa.Location.Y)
        ConfigOpt.Store()
        myfrmCSCa.Dispose()
    End Sub


    ''' <summary>
    ''' The five add_tools CSC flags are cleared first; stap 1 captions the file button with NoAdd,
    ''' and any other value gives YesAdd.
    ''' </summary>
    Public Sub callCSC(ByVal label As String, ByVal stap As Integer)
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmCSC).Assembly)
        add_tools.CSCAF = False
        add_tools.CSCOK = False
        add_tools.CSCNO = False
        add_tools.CSCANN = False
        add_tools.CSCUitstapjeGemaakt = False
        myfrmCSC = New frmCSC()
        myfrmCSC.Text = RM.GetString("CheckSC")
        myfrmCSC.lblExpContent.Text = label
        If stap = 1 Then
            myfrmCSC.btnCSC_file.Text = RM.GetString("NoAdd")
        Else
            myfrmCSC.btnCSC_file.Text = RM.GetString("YesAdd")
        End If
        myfrmCSC.ShowDialog()
    End Sub

    Public Sub closeCSC()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CSCx", myfrmCSC.Location.X)
        ConfigOpt.SetInteger("CSCy", myfrmCSC.Location.Y)
        ConfigOpt.Store()
        myfrmCSC.Close()
        myfrmCSC.Dispose()
    End Sub

    Public Sub hideCSC()
        myfrmCSC.Close()
        myfrmCSC.Hide()
    End Sub

    Public Sub showCSC()
        ConfigOpt.Initialize(Helper.cfgFileName)
        myfrmCSC.Location = New System.Drawing.Point(ConfigOpt.GetInteger("CSCx"), ConfigOpt.GetInteger("CSCy"))
        myfrmCSC.ShowDialog()
    End Sub

    Public Sub callCSSa(ByVal title As String)
        myfrmCSSa = New frmCSSa
        myfrmCSSa.Text = title
        myfrmCSSa.TopMost = True
        myfrmCSSa.Show()
    End Sub

    Public Sub closeCSSa()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CSSax", myfrmCSSa.Location.X)
        ConfigOpt.SetInteger("CSSay", myfrmCSSa.Location.Y)
        ConfigOpt.Store()
        myfrmCSSa.Dispose()
    End Sub

    ''' <summary>
    ''' Same pattern as callCA2, clearing the add_tools CSS flags.
    ''' </summary>
    Public Sub callCSS(ByVal label As String, ByVal stap As Integer)
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmCSS).Assembly)
        add_tools.CSSRS = False
        add_tools.CSSOK = False
        add_tools.CSSNO = False
        add_tools.CSSANN = False
        add_tools.CSSUitstapjeGemaakt = False
        myfrmCSS = New frmCSS()
        myfrmCSS.Text = RM.GetString("CheckSS")
        myfrmCSS.lblExpContent.Text = label
        myfrmCSS.ShowDialog()
    End Sub

    Public Sub closeCSS()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CSSx", myfrmCSS.Location.X)
        ConfigOpt.SetInteger("CSSy", myfrmCSS.Location.Y)
        ConfigOpt.Store()
        myfrmCSS.Close()
        myfrmCSS.Dispose()
    End Sub

    Public Sub hideCSS()
        myfrmCSS.Close()
        myfrmCSS.Hide()
    End Sub

    Public Sub showCSS()
        ConfigOpt.Initialize(Helper.cfgFileName)
        myfrmCSS.Location = New System.Drawing.Point(ConfigOpt.GetInteger("CSSx"), ConfigOpt.GetInteger("CSSy"))
        myfrmCSS.ShowDialog()
    End Sub

    ''' <summary>
    ''' Modal; closeSettingsdialog disposes it without saving a position.
    ''' </summary>
    Public Sub callSettingsDialog()
        mySettingsDialog = New SettingsDialog()
        mySettingsDialog.ShowDialog()
    End Sub

    Public Sub closeSettingsdialog()
        mySettingsDialog.Close()
        mySettingsDialog.Dispose()
    End Sub

    Public Sub showLT1()
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmLT1).Assembly)
        ConfigOpt.Initialize(Helper.cfgFileName)
        myfrmLT1 = New frmLT1()
        myfrmLT1.Text = RM.GetString("LT1Name")
        myfrmLT1.ShowDialog()
    End Sub

    Public Sub closeLT1()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("LT1x", myfrmLT1.Location.X)
        ConfigOpt.SetInteger("LT1y", myfrmLT1.Location.Y)
        ConfigOpt.Store()
        myfrmLT1.Close()
        myfrmLT1.Dispose()
    End Sub


    ''' <summary>
    ''' Modeless, unlike the modal checks above, so the caller keeps running after Show returns.
    ''' </summary>
    Public Sub showCS1()
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmCS1).Assembly)
        myfrmCS1 = New frmCS1()
        myfrmCS1.Text = RM.GetString("CheckSpelling")
        myfrmCS1.Show()
    End Sub

    Public Sub closeCS1()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("CS1x", myfrmCS1.Location.X)
        ConfigOpt.SetInteger("CS1y", myfrmCS1.Location.Y)
        ConfigOpt.Store()
        myfrmCS1.Dispose()
    End Sub

    ''' <summary>
    ''' Two list files get localized names in the caption, chosen by base name:
    ''' C:\lists\smallcaps.txt gives the smallcapitals string, while any other name, e.g. mylist, is
    ''' shown as is after the EditList text.
    ''' </summary>
    Public Sub showEL1(ByVal FileName As String)
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmEL1).Assembly)
        Dim sName As String = System.IO.Path.GetFileNameWithoutExtension(FileName)
        Select Case sName
            Case "Accentwoorden"
                sName = RM.GetString("accentwoorden")
            Case "smallcaps"
                sName = RM.GetString("smallcapitals")
        End Select
        ' The full path goes to the form's constructor; only the caption uses the shortened name.
        myfrmEL1 = New frmEL1(FileName)
        myfrmEL1.Text = RM.GetString("EditList") & " " & sName
        myfrmEL1.Show()
    End Sub

    Public Sub closeEL1()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("EL1x", myfrmEL1.Location.X)
        ConfigOpt.SetInteger("EL1y", myfrmEL1.Location.Y)
        ConfigOpt.Store()
        myfrmEL1.Dispose()
    End Sub

    Public Sub showACD()
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmACD).Assembly)
        myfrmACD = New frmACD
        myfrmACD.Text = RM.GetString("btnCreateCustomDic")
        myfrmACD.ShowDialog()
    End Sub

    Public Sub closeACD()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("ACDx", myfrmACD.Location.X)
        ConfigOpt.SetInteger("ACDy", myfrmACD.Location.Y)
        ConfigOpt.Store()
        myfrmACD.Close()
        myfrmACD.Dispose()
    End Sub

    Public Sub showInsertChar()
        Dim RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(ePUBTools.frmACD).Assembly)
        myfrmInsertChar = New frmInsertChar
        myfrmInsertChar.Text = RM.GetString("InsertCharacter")
        myfrmInsertChar.Show()
    End Sub

    ''' <summary>
    ''' Saves the position under InsertCharx and InsertChary and disposes; showInsertChar never
    ''' reads these keys.
    ''' </summary>
    Public Sub closeInsertChar()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ConfigOpt.SetInteger("InsertCharx", myfrmInsertChar.Location.X)
        ConfigOpt.SetInteger("InsertChary", myfrmInsertChar.Location.Y)
        ConfigOpt.Store()
        myfrmInsertChar.Dispose()
    End Sub


End Module
