Imports ePUBTools

''' <summary>
''' These tests share the one Word instance and loaded add-in of the AddIn collection, so they run
''' one after another against the same ribbon.
''' </summary>
<Collection("AddIn")>
Public Class AnalysisTests
    Public Sub New(fixture As AddInFixture)
    End Sub

    <Fact>
    Public Sub Analysis_reports_the_counts_of_the_document()
        ' Closing everything first leaves the opened book as the only document, so the report that
        ' the analysis opens is the last one in the collection.
        AddInFixture.CloseAll()
        ' The 27 words trace as Chapter 1 (2), the quoted line (5), He sat down at the table, (6),
        ' and waited for the software update. (6, with soft and ware joined by the soft hyphen),
        ' Chapter 2 (2), First and Second (2), Left Right (2) and The end. (2). The unclosed
        ' opening quote is the one broken double quote, and the two empty paragraphs in a row make
        ' the one double return.
        Dim file = HtmlTests.SaveDocx(HtmlTests.P("Heading1", "Chapter 1") &
            HtmlTests.P("Normal", ChrW(&H201C) & "Hello," & ChrW(&H201D) & " she said. " & ChrW(&H201C) & "Come here.", "<w:r><w:footnoteReference w:id=""1""/></w:r>") &
            HtmlTests.P("Normal", "He sat down at the table,") &
            HtmlTests.P("Normal", "and waited for the soft", "<w:r><w:softHyphen/><w:t>ware</w:t><w:tab/><w:t>update.</w:t></w:r>") &
            HtmlTests.P("Normal") & HtmlTests.P("Normal") &
            HtmlTests.P("Heading1", "Chapter 2") & HtmlTests.P("ListParagraph", "First") & HtmlTests.P("ListParagraph", "Second") &
            "<w:tbl><w:tr><w:tc>" & HtmlTests.P("Normal", "Left") & "</w:tc><w:tc>" & HtmlTests.P("Normal", "Right") & "</w:tc></w:tr></w:tbl>" &
            HtmlTests.P("Normal", HtmlTests.Picture) & HtmlTests.P("Normal", "The end."))
        AddInFixture.App.Documents.Open(file)
        ' The analysis opens two windows, answered Yes and then OK in the order they come to the
        ' front.
        Using New DialogDriver("Yes", "OK")
            AddInFixture.Ribbon.btnAnalysis.PerformClick()
        End Using
        ' Splitting on the carriage return gives one entry per report paragraph, and
        ' Assert.Contains matches each entry whole.
        Dim report = AddInFixture.App.Documents(AddInFixture.App.Documents.Count).Content.Text.Split(vbCr(0))
        ' Two empty paragraphs and the end-of-row mark are empty; the broken paragraph is "table,¶and".
        For Each line In {"FileName: " & Path.GetFileName(file), "Number of words in this Document: 27", "Number of empty paragraphs: 3", "Number of Tables: 1", "Number of words in Tables: 2",
                          "Number of Footnotes: 1", "Number of soft hyphens in this Document: 1", "Number of broken paragraphs: 1", "Number of styles in this Document: 3",
                          "Styles in this Document: Heading 1/Normal/List Paragraph/", "Number of lists in this document: ordered (0) and unordered (1)",
                          "Number of shapes (e.g. images) in this document: 1", "Number of double Carriage Returns (possible scene break): 1", "Number of tab characters: 1",
                          "Estimated number of chapters (paragraphs in Heading 1): 2", "Estimated number of chapters (paragraphs starting with Chapter): 2",
                          "Number of broken double quotes (paragraph marks ignored): 1", "Number of broken single quotes (paragraph marks ignored): 0"}
            Assert.Contains(line, report)
        Next
    End Sub

    <Fact>
    Public Sub Check_for_update_tells_another_version_from_the_running_one()
        ' The update address resolves to this machine, where the test serves the version file.
        If Not IO.File.ReadAllText("/etc/hosts").Contains("www.updates.example") Then IO.File.AppendAllText("/etc/hosts", "127.0.0.1 www.updates.example" & vbLf)
        ' The version has three parts, major.minor.build, in the same form as the served version
        ' file.
        Dim running = GetType(ThisAddIn).Assembly.GetName().Version.ToString(3)
        For Each served In {"9.9.9", running}
            Using server As New Net.HttpListener, d As New DialogDriver("OK")
                server.Prefixes.Add("http://www.updates.example:80/")
                server.Start()
                ' Answers one request only, with the version line ended by CRLF, so each round
                ' needs its own listener.
                server.BeginGetContext(Sub(ar)
                                           Dim answer = server.EndGetContext(ar).Response, body = Text.Encoding.UTF8.GetBytes(served & vbCrLf)
                                           answer.OutputStream.Write(body, 0, body.Length)
                                           answer.Close()
                                       End Sub, Nothing)
                AddInFixture.Ribbon.btnVerCheck.PerformClick()
                ' Single fails unless the check shows exactly one message.
                Assert.Equal("ePUBTools: " & If(served = running, "You are using the latest version.", "A new version is available: 9.9.9"), d.Seen.Single())
            End Using
        Next
    End Sub
End Class
