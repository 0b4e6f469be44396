Imports ePUBTools
Imports genePUB
Imports HtmlAgilityPack
Imports Word = Microsoft.Office.Interop.Word

<Collection("AddIn")>
Public Class ImportTests
    Public Sub New(fixture As AddInFixture)
    End Sub

    ' An ePUB of the OPF version given: three chapters in numbered files beside the OPF, one name the end of
    ' another (the spine puts 12's file last although the manifest lists it first), sharing a stylesheet, a
    ' picture, and a note link from 1 into 12.
    Private Shared Function MakeEpub(version As String) As String
        ' "2.0" gives Book20.epub, and the import test checks that no Book20 folder is left in the
        ' temp directory.
        Dim file = Path.Combine(AddInFixture.Home, "Book" & version.Replace(".", "") & ".epub")
        ' Each chapter page is this XHTML template with its body in {0}; the stylesheet link is
        ' relative to OEBPS/Text.
        Dim page = "<?xml version=""1.0"" encoding=""utf-8""?><html xmlns=""http://www.w3.org/1999/xhtml""><head><title>t</title><link href=""../Styles/style.css"" rel=""stylesheet"" type=""text/css""/></head><body>{0}</body></html>"
        ' mimetype is the first entry and every entry is stored uncompressed, which is how the
        ' ePUB container format expects mimetype to be written.
        Dim parts As New Dictionary(Of String, String) From {
            {"mimetype", "application/epub+zip"},
            {"OEBPS/Text/content.opf", "<?xml version=""1.0""?><package xmlns=""http://www.idpf.org/2007/opf"" version=""" & version & """><metadata xmlns:dc=""http://purl.org/dc/elements/1.1/"" xmlns:opf=""http://www.idpf.org/2007/opf"">" &
                "<dc:title>The Book</dc:title><dc:creator opf:role=""aut"">Ann Writer</dc:creator><dc:description>A short book.</dc:description><dc:subject>Fiction</dc:subject></metadata><manifest>" &
                "<item id=""c3"" href=""12.xhtml"" media-type=""application/xhtml+xml""/><item id=""c1"" href=""1.xhtml"" media-type=""application/xhtml+xml""/><item id=""c2"" href=""2.xhtml"" media-type=""application/xhtml+xml""/>" &
                "</manifest><spine><itemref idref=""c1""/><itemref idref=""c2""/><itemref idref=""c3""/></spine></package>"},
            {"OEBPS/Styles/style.css", ".it { font-style: italic }" & vbLf & "h1 {text-align: center}"},
            {"OEBPS/Text/1.xhtml", String.Format(page, "<h1>One</h1><p>He was <span class=""it"">very</span> tired.<a href=""../Text/12.xhtml#n1"">1</a></p>")},
            {"OEBPS/Text/2.xhtml", String.Format(page, "<h1>Two</h1><p class=""it"">A slanted line.</p><p><img src=""../Images/pic.png"" alt=""""/></p>")},
            {"OEBPS/Text/12.xhtml", String.Format(page, "<h1>Notes</h1><p id=""n1"">The note.</p>")}}
        Dim zip = ZipStorer.Create(file, "")
        For Each kv In parts
            zip.AddStream(ZipStorer.Compression.Store, kv.Key, New MemoryStream(Text.Encoding.UTF8.GetBytes(kv.Value)), Date.Now, "")
        Next
        Using bmp As New Drawing.Bitmap(4, 4), png As New MemoryStream
            bmp.Save(png, Drawing.Imaging.ImageFormat.Png)
            ' Saving leaves the stream at its end, so it is rewound before AddStream reads from
            ' it.
            png.Position = 0
            zip.AddStream(ZipStorer.Compression.Store, "OEBPS/Images/pic.png", png, Date.Now, "")
        End Using
        zip.Close()
        Return file
    End Function

    <Fact>
    Public Sub Import_ePUB_inserts_the_spine_with_its_CSS_picture_and_properties_and_saves_the_docx()
        AddInFixture.CloseAll()
        Dim docx = Path.Combine(AddInFixture.Home, "Imported.docx")
        ' The driver answers the open dialog with the ePUB, the notes message with OK, and the
        ' save dialog with the .docx path. Seen(1) is the notes message.
        Using d As New DialogDriver(DialogDriver.FileName(MakeEpub("2.0")), "OK", DialogDriver.FileName(docx))
            AddInFixture.Ribbon.btnOpenePUB.PerformClick()
            Assert.Contains("The ePUB contains notes.", d.Seen(1))
        End Using
        Assert.False(Directory.Exists(Path.Combine(Path.GetTempPath(), "Book20")))
        Using pkg = Packaging.Package.Open(docx, FileMode.Open, FileAccess.Read)
            ' A part under /word/media/ shows that the picture was embedded rather than linked.
            Assert.Contains(pkg.GetParts(), Function(p) p.Uri.ToString.StartsWith("/word/media/"))
        End Using
        AddInFixture.CloseAll()
        Dim doc = AddInFixture.App.Documents.Open(docx)
        ' Paragraph marks are shown as "|". The three files come in spine order, the picture
        ' paragraph holds the single character ChrW(1), and the text ends with an empty paragraph.
        Assert.Equal("One|He was very tired.1|Two|A slanted line.|" & ChrW(1) & "|Notes|The note.||", doc.Content.Text.Replace(vbCr, "|"))
        Assert.Equal("Heading 1", doc.Paragraphs(1).Style.NameLocal)
        ' Word reports True as -1. Paragraph 4 took class it from its p, offsets 11 to 15 are
        ' "very" from the span, and offsets 4 to 10, "He was ", stay upright.
        Assert.Equal({-1, -1, 0}, {doc.Paragraphs(4).Range.Font.Italic, doc.Range(11, 15).Font.Italic, doc.Range(4, 10).Font.Italic})
        Assert.Equal(1, doc.InlineShapes.Count)
        ' The link from one file to 12.xhtml#n1 becomes an internal link to n1 with no address,
        ' since all chapters now sit in one document.
        Assert.Equal("n1", doc.Hyperlinks(1).SubAddress)
        Assert.Equal("", doc.Hyperlinks(1).Address)
        Dim props = doc.BuiltInDocumentProperties
        ' dc:title, dc:creator, dc:description and dc:subject land in Title, Author, Comments and
        ' Subject.
        Assert.Equal("The Book|Ann Writer|A short book.|Fiction", String.Join("|", {"Title", "Author", "Comments", "Subject"}.Select(Function(k) props(k).Value)))
        AddInFixture.CloseAll()
    End Sub

    <Fact>
    Public Sub Import_refuses_an_ePUB_3_and_a_file_that_is_not_an_ePUB()
        AddInFixture.CloseAll()
        Dim other = Path.Combine(AddInFixture.Home, "Book.txt")
        File.WriteAllText(other, "text")
        ' Two imports run under one driver. Seen(0) and Seen(2) are the open dialogs, Seen(1) is
        ' the version refusal and Seen(3) is the not-an-ePUB message, each closed by OK. Neither
        ' import leaves a document open.
        Using d As New DialogDriver(DialogDriver.FileName(MakeEpub("3.0")), "OK", DialogDriver.FileName(other), "OK")
            AddInFixture.Ribbon.btnOpenePUB.PerformClick()
            AddInFixture.Ribbon.btnOpenePUB.PerformClick()
            Assert.Contains("Only ePUB 2 files can be imported.", d.Seen(1))
            Assert.Contains("This file cannot be opened as an ePUB.", d.Seen(3))
        End Using
        Assert.Equal(0, AddInFixture.App.Documents.Count)
    End Sub

    <Fact>
    Public Sub Css2xpath_selects_by_type_class_id_attribute_and_combinator()
        Dim html As New HtmlDocument
        html.LoadHtml("<div id=""a""><p class=""x y"">1</p><span><p lang=""en-GB"">2</p></span></div><p class=""y"" title=""t"">3</p><h1>4</h1><p>5</p>")
        ' pick concatenates the inner text of the nodes that the translated XPath selects, so each
        ' expected string lists the matches in document order.
        Dim pick = Function(css As String) String.Concat(html.DocumentNode.SelectNodes(DordaraCSS.css2xpath.Transform(css)).Select(Function(n) n.InnerText))
        ' The type selector matches regardless of case, giving all four p elements.
        Assert.Equal("1235", pick("P"))
        Assert.Equal("13", pick(".y"))
        Assert.Equal("1", pick("p.x.y"))
        ' A descendant combinator matches at any depth (1 and 2), while > takes only the direct
        ' child (1). Further down, :first-child matches the first p of the div and the first p of
        ' the span.
        Assert.Equal("12", pick("#a p"))
        Assert.Equal("1", pick("div > p"))
        ' |= matches "en" or a value starting with "en-", here en-GB.
        Assert.Equal("2", pick("[lang|=en]"))
        Assert.Equal("3", pick("p[title='t']"))
        Assert.Equal("5", pick("h1 + p"))
        Assert.Equal("12", pick("p:first-child"))
        ' HtmlAgilityPack's SelectNodes returns Nothing when no node matches, so :hover becomes an
        ' XPath that matches nothing. :first-line is left in the output.
        Assert.Null(html.DocumentNode.SelectNodes(DordaraCSS.css2xpath.Transform("p:hover")))
        Assert.Contains(":first-line", DordaraCSS.css2xpath.Transform("p:first-line"))
    End Sub
End Class
