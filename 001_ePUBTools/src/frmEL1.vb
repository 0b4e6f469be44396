''' <summary>
''' Edits a word list stored as a text file with one entry per line. The constructor applies the
''' configured UI culture and then loads the file into the list box, skipping blank lines and
''' duplicates. The add, delete and delete-all buttons change only the list box. The save-and-exit
''' button overwrites the file with the list box contents as UTF-16 and then calls forms.closeEL1.
''' </summary>
Public Class frmEL1
    Private EditFile As String
    Private Woordenlijst As New List(Of String)
    Public Sub New(FileName As String)
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' The culture is set before InitializeComponent runs, so the controls are created under
        ' the chosen UI language.
        If Not ConfigOpt.getString("UILang") = "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ConfigOpt.getString("UILang"))
        End If
        EditFile = FileName
        InitializeComponent()
        load_list()
    End Sub
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        ' Passing False overwrites the file. The list box is written rather than Woordenlijst, so
        ' deletions are saved. An empty list leaves an empty file.
        Dim obj As New System.IO.StreamWriter(EditFile, False, System.Text.Encoding.Unicode)
        If Me.lbWordlist.Items.Count > 0 Then
            For i = 1 To Me.lbWordlist.Items.Count
                obj.WriteLine(Me.lbWordlist.Items(i - 1))
            Next
        End If
        obj.Close()
        forms.closeEL1()
    End Sub
    Private Sub frmEL1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim rm As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmEL1).Assembly)
        ConfigOpt.Initialize(Helper.cfgFileName)
        Me.Location = New Point(ConfigOpt.getInteger("EL1x"), ConfigOpt.getInteger("EL1y"))
        btnExit.Text = rm.GetString("btnSaveExit")
        btnDelete.Text = rm.GetString("btnDelete")
        btnDeleteAll.Text = rm.GetString("btnDeleteAll")
    End Sub
    Public Sub load_list()
        Dim Tijdelijke_variable As String
        lbWordlist.Items.Clear()
        ' A missing file leaves the list empty. The file is created only on save.
        If Not System.IO.File.Exists(EditFile) Then
            MsgBox("File does not exist. Will create new file." & vbCr & EditFile)
        Else
            Dim file As New System.IO.StreamReader(EditFile)
            Tijdelijke_variable = file.ReadLine()
            If Not Tijdelijke_variable = "" Then
                Woordenlijst.Add(Tijdelijke_variable)
            End If
            ' The final ReadLine returns Nothing, which VB treats as equal to "", so it is never
            ' added. For example, the lines "a", "" and "a" give Woordenlijst a, a, and the list
            ' box shows "a" once.
            While Not Tijdelijke_variable Is Nothing
                Tijdelijke_variable = file.ReadLine()
                If Not Tijdelijke_variable = "" Then
                    Woordenlijst.Add(Tijdelijke_variable)
                End If
            End While
            file.Close()

            For Each word In Woordenlijst
                If Not lbWordlist.Items.Contains(word) Then
                    lbWordlist.Items.Add(word)
                End If
            Next
        End If
    End Sub
    Private Sub btnNewWord_Click(sender As System.Object, e As System.EventArgs) Handles btnNewWord.Click
        If tbNewWord.Text.Length > 0 And Not Me.lbWordlist.Items.Contains(tbNewWord.Text) Then
            Me.lbWordlist.Items.Add(tbNewWord.Text)
        End If
    End Sub

    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        ' Selected items are copied first, because removing them while looping over SelectedItems
        ' would change that collection during the loop.
        Dim Selected As New List(Of Object)

        For Each item In lbWordlist.SelectedItems
            Selected.Add(item)
        Next

        For Each selectedItem In Selected
            lbWordlist.Items.Remove(selectedItem)
        Next


    End Sub

    Private Sub btnDeleteAll_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteAll.Click
        ' The file itself stays unchanged until save-and-exit is pressed.
        lbWordlist.Items.Clear()
    End Sub
End Class
