Imports System.IO.Packaging
Imports System.Xml.Linq
Imports ePUBTools
Imports ePUBTools.Dordara.Helpers
Imports Word = Microsoft.Office.Interop.Word

''' <summary>
''' Every class marked with the "AddIn" collection belongs to one xUnit collection, so these tests
''' run one after another rather than in parallel. They share one Word application, its ribbon and
''' the settings file through AddInFixture.
''' </summary>
<Collection("AddIn")>
Public Class HtmlTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this snapshot of the settings
    ''' file is taken before every test and written back by Dispose after it.
    ''' </summary>
    Private ReadOnly savedSettings As String = IO.File.ReadAllText(Helper.cfgFileName)

    Public Sub New(fixture As AddInFixture)
    End Sub

    ' The settings a test changed go back as they were, for the tests after it.
    Public Sub Dispose() Implements IDisposable.Dispose
        IO.File.WriteAllText(Helper.cfgFileName, savedSettings)
        ' Re-reading the restored file is needed as well as rewriting it, because some tests
        ' change settings only in memory through ConfigOpt.SetBool and SetString without storing
        ' them.
        ConfigOpt.Initialize(Helper.cfgFileName)
    End Sub

    Const Rel As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"

    ' A paragraph of runs: each run is "text", "fmt|text" (fmt a run property) or a whole <w:r>.
    Friend Shared Function P(style As String, ParamArray runs() As String) As String
        ' A run string is split on "|": the part before the bar becomes the run properties and the
        ' part after the last bar becomes the text, so text must not contain a bar. For example,
        ' "<w:i/>|very" gives <w:r><w:rPr><w:i/></w:rPr><w:t
        ' xml:space="preserve">very</w:t></w:r>. A plain "He was " gets empty run properties, and
        ' xml:space keeps its trailing space.
        Dim xml = String.Concat(runs.Select(Function(r) If(r.StartsWith("<w:r>"), r,
            "<w:r><w:rPr>" & If(r.Contains("|"), r.Split("|"c)(0), "") & "</w:rPr><w:t xml:space=""preserve"">" & r.Split("|"c).Last() & "</w:t></w:r>")))
        ' A ListParagraph paragraph also gets level 0 of numbering instance 1, which SaveDocx
        ' defines as the bullet list.
        Return "<w:p><w:pPr><w:pStyle w:val=""" & style & """/>" & If(style = "ListParagraph", "<w:numPr><w:ilvl w:val=""0""/><w:numId w:val=""1""/></w:numPr>", "") & "</w:pPr>" & xml & "</w:p>"
    End Function

    ' Saves a .docx from WordprocessingML: the body, its styles (Normal, Heading 1, List Paragraph and the
    ' own style Verse), a bullet list, one footnote and one endnote, and a PNG as relationship rIdPic.
    Friend Shared Function SaveDocx(body As String) As String
        ' The eight hex characters from a new GUID give each test its own file; the export later
        ' writes its HTML and pictures beside it under Home.
        Dim file As String = Path.Combine(AddInFixture.Home, "sample" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".docx")
        Dim ns = "xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main"" xmlns:r=""" & Rel & """ xmlns:m=""http://schemas.openxmlformats.org/officeDocument/2006/math"" " &
                 "xmlns:wp=""http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"" xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"""
        ' The format slots are the style id, an optional default attribute, the display name and
        ' the style's own properties. w:sz is in half-points, so 24 makes Normal 12 pt and 32
        ' makes the heading 16 pt.
        Dim style = "<w:style w:type=""paragraph"" w:styleId=""{0}""{1}><w:name w:val=""{2}""/>{3}</w:style>"
        Dim parts As New Dictionary(Of String, String) From {
            {"document", "<w:document " & ns & "><w:body>" & body & "</w:body></w:document>"},
            {"styles", "<w:styles " & ns & ">" & String.Format(style, "Normal", " w:default=""1""", "Normal", "<w:rPr><w:rFonts w:ascii=""Georgia""/><w:sz w:val=""24""/></w:rPr>") &
                String.Format(style, "Heading1", "", "heading 1", "<w:rPr><w:b/><w:sz w:val=""32""/></w:rPr>") & String.Format(style, "ListParagraph", "", "List Paragraph", "") &
                String.Format(style, "Verse", "", "Verse", "<w:pPr><w:ind w:left=""720""/><w:jc w:val=""center""/></w:pPr>") & "</w:styles>"},
            {"numbering", "<w:numbering " & ns & "><w:abstractNum w:abstractNumId=""0""><w:lvl w:ilvl=""0""><w:numFmt w:val=""bullet""/><w:lvlText w:val=""" & ChrW(&HF0B7) & """/></w:lvl></w:abstractNum><w:num w:numId=""1""><w:abstractNumId w:val=""0""/></w:num></w:numbering>"},
            {"footnotes", "<w:footnotes " & ns & "><w:footnote w:id=""1"">" & P("Normal", "A footnote.") & "</w:footnote></w:footnotes>"},
            {"endnotes", "<w:endnotes " & ns & "><w:endnote w:id=""1"">" & P("Normal", "An endnote.") & "</w:endnote></w:endnotes>"}}
        Using pkg = Package.Open(file, FileMode.Create)
            Dim main As PackagePart = Nothing
            ' The loop depends on the dictionary yielding "document" first, because the first part
            ' becomes the main part with the package-level officeDocument relationship. Every
            ' later key forms both its content type (for example ...wordprocessingml.styles+xml)
            ' and the type of its relationship from the main part.
            For Each kv In parts
                Dim part = pkg.CreatePart(New Uri("/word/" & kv.Key & ".xml", UriKind.Relative), "application/vnd.openxmlformats-officedocument.wordprocessingml." & If(kv.Key = "document", "document.main", kv.Key) & "+xml")
                Using sw As New StreamWriter(part.GetStream())
                    sw.Write(kv.Value)
                End Using
                ' In a one-line If, both statements after Then belong to the first branch, so only
                ' the document part gets the package relationship.
                If main Is Nothing Then main = part : pkg.CreateRelationship(part.Uri, TargetMode.Internal, Rel & "/officeDocument") Else main.CreateRelationship(part.Uri, TargetMode.Internal, Rel & "/" & kv.Key)
            Next
            Dim png = pkg.CreatePart(New Uri("/word/media/image1.png", UriKind.Relative), "image/png")
            ' This 8 by 8 pixel image is what the first export test expects back as width=8
            ' height=8.
            Using bmp As New Drawing.Bitmap(8, 8), s = png.GetStream()
                bmp.Save(s, Drawing.Imaging.ImageFormat.Png)
            End Using
            ' The fixed id rIdPic is the one the Picture run's a:blip refers to, so that run
            ' resolves only in documents saved by this function.
            main.CreateRelationship(png.Uri, TargetMode.Internal, Rel & "/image", "rIdPic")
        End Using
        Return file
    End Function

    ''' <summary>
    ''' cx and cy are in EMU: 76200 / 9525 EMU per pixel at 96 dpi gives 8 pixels, the size of the
    ''' embedded bitmap.
    ''' </summary>
    Friend Shared ReadOnly Picture As String = "<w:r><w:drawing><wp:inline><wp:extent cx=""76200"" cy=""76200""/><wp:docPr id=""1"" name=""Picture 1""/><a:graphic><a:graphicData><a:blip r:embed=""rIdPic""/></a:graphicData></a:graphic></wp:inline></w:drawing></w:r>"

    Private Shared Sub Settings(ParamArray keys() As String)
        ' Starting from the stored file drops unstored in-memory changes left by earlier steps.
        ' Keys come as name, value pairs, so an odd count would index past the array. Store writes
        ' them to the file the add-in reads.
        ConfigOpt.Initialize(Helper.cfgFileName)
        For i = 0 To keys.Length - 1 Step 2
            ConfigOpt.SetString(keys(i), keys(i + 1))
        Next
        ConfigOpt.Store()
    End Sub

    <Fact>
    Public Sub Convert_to_HTML_writes_the_clean_HTML_with_the_kept_style_and_opens_it_read_only()
        ' Closing every document first leaves the exported HTML as the active one, which the
        ' checks at the end rely on.
        AddInFixture.CloseAll()
        ' ownStyles lets chosen styles be kept and remBold off keeps the bold run. The stylesheet
        ' name is expected back in the link element.
        Settings("ownStyles", "True", "remBold", "False", "nameStylesheet", "book.css")
        Dim file = SaveDocx(P("Heading1", "Chapter One") &
            P("Normal", "He was ", "<w:i/>|very", " tired, ", "<w:b/>|bold", " and ", "<w:u w:val=""single""/>|under", " in ", "<w:smallCaps/>|Caps", " at E=mc", "<w:vertAlign w:val=""superscript""/>|2",
              " with H", "<w:vertAlign w:val=""subscript""/>|2", "O.", "<w:r><w:footnoteReference w:id=""1""/></w:r>", " End.", "<w:r><w:endnoteReference w:id=""1""/></w:r>") &
            P("ListParagraph", "First") & P("ListParagraph", "Second") &
            "<w:tbl><w:tr><w:tc>" & P("Normal", "A") & "</w:tc><w:tc>" & P("Normal", "B") & "</w:tc></w:tr></w:tbl>" &
            P("Normal", Picture) & P("Verse", "Roses are red"))
        AddInFixture.App.Documents.Open(file)
        ' The first dialog is answered by ticking Verse in the style list and pressing btnStyle;
        ' the end message after it is answered by OK.
        Using d As New DialogDriver(New Action(Of Form)(Sub(f)
                                                            Dim styles = DialogDriver.FindAll(Of CheckedListBox)(f)(0)
                                                            styles.SetItemChecked(styles.Items.IndexOf("Verse"), True)
                                                            DialogDriver.Press(f, "btnStyle")
                                                        End Sub), "OK")
            d.Modeless.Add("frmUS1")
            AddInFixture.Ribbon.btnExport.PerformClick()
        End Using
        ' The export writes its HTML beside the .docx under the same name, with the .html
        ' extension.
        Dim html = IO.File.ReadAllText(Path.ChangeExtension(file, ".html"))
        ' remUnderline (on by default) drops the underline; small caps become the StyleScaps class.
        For Each part In {"<link href=""book.css""", "<h1>", "He was <i>very</i> tired, <b>bold</b> and under in <span class=scaps>CAPS</span> at E=mc<sup>2</sup> with H<sub>2</sub>O.",
                          "<ul><li>&nbsp; First</li> <li>&nbsp; Second</li></ul>", "<table><tr><td><p>A</p>", "<img width=8 height=8 src=""Images\image001.png"">",
                          "<p class=""Verse""", "<a href=""#_edn1"" name=""_ednref1""", "name=""_edn1"" title="""">[1]</a> A footnote.", "[2]</a> An endnote."}
            ' The footnote is expected under the endnote anchor _edn1 with number [1], and the
            ' endnote after it as [2], so both kinds of note share one numbered list. Each bullet
            ' item is expected as an li that starts with a non-breaking space.
            Assert.Contains(part, html)
        Next
        ' The picture is copied to an Images folder under Home as image001.png, whatever its name
        ' inside the package.
        Assert.True(IO.File.Exists(Path.Combine(AddInFixture.Home, "Images", "image001.png")))
        ' styles here is not the list box from the lambda, which is out of scope, but the member
        ' holding the generated stylesheet. The Verse rule also covers its CxSpFirst, CxSpMiddle
        ' and CxSpLast variants, and its lines are joined with vbCr.
        Assert.Contains("p.Verse, p.VerseCxSpFirst, p.VerseCxSpMiddle, p.VerseCxSpLast {" & vbCr & "margin-left: 2.2em;" & vbCr & "text-align: center;", styles.stylesheet)
        ' After the export, Word shows the HTML file protected for reading only, and the ePUB
        ' button becomes available.
        Assert.Equal(Path.ChangeExtension(file, ".html"), AddInFixture.App.ActiveDocument.FullName)
        Assert.Equal(Word.WdProtectionType.wdAllowOnlyReading, AddInFixture.App.ActiveDocument.ProtectionType)
        Assert.True(AddInFixture.Ribbon.btnEPUB.Enabled)
    End Sub

    ' A document of headings alone has no paragraph for the cleaning steps to work on.
    <Fact>
    Public Sub Convert_to_HTML_writes_a_document_of_headings_only()
        AddInFixture.CloseAll()
        Dim file = SaveDocx(P("Heading1", "Chapter One") & P("Heading1", "Chapter Two"))
        AddInFixture.App.Documents.Open(file)
        ' With no settings changed, only the end message needs an answer.
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.btnExport.PerformClick()
        End Using
        Assert.Contains("<h1>Chapter One</h1>", IO.File.ReadAllText(Path.ChangeExtension(file, ".html")))
    End Sub

    ' Picks the folder in the folder dialog, as a user would, through My Computer from the root.
    Private Shared Sub ChooseFolder(f As Form, folder As String)
        Dim tree = DialogDriver.FindAll(Of TreeView)(f)(0)
        Dim node = tree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "My Computer")
        node.Expand()
        ' The nodes under My Computer are read late-bound as Object to reach their RealPath, which
        ' picks the node for the root "/".
        node = node.Nodes.Cast(Of Object).First(Function(n) n.RealPath = "/")
        ' A folder such as "/home/t/mml" is trimmed of its outer slashes and walked segment by
        ' segment: "home", "t", "mml". Each level is expanded before its children are searched,
        ' and First throws if no child has the segment's text.
        For Each part In folder.Trim("/"c).Split("/"c)
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = part)
        Next
        tree.SelectedNode = node
        DialogDriver.Press(f, "OK")
    End Sub

    <Fact>
    Public Sub Export_MathML_writes_each_equation_as_MathML_or_SVG_and_the_HTML_export_as_SVG_markers()
        AddInFixture.CloseAll()
        Dim file = SaveDocx(P("Normal", "<w:r><w:t>So </w:t></w:r><m:oMath><m:f><m:num><m:r><m:t>a</m:t></m:r></m:num><m:den><m:r><m:t>b</m:t></m:r></m:den></m:f></m:oMath>") &
                            P("Normal", "<w:r><w:t>and </w:t></w:r><m:oMath><m:sSup><m:e><m:r><m:t>x</m:t></m:r></m:e><m:sup><m:r><m:t>2</m:t></m:r></m:sup></m:sSup></m:oMath>"))
        ' Separate mml and svg folders keep the output of the two exports apart, so each can be
        ' checked on its own.
        Dim mml = Directory.CreateDirectory(Path.Combine(AddInFixture.Home, "mml")).FullName, svg = Directory.CreateDirectory(Path.Combine(AddInFixture.Home, "svg")).FullName
        AddInFixture.App.Documents.Open(file)
        For Each run In {Tuple.Create("rbMML", mml), Tuple.Create("rbSVG", svg)}
            ' ChooseEqFolder makes each export ask for a folder, which ChooseFolder answers, and
            ' OK then closes the end message. Settings re-reads the file, so the second pass
            ' replaces the first pass's method.
            Settings("StoreEquationsMethod", run.Item1, "ChooseEqFolder", "True")
            Using New DialogDriver(New Action(Of Form)(Sub(f) ChooseFolder(f, run.Item2)), "OK")
                AddInFixture.Ribbon.btnMathML.PerformClick()
            End Using
        Next
        Dim math As XNamespace = "http://www.w3.org/1998/Math/MathML"
        Assert.Equal(math + "math", XElement.Load(Path.Combine(mml, "Equation001.mml")).Name)
        ' Files are numbered from 001 in document order: the fraction a/b gives mfrac as the first
        ' child of math, and x squared gives msup. The "00" prefix fits only numbers below 10.
        Assert.Equal({"mfrac", "msup"}, {1, 2}.Select(Function(n) XElement.Load(Path.Combine(mml, "Equation00" & n & ".mml")).Elements().First().Name.LocalName))
        Assert.Equal({"Equation001.svg", "Equation002.svg"}, Directory.GetFiles(svg).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        ' Cancelling the folder dialog ends the job: nothing is written (not to the root) and no end message is shown.
        Using d As New DialogDriver("Cancel", "OK")
            AddInFixture.Ribbon.btnMathML.PerformClick()
            ' Only the folder dialog is seen; the spare OK stays unused because no end message
            ' appears.
            Assert.Equal(1, d.Seen.Count)
        End Using
        Assert.Empty(Directory.GetFiles("/", "Equation*"))
        ' This stored setting makes the export below turn each equation into an img pointing at
        ' its SVG in Images.
        Settings("StoreEquationsSVG", "True")
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.btnExport.PerformClick()
        End Using
        Dim html = IO.File.ReadAllText(Path.ChangeExtension(file, ".html"))
        ' The equation inside the paragraph is replaced by the img element, and the text before it
        ' is kept.
        Assert.Contains("<p>So <img src=""Images\Equation001.svg""></p>", html)
        Assert.True(IO.File.Exists(Path.Combine(AddInFixture.Home, "Images", "Equation002.svg")))
    End Sub

    <Fact>
    Public Sub CleanPara_keeps_the_kept_styles_lists_and_centring_and_right_alignment_only_when_set()
        ' stylelist holds the names of the kept styles. Listing VerseCxSpFirst lets that class
        ' through, and it comes out under its base name Verse.
        htmlclean.stylelist.Clear()
        htmlclean.stylelist.AddRange({"Verse", "VerseCxSpFirst"})
        ' SetBool changes only the in-memory setting; Dispose re-reads the file afterwards.
        ConfigOpt.SetBool("RightAlign", False)
        ' Traced through: the CxSpFirst class becomes Verse, and MsoListParagraph becomes
        ' dordaralistitem. MsoNormal is dropped, but its centring is kept without the margin. The
        ' right alignment and the lone margin both go, leaving bare p tags.
        Assert.Equal("<p class=""Verse"">a</p><p class=""dordaralistitem"">1.b</p><p style='text-align: center'>c</p><p>d</p><p>e</p>",
                     HtmlUtility.CleanPara("<p class=VerseCxSpFirst>a</p><p class=MsoListParagraph>1.b</p><p class=MsoNormal style='text-align:center;margin-left:2pt'>c</p><p style='text-align:right'>d</p><p style='margin-left:3pt'>e</p>"))
        ConfigOpt.SetBool("RightAlign", True)
        ' With RightAlign on, the right alignment survives, rewritten with a space after the
        ' colon.
        Assert.Equal("<p style='text-align: right'>d</p>", HtmlUtility.CleanPara("<p style='text-align:right'>d</p>"))
    End Sub

    <Fact>
    Public Sub Convert_tags_makes_tags_an_underline_span_and_upper_case_small_caps_in_the_chosen_class()
        Dim marked = "[dordaraitalic]a[/dordaraitalic] [dordaraunderline]b[/dordaraunderline] [dordarasmallcaps]c &amp; d[/dordarasmallcaps]"
        ' The second argument picks which marker to convert: with "i" the italic marker becomes
        ' <i>, and the underline marker is left as text.
        Assert.StartsWith("<i>a</i> [dordaraunderline]b", HtmlUtility.convert_tags(marked, "i"))
        Assert.Contains("<span style=""text-decoration: underline"">b</span>", HtmlUtility.convert_tags(marked, "u"))
        ConfigOpt.SetBool("chkScaps", True)
        ConfigOpt.SetString("StyleScaps", "sc")
        ' With chkScaps on, small caps become a span of the StyleScaps class with the text
        ' upper-cased, while the entity &amp; stays intact. With it off, only the upper-cased text
        ' is left.
        Assert.EndsWith("<span class=sc>C &amp; D</span>", HtmlUtility.convert_tags(marked, "sc"))
        ConfigOpt.SetBool("chkScaps", False)
        Assert.EndsWith(" C &amp; D", HtmlUtility.convert_tags(marked, "sc"))
    End Sub

    <Fact>
    Public Sub Fix_formatting_closes_and_reopens_a_marker_at_each_paragraph_end()
        htmlclean.htmldocument = "<p>[dordaraitalic]one</p>" & vbCrLf & "<p>two[/dordaraitalic] three</p>"
        ' fix_formatting works in place on the shared htmlclean.htmldocument. The italic marker
        ' opened in the first paragraph is closed before its </p> and opened again at the start of
        ' the second, so each paragraph carries balanced markers.
        HtmlUtility.fix_formatting()
        Assert.Equal("<p>[dordaraitalic]one[/dordaraitalic]</p>" & vbCrLf & "<p>[dordaraitalic]two[/dordaraitalic] three</p>", htmlclean.htmldocument)
    End Sub

    <Fact>
    Public Sub Convert_to_HTML_keeps_a_footnote_with_a_superscript_reference()
        AddInFixture.CloseAll()
        ' Unlike the plain reference in the first test, this reference run has its own superscript
        ' property; the note anchor must still be produced.
        Dim file = SaveDocx(P("Normal", "Said.", "<w:r><w:rPr><w:vertAlign w:val=""superscript""/></w:rPr><w:footnoteReference w:id=""1""/></w:r>", " Then."))
        AddInFixture.App.Documents.Open(file)
        Using New DialogDriver("OK")
            AddInFixture.Ribbon.btnExport.PerformClick()
        End Using
        Dim html = IO.File.ReadAllText(Path.ChangeExtension(file, ".html"))
        Assert.Contains("<a href=""#_edn1"" name=""_ednref1""", html)
        Assert.Contains("[1]</a> A footnote.", html)
    End Sub
End Class
