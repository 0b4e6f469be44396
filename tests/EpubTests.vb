Imports System.IO.Compression
Imports System.Text.RegularExpressions
Imports ePUBTools

<Collection("AddIn")>
Public Class EpubTests
    Implements IDisposable
    ''' <summary>
    ''' Read when each test instance is built, so that Dispose can put the settings file back as it
    ''' was before the test changed it.
    ''' </summary>
    Private ReadOnly savedSettings As String = File.ReadAllText(Helper.cfgFileName)

    Public Sub New(fixture As AddInFixture)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AddInFixture.CloseAll()
        File.WriteAllText(Helper.cfgFileName, savedSettings)
        ' Reloading makes ConfigOpt's copy match the restored file again.
        ConfigOpt.Initialize(Helper.cfgFileName)
    End Sub

    ' Converts a book of two chapters, a [chbreak] paragraph (the default SplitMarker) inside the first and a picture in the
    ' second, to HTML through the ribbon; returns the .epub that Generate ePUB will write.
    Private Shared Function ConvertBook(ParamArray settings() As String) As String
        AddInFixture.CloseAll()
        ConfigOpt.Initialize(Helper.cfgFileName)
        ' Settings come as key, value pairs: (OpenePUB, False) sets OpenePUB to False. An odd
        ' count runs past the end of the array.
        For i = 0 To settings.Length - 1 Step 2
            ConfigOpt.SetString(settings(i), settings(i + 1))
        Next
        ConfigOpt.Store()
        Dim docx = HtmlTests.SaveDocx(HtmlTests.P("Heading1", "One") & HtmlTests.P("Normal", "First.") & HtmlTests.P("Normal", "[chbreak]") &
                                      HtmlTests.P("Normal", "More.") & HtmlTests.P("Heading1", "Two") & HtmlTests.P("Normal", HtmlTests.Picture))
        AddInFixture.App.Documents.Open(docx)
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.btnExport.PerformClick()
        End Using
        Return Path.ChangeExtension(docx, ".epub")
    End Function

    ' Generate ePUB with the form worked by fill; the later message boxes answered in turn.
    Private Shared Function Generate(fill As Action(Of frmCE1), ParamArray answers() As String) As List(Of String)
        ' The first answer hands fill to the form's message loop with BeginInvoke. The driver's
        ' tick returns first, and the message boxes that fill opens are answered on later ticks by
        ' the remaining strings.
        Using d As New DialogDriver(New Object() {New Action(Of Form)(Sub(f) f.BeginInvoke(Sub() fill(CType(f, frmCE1))))}.Concat(answers).ToArray())
            AddInFixture.Ribbon.btnEPUB.PerformClick()
            ' Seen holds the title and text of each answered window in order, with the frmCE1 form
            ' first.
            Return d.Seen
        End Using
    End Function

    Private Shared Function Entry(zip As ZipArchive, name As String) As String
        Using r As New StreamReader(zip.GetEntry(name).Open())
            Return r.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub Generate_ePUB_refuses_an_empty_title_and_writes_the_book_with_its_chapters_picture_and_cover()
        Dim epub = ConvertBook("OpenePUB", "False")
        Dim cover = Path.Combine(AddInFixture.Home, "cover.png")
        ' A 6 by 9 pixel PNG serves as the cover image.
        Using bmp As New Drawing.Bitmap(6, 9)
            bmp.Save(cover, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' The first press of Generate, with an empty title, draws the refusal; that is seen(1),
        ' and it takes the first OK. The second press writes the book, and its message takes the
        ' second OK.
        Dim seen = Generate(Sub(f)
                                f.tbAuthor.Text = "Ann Writer"
                                f.pbCover.ImageLocation = cover
                                f.tbTitle.Text = ""
                                f.btnGenerate.PerformClick()
                                f.tbTitle.Text = "The Book"
                                f.btnGenerate.PerformClick()
                            End Sub, "OK", "OK")
        Assert.Contains("Enter at least a title and an author.", seen(1))
        Dim bytes = File.ReadAllBytes(epub)
        ' The first local header: method 0 (stored), name "mimetype".
        Assert.Equal("0 mimetype", BitConverter.ToUInt16(bytes, 8) & " " & Text.Encoding.ASCII.GetString(bytes, 30, 8))
        Using zip As New ZipArchive(New MemoryStream(bytes))
            Dim opf = Entry(zip, "OEBPS/content.opf"), ncx = Entry(zip, "OEBPS/toc.ncx")
            For Each part In {"<dc:title>The Book</dc:title>", ">Ann Writer</dc:creator>", "href=""Text/chapter001.xhtml""", "href=""Text/chapter002.xhtml""", "href=""Images/image001.png""", "href=""Images/cover.png""", "href=""Text/cover.xhtml"""}
                Assert.Contains(part, opf)
            Next
            ' Each heading becomes a nav point whose anchor, toc1 or toc2, sits in its own chapter
            ' file.
            Assert.Contains("<text>One</text></navLabel><content src=""Text/chapter001.xhtml#toc1""", ncx)
            Assert.Contains("<text>Two</text></navLabel><content src=""Text/chapter002.xhtml#toc2""", ncx)
            Assert.Contains(" src=""../Images/image001.png"" alt="""" />", Entry(zip, "OEBPS/Text/chapter002.xhtml"))
        End Using
    End Sub

    <Fact>
    Public Sub Split_settings_give_a_file_per_heading_per_marker_or_one_file()
        Dim epub = ConvertBook("OpenePUB", "False", "CloseWord", "False")
        ' Each run names the one split setting to turn on, then the expected h1 and p texts of
        ' chapter001 and chapter002. The [chbreak] paragraph never appears, and the picture
        ' paragraph gives the empty last item. With NoSplit, chapter002 is absent, which reads as
        ' an empty string.
        For Each run In {Tuple.Create("ChapterSplit", "One|First.|More.", "Two|"),
                         Tuple.Create("MarkerSplit", "One|First.", "More.|Two|"),
                         Tuple.Create("NoSplit", "One|First.|More.|Two|", "")}
            ConfigOpt.Initialize(Helper.cfgFileName)
            For Each key In {"ChapterSplit", "MarkerSplit", "NoSplit"}
                ' Exactly one of the three split settings is true in each run.
                ConfigOpt.SetBool(key, key = run.Item1)
            Next
            ConfigOpt.Store()
            Generate(Sub(f)
                         f.tbTitle.Text = "The Book"
                         f.tbAuthor.Text = "Ann Writer"
                         f.btnGenerate.PerformClick()
                     End Sub, "Yes", "OK")
            Using zip = New ZipArchive(File.OpenRead(epub))
                ' Joins the text of each h1 and p element, with inner tags stripped and trimmed.
                ' ChapterSplit's second file thus reads Two and then the empty picture paragraph:
                ' Two|.
                Dim body = Function(name As String) If(zip.GetEntry(name) Is Nothing, "",
                    String.Join("|", Regex.Matches(Entry(zip, name), "<(h1|p)[^>]*>(.*?)</\1>").Cast(Of Match).Select(Function(m) Regex.Replace(m.Groups(2).Value, "<[^>]+>", "").Trim)))
                Assert.Equal({run.Item2, run.Item3}, {body("OEBPS/Text/chapter001.xhtml"), body("OEBPS/Text/chapter002.xhtml")})
            End Using
        Next
    End Sub
End Class
