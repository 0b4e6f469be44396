Imports System.IO
Imports System.Security
Imports System.Text
Imports System.Text.RegularExpressions
Imports genePUB
Imports Dordara.TDialog
Imports Dordara.TorviZo

''' <summary>
''' Collects the book's metadata and turns the cleaned HTML into an ePUB. create_epub writes each
''' part into a temporary folder through add_file, which records it in files. The manifest, the
''' spine and the zip are then built from that list, so the order of the add_file calls is also the
''' order of the spine and of the archive.
''' </summary>
Public Class frmCE1
    Private RM As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
    ''' <summary>
    ''' create_epub sets this to a fresh random folder under the temp path. add_file combines every
    ''' name with it, so it must be set before the first add_file. The folder is deleted once the
    ''' zip is closed.
    ''' </summary>
    Private tempdir As String
    ''' <summary>
    ''' Every file of the ePUB, relative to its root with "/", in the order written. mimetype comes
    ''' first, so it is also the first entry of the zip.
    ''' </summary>
    Private files As New List(Of String)
    ''' <summary>
    ''' Filled while the chapters are written, with one entry per plain heading; its order gives the
    ''' ids toc1, toc2… and the playOrder in toc.ncx.
    ''' </summary>
    Private toc As New List(Of TOCItem)

    ''' <summary>
    ''' A UILang other than "default" becomes the thread's UI culture here, ahead of
    ''' InitializeComponent, so the designer texts and every later RM.GetString use that language.
    ''' </summary>
    Public Sub New()
        ConfigOpt.Initialize(Helper.cfgFileName)
        If ConfigOpt.GetString("UILang") <> "default" Then
            System.Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(ConfigOpt.GetString("UILang"))
        End If
        InitializeComponent()
    End Sub

    Private Sub frmCE1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = RM.GetString("ePUBgen")
        lblTitle.Text = RM.GetString("lblTitle")
        lblAuthor.Text = RM.GetString("lblAuthor")
        lblFileAs.Text = RM.GetString("lblFileAs")
        lblSeries.Text = RM.GetString("lblSeries")
        lblSubject.Text = RM.GetString("lblSubject")
        lblDesc.Text = RM.GetString("lblDesc")
        lblFileName.Text = RM.GetString("lblFileName")
        btnCover.Text = RM.GetString("btnCover")
        btnGenerate.Text = RM.GetString("btnGenerate")
        ' With PreFill the fields start from the values held by htmlclean, and FileAs starts as
        ' the author as well.
        If ConfigOpt.GetBool("PreFill") Then
            tbTitle.Text = htmlclean.WordTitle
            tbAuthor.Text = htmlclean.WordAuthor
            tbFileAs.Text = htmlclean.WordAuthor
            tbSubject.Text = htmlclean.WordSubject
            tbDesc.Text = htmlclean.WordDesc
        End If
        tbFileName.Text = SuggestName()
    End Sub

    ''' <summary>
    ''' filenamesuggest: 0 the document's name, 1 "Author - Title", 2 "Title - Author".
    ''' </summary>
    Private Function SuggestName() As String
        Select Case ConfigOpt.GetInteger("filenamesuggest")
            Case 1
                Return tbAuthor.Text & " - " & tbTitle.Text
            Case 2
                Return tbTitle.Text & " - " & tbAuthor.Text
            Case Else
                Return Path.GetFileNameWithoutExtension(htmlclean.epubname)
        End Select
    End Function

    ''' <summary>
    ''' Any edit of the title or the author recomputes the suggestion, so a name typed into
    ''' tbFileName is replaced; in mode 0 it goes back to the document's name.
    ''' </summary>
    Private Sub tbTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTitle.TextChanged, tbAuthor.TextChanged
        tbFileName.Text = SuggestName()
    End Sub

    ''' <summary>
    ''' The picture box holds the chosen cover: its ImageLocation is the file the ePUB gets.
    ''' </summary>
    Private Sub btnCover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCover.Click
        Dim fd As OpenFileDialog = New OpenFileDialog()
        fd.Filter = "Images (*.jpg;*.jpeg;*.png;*.gif)|*.jpg;*.jpeg;*.png;*.gif"
        fd.CheckFileExists = True
        ' Cancel keeps the previous cover. Until a file is chosen, the checks against "" below
        ' treat ImageLocation as "no cover", because VB compares Nothing as equal to "".
        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then pbCover.ImageLocation = fd.FileName
        fd.Dispose()
    End Sub

    Private Sub btnGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerate.Click
        ' Title and author must hold more than blanks; if either is missing, the run stops before
        ' anything is written.
        If tbTitle.Text.Trim = "" Or tbAuthor.Text.Trim = "" Then
            TDialog.Show(RM.GetString("metaincomplete"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' A series needs a number that IsNumeric accepts, because tbSeriesNumber goes, only
        ' trimmed, into the series_index meta. Without a series the number is ignored.
        If tbSeries.Text.Trim <> "" And Not IsNumeric(tbSeriesNumber.Text) Then
            TDialog.Show(RM.GetString("noserienum"), RM.GetString("ErrorTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If pbCover.ImageLocation = "" Then
            ' Answering No returns to the form; Yes builds the book without a cover page, cover
            ' image or cover entries.
            If TDialog.Show(RM.GetString("nocover") & vbCrLf & RM.GetString("nocover2"), RM.GetString("warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.No Then Exit Sub
        End If
        create_epub()
        forms.closeCE1()
    End Sub

    Private Sub create_epub()
        ' There are three template pairs: the ePUB 3 pair, or for ePUB 2 the pair picked by
        ' doctype. Both templates take {title}; the page also takes {body}, and the cover takes
        ' {cover} and {alt}.
        Dim epub3 As Boolean = ConfigOpt.GetBool("ePUB3")
        ' The title is escaped once for XML (& becomes &amp;, < becomes &lt;, and so on) and
        ' reused in the pages, toc.ncx, nav and the OPF.
        Dim title As String = SecurityElement.Escape(tbTitle.Text)
        Dim folder As String = If(ConfigOpt.GetBool("PrefOutputDirBool"), ConfigOpt.GetString("PrefOutputDir"), htmlclean.docpath)
        ' Invalid file name characters become "_" by splitting on them and joining the pieces:
        ' "Author: Title?" gives "Author_ Title_.epub".
        Dim epubfile As String = Path.Combine(folder, String.Join("_", tbFileName.Text.Split(Path.GetInvalidFileNameChars())) & ".epub")
        Dim pagetemplate As Byte(), covertemplate As Byte()
        If epub3 Then
            pagetemplate = My.Resources.page_epub3
            covertemplate = My.Resources.cover_epub3
        ElseIf ConfigOpt.GetBool("doctype") Then
            pagetemplate = My.Resources.page
            covertemplate = My.Resources.cover
        Else
            pagetemplate = My.Resources.page_nodoctype
            covertemplate = My.Resources.cover_nodoctype
        End If
        Dim page As String = Encoding.UTF8.GetString(pagetemplate).Replace("{title}", title)

        callPB1()
        LogAppEvent("Create ePUB structure.", True)
        ' The progress window moves in steps of 20, from 0 here to 100 after the zip.
        updPB1(RM.GetString("ePUBStep1"), 0)
        tempdir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' mimetype is the first entry of files, so it is the first entry of the zip and is stored
        ' uncompressed there. WriteAllText writes UTF-8 without a byte order mark, so the file
        ' holds exactly this text.
        File.WriteAllText(add_file("mimetype"), "application/epub+zip")
        ' The container names OEBPS/content.opf, which is written last, after every file it has to
        ' list.
        File.WriteAllText(add_file("META-INF/container.xml"), "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & _
            "<container version=""1.0"" xmlns=""urn:oasis:names:tc:opendocument:xmlns:container""><rootfiles><rootfile full-path=""OEBPS/content.opf"" media-type=""application/oebps-package+xml"" /></rootfiles></container>")

        LogAppEvent("Process HTML for ePUB.", True)
        updPB1(RM.GetString("ePUBStep2"), 20)
        If pbCover.ImageLocation <> "" Then
            ' The cover page is added before any chapter, so it comes first in the spine. The
            ' image name, cover plus the lower-cased extension, must match the copy made later and
            ' the OPF's cover meta.
            File.WriteAllText(add_file("OEBPS/Text/cover.xhtml"), Encoding.UTF8.GetString(covertemplate).Replace("{title}", title).Replace("{cover}", "../Images/cover" & Path.GetExtension(pbCover.ImageLocation).ToLower) _
                .Replace("{alt}", SecurityElement.Escape(tbTitle.Text & " " & RM.GetString("by") & " " & tbAuthor.Text)))
        End If
        ' Only the inside of a literal <body> tag is kept; a body tag with attributes, or no body
        ' tag at all, leaves html empty.
        Dim html As String = Regex.Match(File.ReadAllText(htmlclean.filename_html), "<body>(.*)</body>", RegexOptions.Singleline).Groups(1).Value.Trim

        ' Equations left as [svg: …] markers by af become pictures; with ePUB 3 and MathML every
        ' equation picture becomes its MathML from Equationlist.
        Dim pictures As New List(Of String)(htmlclean.imglist)
        ' Every [svg: path] marker adds its path to pictures and is replaced, together with any
        ' identical marker, by an img tag for that path.
        For Each m As Match In Regex.Matches(html, "\[svg:\s*(.*?)\s*\]")
            pictures.Add(m.Groups(1).Value)
            html = html.Replace(m.Value, "<img src=""" & m.Groups(1).Value & """ />")
        Next
        html = Dordara.Helpers.HtmlUtility.adapt_images(html)
        ' Attribute values quoted, as Word leaves some bare (width=40).
        html = Regex.Replace(html, "<[^>]+>", Function(m As Match) Regex.Replace(m.Value, "(\s[\w:-]+)=([^\s""'>]+)", "$1=""$2"""))
        If epub3 And ConfigOpt.GetBool("MathML") Then
            ' Only img tags that point at ../Images/EquationN.svg, with a key EquationN in
            ' Equationlist, are swapped. A math tag without xmlns gets the MathML namespace; one
            ' that already has it is left as it is.
            For Each m As Match In Regex.Matches(html, "<img[^>]*src=""\.\./Images/(Equation\d+)\.svg""[^>]*>")
                If htmlclean.Equationlist.ContainsKey(m.Groups(1).Value) Then html = html.Replace(m.Value, Regex.Replace(htmlclean.Equationlist(m.Groups(1).Value), "<math(?![^>]*xmlns=)", "<math xmlns=""http://www.w3.org/1998/Math/MathML"""))
            Next
        End If
        ' Without WhiteLine, empty paragraphs and the whitespace after them are removed: "<p
        ' class=x>&nbsp; </p>" disappears.
        If Not ConfigOpt.GetBool("WhiteLine") Then html = Regex.Replace(html, "<p[^>]*>(\s|&nbsp;)*</p>\s*", "")

        ' Word puts the endnotes at the end, after a rule. They are taken out here, each as a
        ' paragraph or a table row, and put back after the chapter that refers to them
        ' (NotesLocation) or in a notes file at the end of the book.
        Dim notes As New Dictionary(Of String, String)
        ' The first endnote is the first paragraph that opens with an anchor named _edn followed
        ' by digits.
        Dim firstnote As Match = Regex.Match(html, "<p[^>]*>\s*<a[^>]*name=""_edn\d+""")
        If firstnote.Success Then
            ' LastIndexOf searches backwards from the first note and finds the last rule before
            ' it, so the rule goes out with the notes. With no rule, the cut falls at the note
            ' itself.
            Dim cut As Integer = html.LastIndexOf("<hr", firstnote.Index)
            If cut < 0 Then cut = firstnote.Index
            ' Each note is stored under its number, so "_edn3" gets the key "3". In table form the
            ' anchor fills one cell and the text another. If a number repeats, the last note with
            ' it is kept.
            For Each m As Match In Regex.Matches(html.Substring(cut), "<p[^>]*>\s*(<a[^>]*name=""_edn(\d+)"".*?</a>)(.*?)</p>", RegexOptions.Singleline)
                notes(m.Groups(2).Value) = If(ConfigOpt.GetBool("NotesinTable"), "<tr><td>" & m.Groups(1).Value & "</td><td>" & m.Groups(3).Value & "</td></tr>", m.Value) & vbCrLf
            Next
            html = html.Substring(0, cut)
        End If

        ' Split: at the marker paragraphs (MarkerSplit), at the headings up to the level of
        ' SplitChapter (ChapterSplit; SigilSplit puts Sigil's split marker there instead), or not at all.
        Dim marker As String = If(ConfigOpt.GetString("SplitMarker") = "", "[chapbreak]", ConfigOpt.GetString("SplitMarker"))
        marker = "<p[^>]*>\s*" & Regex.Escape(marker) & "\s*</p>\s*"
        ' This is a lookahead split before each heading up to level SplitChapter+1 (the + is done
        ' before the &), never at the very start. SplitChapter 1 gives <h[1-2][ >], which splits
        ' before h1 and h2.
        Dim heading As String = "(?!^)(?=<h[1-" & ConfigOpt.GetInteger("SplitChapter") + 1 & "][ >])"
        ' The default is one chapter with the marker paragraphs removed, and NoSplit keeps it. The
        ' checks below are tried in this order, so NoSplit wins over all the others; marker
        ' splitting works on html itself, consuming each marker.
        Dim chapters As String() = {Regex.Replace(html, marker, "")}
        If ConfigOpt.GetBool("NoSplit") Then
        ElseIf ConfigOpt.GetBool("MarkerSplit") Then
            chapters = Regex.Split(html, marker)
        ElseIf ConfigOpt.GetBool("SigilSplit") Then
            chapters = {Regex.Replace(chapters(0), heading, "<hr class=""sigil_split_marker"" />" & vbCrLf)}
        ElseIf ConfigOpt.GetBool("ChapterSplit") Then
            chapters = Regex.Split(chapters(0), heading)
        End If

        Dim n As Integer = 0
        ' Blank pieces are skipped without using a number, so the files run chapter001,
        ' chapter002… without gaps.
        For Each chapter As String In chapters.Where(Function(c) c.Trim <> "")
            n += 1
            Dim name As String = "chapter" & n.ToString("000") & ".xhtml"
            ' Only headings without attributes match here, so a heading such as <h2 class=x> can
            ' start a chapter but gets no TOC entry.
            chapter = Regex.Replace(chapter, "<h([1-6])>(.*?)</h\1>", _
                Function(m As Match)
                    ' The number and the id count across the whole book, not per chapter, so the
                    ' third heading overall is "3" with id toc3.
                    Dim item As New TOCItem With {.Chapternumber = CStr(toc.Count + 1), .Level = CInt(m.Groups(1).Value), .TOCid = "toc" & toc.Count + 1}
                    ' The TOC label is the heading text with its tags stripped and its entities
                    ' decoded: "A &amp; <i>B</i>" gives "A & B".
                    item.Chaptername = Net.WebUtility.HtmlDecode(Regex.Replace(m.Groups(2).Value, "<[^>]+>", "")).Trim
                    item.FileLink = "Text/" & name & "#" & item.TOCid
                    toc.Add(item)
                    Return "<h" & item.Level & " id=""" & item.TOCid & """>" & m.Groups(2).Value & "</h" & item.Level & ">"
                End Function, RegexOptions.Singleline)
            Dim chapnotes As String = ""
            ' Notes are gathered in the order the chapter refers to them; a note referred to twice
            ' is added twice.
            For Each m As Match In Regex.Matches(chapter, "href=""#_edn(\d+)""")
                If notes.ContainsKey(m.Groups(1).Value) Then
                    chapnotes &= notes(m.Groups(1).Value)
                    ' The stored copy, which notes.xhtml uses, gets its back link pointed at this
                    ' chapter's file. The first copy added here keeps "#_ednref", which works
                    ' inside the chapter.
                    notes(m.Groups(1).Value) = notes(m.Groups(1).Value).Replace("href=""#_ednref", "href=""" & name & "#_ednref")
                End If
            Next
            If ConfigOpt.GetBool("NotesLocation") Then
                If chapnotes <> "" Then chapter &= "<hr />" & vbCrLf & If(ConfigOpt.GetBool("NotesinTable"), "<table>" & chapnotes & "</table>", chapnotes)
            Else
                chapter = Regex.Replace(chapter, "href=""#(_edn\d+)""", "href=""notes.xhtml#$1""")
            End If
            File.WriteAllText(add_file("OEBPS/Text/" & name), page.Replace("{body}", xhtml(chapter)))
        Next
        ' The notes file is added after all chapters, so it ends the spine.
        If notes.Count > 0 And Not ConfigOpt.GetBool("NotesLocation") Then
            Dim body As String = String.Join("", notes.Values)
            File.WriteAllText(add_file("OEBPS/Text/notes.xhtml"), page.Replace("{body}", xhtml(If(ConfigOpt.GetBool("NotesinTable"), "<table>" & body & "</table>", body))))
        End If
        ' With no headings, the TOC gets one entry: the book title, pointing at the first chapter
        ' file.
        If toc.Count = 0 Then toc.Add(New TOCItem With {.Chapternumber = "1", .Chaptername = tbTitle.Text, .Level = 1, .FileLink = "Text/chapter001.xhtml"})

        LogAppEvent("Copy images, fonts and stylesheet.", True)
        updPB1(RM.GetString("ePUBStep3"), 40)
        If pbCover.ImageLocation <> "" Then File.Copy(pbCover.ImageLocation, add_file("OEBPS/Images/cover" & Path.GetExtension(pbCover.ImageLocation).ToLower))
        For Each picture As String In pictures
            Dim name As String = Path.GetFileName(picture)
            ' A picture is copied only if it exists, the final HTML still links to it as
            ' ../Images/name", and no file of that name was copied before. File.Copy without
            ' overwrite would throw on a second copy.
            If File.Exists(picture) AndAlso html.Contains("../Images/" & name & """") AndAlso Not files.Contains("OEBPS/Images/" & name) Then File.Copy(picture, add_file("OEBPS/Images/" & name))
        Next
        ' DefaultStyleSheet, OwnStylesheet or GenStyle; the generated one takes the fonts along
        ' when FontInStyles is set.
        Dim css As String = My.Resources.stylesheet
        If ConfigOpt.GetBool("GenStyle") Then
            css = styles.stylesheet
            If ConfigOpt.GetBool("FontInStyles") Then
                css = styles.fontface & css
                For Each fontname As String In htmlclean.Fontlist.Values.Distinct()
                    ' Four faces are looked up for each distinct font name, and each font file is
                    ' copied at most once.
                    For Each face As String In {"", " Bold", " Italic", " Bold Italic"}
                        Dim fontfile As String = FontRoutines.GetFontFileName(fontname & face, False)
                        If File.Exists(fontfile) AndAlso Not files.Contains("OEBPS/Fonts/" & Path.GetFileName(fontfile)) Then File.Copy(fontfile, add_file("OEBPS/Fonts/" & Path.GetFileName(fontfile)))
                    Next
                Next
            End If
        ElseIf Not ConfigOpt.GetBool("DefaultStyleSheet") And File.Exists(ConfigOpt.GetString("OwnStylesheet")) Then
            css = File.ReadAllText(ConfigOpt.GetString("OwnStylesheet"))
        End If
        File.WriteAllText(add_file("OEBPS/Styles/stylesheet.css"), css)

        LogAppEvent("Write OPF and table of contents.", True)
        updPB1(RM.GetString("ePUBStep4"), 60)
        ' A new identifier is made on each run; it is shared by the dtb:uid of toc.ncx and the
        ' OPF's BookId.
        Dim bookid As String = "urn:uuid:" & Guid.NewGuid().ToString()
        Dim navpoints As New StringBuilder, navlist As New StringBuilder
        For Each item As TOCItem In toc
            ' The NCX and nav lists are flat: every heading is a top-level entry whatever its
            ' Level, which matches dtb:depth 1.
            navpoints.AppendLine("<navPoint id=""navPoint" & item.Chapternumber & """ playOrder=""" & item.Chapternumber & """><navLabel><text>" & SecurityElement.Escape(item.Chaptername) & "</text></navLabel><content src=""" & item.FileLink & """ /></navPoint>")
            navlist.AppendLine("<li><a href=""" & item.FileLink & """>" & SecurityElement.Escape(item.Chaptername) & "</a></li>")
        Next
        File.WriteAllText(add_file("OEBPS/toc.ncx"), "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<ncx xmlns=""http://www.daisy.org/z3986/2005/ncx/"" version=""2005-1"">" & vbCrLf & _
            "<head><meta name=""dtb:uid"" content=""" & bookid & """ /><meta name=""dtb:depth"" content=""1"" /><meta name=""dtb:totalPageCount"" content=""0"" /><meta name=""dtb:maxPageNumber"" content=""0"" /></head>" & vbCrLf & _
            "<docTitle><text>" & title & "</text></docTitle>" & vbCrLf & "<navMap>" & vbCrLf & navpoints.ToString & "</navMap>" & vbCrLf & "</ncx>")
        ' nav.xhtml is written only for ePUB 3. It is added before content.opf, so the manifest
        ' lists it with the nav property.
        If epub3 Then File.WriteAllText(add_file("OEBPS/nav.xhtml"), Encoding.UTF8.GetString(My.Resources.toc_epub3).Replace("{title}", title).Replace("{toc}", navlist.ToString))

        Dim author As String = SecurityElement.Escape(tbAuthor.Text)
        Dim fileas As String = SecurityElement.Escape(If(tbFileAs.Text.Trim = "", tbAuthor.Text, tbFileAs.Text))
        Dim lang As String = System.Threading.Thread.CurrentThread.CurrentUICulture.Name
        If ConfigOpt.GetBool("SetePUBLang") Then lang = Language.NameLCID(Helper.LCID(ConfigOpt.GetString("ePUBLang")))
        ' The invariant culture has an empty name; "en" is used then, and whenever the language
        ' lookup yields "".
        If lang = "" Then lang = "en"
        Dim opf As New StringBuilder
        opf.AppendLine("<?xml version=""1.0"" encoding=""utf-8""?>")
        opf.AppendLine("<package xmlns=""http://www.idpf.org/2007/opf"" version=""" & If(epub3, "3.0", "2.0") & """ unique-identifier=""BookId"">")
        opf.AppendLine("<metadata xmlns:dc=""http://purl.org/dc/elements/1.1/"" xmlns:opf=""http://www.idpf.org/2007/opf"">")
        opf.AppendLine("<dc:identifier id=""BookId"">" & bookid & "</dc:identifier>")
        opf.AppendLine("<dc:title>" & title & "</dc:title>")
        If epub3 Then
            opf.AppendLine("<dc:creator id=""creator"">" & author & "</dc:creator>")
            opf.AppendLine("<meta refines=""#creator"" property=""role"" scheme=""marc:relators"">aut</meta>")
            opf.AppendLine("<meta refines=""#creator"" property=""file-as"">" & fileas & "</meta>")
            ' The time is UTC in a fixed format with the invariant culture, so its digits and
            ' separators do not follow the user's settings.
            opf.AppendLine("<meta property=""dcterms:modified"">" & DateTime.UtcNow.ToString("yyyy-MM-dd'T'HH:mm:ss'Z'", Globalization.CultureInfo.InvariantCulture) & "</meta>")
        Else
            opf.AppendLine("<dc:creator opf:role=""aut"" opf:file-as=""" & fileas & """>" & author & "</dc:creator>")
        End If
        opf.AppendLine("<dc:language>" & lang & "</dc:language>")
        If tbSubject.Text.Trim <> "" Then opf.AppendLine("<dc:subject>" & SecurityElement.Escape(tbSubject.Text) & "</dc:subject>")
        If tbDesc.Text.Trim <> "" Then opf.AppendLine("<dc:description>" & SecurityElement.Escape(tbDesc.Text) & "</dc:description>")
        If tbSeries.Text.Trim <> "" Then opf.AppendLine("<meta name=""calibre:series"" content=""" & SecurityElement.Escape(tbSeries.Text) & """ />" & vbCrLf & "<meta name=""calibre:series_index"" content=""" & tbSeriesNumber.Text.Trim & """ />")
        ' The value is the cover image's manifest id, made by itemid exactly as in the manifest:
        ' "Images/cover.jpg" gives "Images_cover.jpg".
        If pbCover.ImageLocation <> "" Then opf.AppendLine("<meta name=""cover"" content=""" & itemid("Images/cover" & Path.GetExtension(pbCover.ImageLocation).ToLower) & """ />")
        opf.AppendLine("</metadata>")
        opf.AppendLine("<manifest>")
        ' The manifest takes every file under OEBPS in files order. mimetype and META-INF fall
        ' outside it, and content.opf is not yet in files, so it does not list itself.
        For Each f As String In files.Where(Function(x) x.StartsWith("OEBPS/"))
            Dim href As String = f.Substring(6), properties As String = ""
            If href = "nav.xhtml" Then properties = "nav"
            If href.StartsWith("Images/cover.") Then properties = "cover-image"
            ' Each xhtml file is read back from the temp folder, and one containing "<math" is
            ' marked mathml, replacing any earlier value. Properties are written only for ePUB 3.
            If href.EndsWith(".xhtml") AndAlso File.ReadAllText(Path.Combine(tempdir, f)).Contains("<math") Then properties = "mathml"
            opf.AppendLine("<item id=""" & itemid(href) & """ href=""" & href & """ media-type=""" & mediatype(href) & """" & If(epub3 And properties <> "", " properties=""" & properties & """", "") & " />")
        Next
        opf.AppendLine("</manifest>")
        opf.AppendLine("<spine toc=""" & itemid("toc.ncx") & """>")
        ' The spine is every file under Text in the order it was added: the cover page, the
        ' chapters, then the notes.
        For Each f As String In files.Where(Function(x) x.StartsWith("OEBPS/Text/"))
            opf.AppendLine("<itemref idref=""" & itemid(f.Substring(6)) & """ />")
        Next
        opf.AppendLine("</spine>")
        opf.AppendLine("<guide>")
        If pbCover.ImageLocation <> "" Then opf.AppendLine("<reference type=""cover"" title=""Cover"" href=""Text/cover.xhtml"" />")
        opf.AppendLine("<reference type=""text"" title=""" & title & """ href=""Text/chapter001.xhtml"" />")
        opf.AppendLine("</guide>")
        opf.AppendLine("</package>")
        File.WriteAllText(add_file("OEBPS/content.opf"), opf.ToString)

        LogAppEvent("Compress ePUB: " & epubfile, True)
        updPB1(RM.GetString("ePUBStep5"), 80)
        Dim zip As ZipStorer = ZipStorer.Create(epubfile, "")
        For Each f As String In files
            ' Archive names are the relative paths with "/"; mimetype is stored and all other
            ' files are deflated.
            zip.AddFile(If(f = "mimetype", ZipStorer.Compression.Store, ZipStorer.Compression.Deflate), Path.Combine(tempdir, f), f, "")
        Next
        zip.Close()
        Directory.Delete(tempdir, True)
        updPB1(RM.GetString("klaar"), 100)
        closePB1()
        TDialog.Show(RM.GetString("klaar"), RM.GetString("Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' Opened with the associated program, or with the program chosen in OpenSelected.
        If ConfigOpt.GetBool("OpenePUB") Then
            Try
                ' With OpenAssociated, or with no program chosen, the shell opens the ePUB with
                ' its associated program; otherwise the chosen program gets the quoted path. A
                ' failure is only logged.
                If ConfigOpt.GetBool("OpenAssociated") Or ConfigOpt.GetString("OpenSelected") = "" Then
                    Process.Start(epubfile)
                Else
                    Process.Start(ConfigOpt.GetString("OpenSelected"), """" & epubfile & """")
                End If
            Catch ex As Exception
                LogAppEvent(ex.Message, True)
            End Try
        End If
        If ConfigOpt.GetBool("CloseWord") And wordapp.Documents.Count > 0 Then wordapp.ActiveDocument.Close(Microsoft.Office.Interop.Word.WdSaveOptions.wdDoNotSaveChanges)
    End Sub

    ''' <summary>
    ''' Registers name (relative to the ePUB's root) and returns its path in the temp folder, whose
    ''' folders are made.
    ''' </summary>
    Private Function add_file(ByVal name As String) As String
        ' There is no duplicate check here; the image and font copies check files themselves.
        files.Add(name)
        Dim fullname As String = Path.Combine(tempdir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(fullname))
        Return fullname
    End Function

    ''' <summary>
    ''' The HTML made well-formed: void tags closed, named entities as numbers, anchor names as ids.
    ''' </summary>
    Private Function xhtml(ByVal source As String) As String
        ' br, hr and img tags are closed: "<br>" and "<img src=a.png/>" become "<br />" and "<img
        ' src=a.png />".
        source = Regex.Replace(source, "<(br|hr|img)\b([^>]*?)\s*/?>", "<$1$2 />")
        source = Regex.Replace(source, "<a([^>]*?) name=""", "<a$1 id=""")
        ' Named entities other than the five of XML become numeric: "&eacute;" decodes to é, AscW
        ' gives 233, and the result is "&#233;".
        Return Regex.Replace(source, "&([a-zA-Z]\w*);", Function(m As Match) If({"amp", "lt", "gt", "quot", "apos"}.Contains(m.Groups(1).Value), m.Value, "&#" & AscW(Net.WebUtility.HtmlDecode(m.Value)) & ";"))
    End Function

    Private Function itemid(ByVal href As String) As String
        ' Each character other than a letter, digit, "_", "." or "-" becomes "_":
        ' "Text/chapter001.xhtml" gives "Text_chapter001.xhtml".
        Return Regex.Replace(href, "[^\w.-]", "_")
    End Function

    Private Function mediatype(ByVal href As String) As String
        Select Case Path.GetExtension(href).ToLower
            Case ".xhtml"
                Return "application/xhtml+xml"
            Case ".css"
                Return "text/css"
            Case ".ncx"
                Return "application/x-dtbncx+xml"
            Case ".jpg", ".jpeg"
                Return "image/jpeg"
            Case ".png"
                Return "image/png"
            Case ".gif"
                Return "image/gif"
            Case ".svg"
                Return "image/svg+xml"
            Case ".ttf"
                Return "application/x-font-ttf"
            Case ".otf"
                Return "application/vnd.ms-opentype"
            Case Else
                Return "application/octet-stream"
        End Select
    End Function

End Class
