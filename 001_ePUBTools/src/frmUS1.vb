''' <summary>
''' Lets the user choose which custom styles of the open Word document to process. fill must run
''' first to list every style that is in use and not built in. Select All toggles all checks. The
''' style button copies each checked name into styles.DistinctStyles and into htmlclean's lists,
''' then sets htmlclean.StyleSelect. Each checked name also gets CxSpFirst, CxSpMiddle and CxSpLast
''' variants, stored once raw and once normalized, with underscores, spaces and parentheses removed.
''' Button and label texts come from the stringcol resources in the culture the constructor chose.
''' </summary>
Public Class frmUS1

    Private _fontstylelist As New List(Of String)

    Private _stylelist As New List(Of String)

    Private ReadOnly Property FontStylelist() As List(Of String)
        Get
            Return _fontstylelist
        End Get
    End Property

    ''' <summary>
    ''' Each read appends the normalized form of every entry in _fontstylelist to _stylelist and
    ''' returns that same list. For example, "Heading (1)_x" becomes "Heading1x".
    ''' </summary>
    Private ReadOnly Property stylelist() As List(Of String)
        Get
            'take a list of fontstyles and return a list of normalized styles

            For Each fs As String In _fontstylelist
                Dim s As String
                s = fs
                s = Replace(s, "_", "")
                s = Replace(s, " ", "")
                s = Replace(s, "(", "")
                s = Replace(s, ")", "")
                _stylelist.Add(s)
            Next

            Return _stylelist
        End Get
    End Property

    ''' <summary>
    ''' True means the next Select All click checks every item; each click flips it.
    ''' </summary>
    Private selectall As Boolean = True

    ''' <summary>
    ''' Lookups use the thread's CurrentUICulture, which the constructor sets before the first
    ''' GetString call.
    ''' </summary>
    Dim RM As New System.Resources.ResourceManager("ePUBTools.stringcol", _
GetType(frmUS1).Assembly)


    Public Sub New()
        MyBase.New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        InitializeComponent()
        btnSelectAll.Text = RM.GetString("btnStyleSelectAll")
        btnStyle.Text = RM.GetString("btnStyleSelect")
        Me.Text = RM.GetString("US1title")
        lblstylesinuse.Text = RM.GetString("StylesinUse")
    End Sub


    Private Sub US1_Startup() Handles MyBase.Load

        'Center window
        Dim screenBounds As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.Top = screenBounds.Top + CInt((screenBounds.Height / 2) - (Me.Height / 2))
        Me.Left = screenBounds.Left + CInt((screenBounds.Width / 2) - (Me.Width / 2))

    End Sub

    'Fill stylesinuse and StyleSelect variables
    Private Sub btnStyle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStyle.Click
        For i As Integer = 0 To clbStyles.Items.Count - 1
            Select Case clbStyles.GetItemCheckState(i)
                ' Indeterminate items also count as selected here, not only checked ones.
                Case Is <> CheckState.Unchecked

                    styles.DistinctStyles.Add(clbStyles.Items(i))

                    ' Raw names go to htmlclean.Fontstylelist, while normalized names go to
                    ' htmlclean.stylelist below.
                    htmlclean.Fontstylelist.Add(clbStyles.Items(i))
                    htmlclean.Fontstylelist.Add(clbStyles.Items(i) & "CxSpFirst")
                    htmlclean.Fontstylelist.Add(clbStyles.Items(i) & "CxSpMiddle")
                    htmlclean.Fontstylelist.Add(clbStyles.Items(i) & "CxSpLast")
                    ' The list item itself is overwritten with its normalized text, so the box
                    ' then shows "MyStyle2" for "My Style_2". htmlclean.stylelist receives
                    ' "MyStyle2" plus its three CxSp variants.
                    clbStyles.Items(i) = Replace(clbStyles.Items(i), "_", "")
                    clbStyles.Items(i) = Replace(clbStyles.Items(i), " ", "")
                    clbStyles.Items(i) = Replace(clbStyles.Items(i), "(", "")
                    clbStyles.Items(i) = Replace(clbStyles.Items(i), ")", "")
                    htmlclean.stylelist.Add(clbStyles.Items(i))
                    htmlclean.stylelist.Add(clbStyles.Items(i) & "CxSpFirst")
                    htmlclean.stylelist.Add(clbStyles.Items(i) & "CxSpMiddle")
                    htmlclean.stylelist.Add(clbStyles.Items(i) & "CxSpLast")

            End Select
        Next

        ' Set even when nothing is checked. The button is then disabled, so a second click before
        ' the form closes adds nothing again.
        htmlclean.StyleSelect = True
        btnStyle.Enabled = False

    End Sub

    ''' <summary>
    ''' Lists the custom styles in use in the document.
    ''' </summary>
    Public Sub fill()
        ' NameLocal is the style name as Word displays it in its interface language.
        For Each stijl As Microsoft.Office.Interop.Word.Style In Helper.worddoc.Styles
            If stijl.InUse And Not stijl.BuiltIn Then clbStyles.Items.Add(stijl.NameLocal)
        Next
    End Sub

    'Select All styles
    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        If selectall = True Then
            For i As Integer = 0 To clbStyles.Items.Count - 1
                clbStyles.SetItemChecked(i, True)
            Next
            ' The button now offers to clear the checks, matching the toggled state.
            btnSelectAll.Text = RM.GetString("btnStyleSelectNone")
            selectall = False
        Else
            For i As Integer = 0 To clbStyles.Items.Count - 1
                clbStyles.SetItemChecked(i, False)
            Next
            btnSelectAll.Text = RM.GetString("btnStyleSelectAll")
            selectall = True
        End If

    End Sub


End Class
