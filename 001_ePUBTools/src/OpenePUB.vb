' Imports an EPUB 2.0 book into a new Word document. open_epub runs the whole sequence: the user
' picks a file, extract_epub unzips it to a temp folder, and process_opf reads the metadata and
' the spine order and rewrites each spine HTML file in place. The rewrite chains InliningCSS,
' EntityToUnicode, CleanSource, MetaTagUTF and convert_links. createdoc then inserts those files
' into a new document, after which the imported document gets note, image and hyphen fixes, is
' saved, and the temp folder is deleted. Module-level lists and strings carry state between these
' steps, so process_opf must succeed before createdoc runs.
Imports System.Text
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.Xml
Imports genePUB
Imports Word = Microsoft.Office.Interop.Word
Imports Dordara.TDialog
Imports Dordara.TorviZo
Imports ePUBTools.DordaraCSS
Imports HtmlAgilityPack
Imports System.Linq
Partial Module OpenePUB
    ''' <summary>
    ''' Word document built by createdoc; repair_images reassigns it to the active document, and
    ''' savedoc saves it.
    ''' </summary>
    Dim Document As Microsoft.Office.Interop.Word.Document
    Dim raise_error As Integer = 0
    ''' <summary>
    ''' Spine hrefs from the OPF, as written there (relative and possibly percent-escaped), in
    ''' reading order.
    ''' </summary>
    Dim html_files As New List(Of String)
    ''' <summary>
    ''' Absolute paths of the extracted files matched to html_files, in the order createdoc inserts
    ''' them; createdoc clears it afterwards.
    ''' </summary>
    Dim html_locs As New List(Of String)
    Dim css_files As New List(Of String)
    ''' <summary>
    ''' Paths of extracted .css files; GetStylesheet searches them by file name.
    ''' </summary>
    Dim css_locs As New List(Of String)
    ''' <summary>
    ''' Full path of the HTML file currently being rewritten, used by convert_links as the base for
    ''' resolving relative links.
    ''' </summary>
    Dim newuri As String = String.Empty

    'Document Properties
    Dim DocTitle As String = String.Empty
    ''' <summary>
    ''' Metadata filled by process_opf and copied into built-in properties by createdoc.
    ''' </summary>
    Dim DocAuthor As String = String.Empty
    Dim DocDesc As String = String.Empty
    Dim DocSubj As String = String.Empty
    ''' <summary>
    ''' Folder of the last opened EPUB, reused as the starting folder of the next open dialog.
    ''' </summary>
    Dim SessionDir As String = String.Empty

    ''' <summary>
    ''' Each step depends on state left by the step before it, so the order of calls here must be
    ''' kept. The Try swallows any exception, such as the one Word raises when no document is
    ''' active, so the import still proceeds.
    ''' </summary>
    Sub open_epub()
        Dim closeAnswer As System.Windows.Forms.DialogResult
        Dim EPUBfile As String
        Dim EPUBfilename As String
        Dim withoutExtension As String
        Dim wordfilename As String
        Dim FileList As List(Of String)
        Dim searchdir As String
        Dim res_man As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)

        ConfigOpt.Initialize(Helper.cfgFileName)
        Try
            Helper.worddoc = Globals.ThisAddIn.Application.ActiveDocument
            closeAnswer = TDialog.Show(res_man.GetString("CloseCurrentDoc"), _
                res_man.GetString("question"), _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question)
            If closeAnswer = System.Windows.Forms.DialogResult.Yes Then
                Helper.worddoc.Close()
            End If

        Catch ex As Exception

        End Try

        Helper.LogAppEvent("Select ePUB to open", True)
        EPUBfile = open_file()
        ' open_file returns an empty string on cancel or on a rejected file, so the import is
        ' skipped.
        If EPUBfile.Length > 1 Then
            EPUBfilename = System.IO.Path.GetFileName(EPUBfile)
            withoutExtension = IO.Path.GetFileNameWithoutExtension(EPUBfilename)
            wordfilename = withoutExtension + ".docx"
            ' For Book.epub, the files go to a folder named Book under the temp path, and the
            ' proposed output name is Book.docx.
            searchdir = IO.Path.GetTempPath() & withoutExtension
            FileList = New List(Of String)(extract_epub(EPUBfile, searchdir)) 'Extract ePUP file
            Dim opfResult As Integer
            opfResult = process_opf(FileList)
            ' A result of 1 means there was no OPF or the version was not 2.0, so no document is
            ' created.
            If opfResult = 1 Then
                Exit Sub
            End If

            createdoc() 'insert chapters into new document
            Helper.LogAppEvent("Post activities import ePUB.", True)
            Dim notes As Integer
            notes = adjust_notes()
            If notes > 0 Then
                TDialog.Show(res_man.GetString("ContainsNotes1") & vbCrLf & res_man.GetString("ContainsNotes2"), _
                             res_man.GetString("warning"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Warning)
            End If
            ' createdoc leaves screen updating off; it is turned back on here, before
            ' post-processing.
            Helper.wordapp.ScreenUpdating = True
            repair_images() 'Adjust coupling of images
            voorbewerken.RemSoftHyphen()
            savedoc(wordfilename) 'Asks for output filename and saves
            Helper.LogAppEvent("Import ePUB cleanup.", True)
            ' The extracted files are removed only after savedoc has returned, whether or not the
            ' user saved.
            IO.Directory.Delete(searchdir, True) 'delete all temporarily extracted ePUB files
            Globals.ThisAddIn.Application.ActiveWindow.View.Type = Word.WdViewType.wdPrintView
            Helper.wordapp.ActiveWindow.Selection.HomeKey(Word.WdUnits.wdStory)

        End If
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or an empty string when the dialog is cancelled or the file is
    ''' rejected.
    ''' </summary>
    Public Function open_file() As String
        Dim ePUBfile As String
        Dim res_man As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Dim fd As OpenFileDialog = New OpenFileDialog()
        ePUBfile = ""
        If SessionDir <> "" Then
            fd.InitialDirectory = SessionDir
        End If

        fd.Filter = "ePUB (*.epub)|*.epub|All Files (*.*)|*.*"
        fd.Title = "Select File"
        fd.CheckFileExists = True
        If fd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The comparison is exact and case-sensitive, so "Book.EPUB" is rejected with an error
            ' even if "All Files" was chosen.
            If Path.GetExtension(fd.FileName) = ".epub" Then
                ePUBfile = fd.FileName
                fd.Dispose()
                SessionDir = System.IO.Path.GetDirectoryName(ePUBfile)
                Helper.LogAppEvent("Opening ePUB.", True)
            Else
                TDialog.Show(res_man.GetString("NoOpen"), _
                             res_man.GetString("ErrorTitle"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Error)

            End If
        End If
        Open_File = ePUBfile
    End Function

    ''' <summary>
    ''' Unzips every entry that stays inside targetdir and returns the full paths written, in
    ''' central-directory order.
    ''' </summary>
    Public Function extract_epub(ByVal file As String, ByVal targetdir As String) As List(Of String)
        Dim zipstore As ZipStorer
        Dim centraldir As List(Of ZipStorer.ZipFileEntry)
        Dim FileList As New List(Of String)

        zipstore = ZipStorer.Open(file, IO.FileAccess.Read)
        centraldir = zipstore.ReadCentralDir()

        Helper.LogAppEvent("Extracting ePUB.", True)
        ' The target always starts empty, so files from an earlier import of a book with the same
        ' name cannot remain.
        If IO.Directory.Exists(targetdir) = False Then
            IO.Directory.CreateDirectory(targetdir)
        Else
            IO.Directory.Delete(targetdir, True)
            IO.Directory.CreateDirectory(targetdir)
        End If

        ' The trailing separator stops a sibling folder such as "Book2" from passing the prefix
        ' test for "Book".
        Dim basePath As String = IO.Path.GetFullPath(targetdir).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        For Each entry As ZipStorer.ZipFileEntry In centraldir
            Dim target As String = targetdir & "\" & entry.FilenameInZip
            ' An entry whose resolved path leaves the folder, such as "..\x.txt", is neither
            ' extracted nor listed.
            If IO.Path.GetFullPath(target).StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
                zipstore.ExtractFile(entry, target)
                FileList.Add(target)
            End If
        Next
        zipstore.Close()

        Helper.LogAppEvent("Extracting ePUB finished.", True)
        Return FileList
    End Function

    ''' <summary>
    ''' Returns 0 on success and 1 on abort. On success it sets the Doc* metadata, fills html_files,
    ''' html_locs and css_locs, and rewrites every spine HTML file on disk.
    ''' </summary>
    Public Function process_opf(ByVal filelist As List(Of String)) As Integer
        Dim res_man As New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(frmCE1).Assembly)
        Dim raise_error As Integer
        ' Cleared so that a second import in the same session starts without the previous book's
        ' entries.
        html_files.Clear()
        css_locs.Clear()

        Dim opffile As String = ""
        For Each entry As String In filelist
            ' Any path containing ".opf" qualifies; if several do, the last one in the list is
            ' used.
            If entry.Contains(".opf") Then
                opffile = entry
            End If
        Next
        If opffile.Length = 0 Then
            TDialog.Show(res_man.GetString("NoOpen"), _
                             res_man.GetString("ErrorTitle"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Error)
            process_opf = 1
            Helper.LogAppEvent("No OPF file in ePUB. Aborting.", True)
            Exit Function
        End If

        Dim opfdoc As New XmlDocument
        Dim opfnode As XmlNode
        Dim version As String = ""

        ' With no resolver, external DTDs or entities referenced by the OPF are not fetched.
        opfdoc.XmlResolver = Nothing
        opfdoc.Load(opffile)
        Dim namespacemanager As New XmlNamespaceManager(opfdoc.NameTable)

        Helper.LogAppEvent("Check ePUB version.", True)
        ' The version must be exactly "2.0", so an EPUB 3 package with "3.0" aborts here.
        version = opfdoc.DocumentElement.Attributes.GetNamedItem("version").Value
        If version <> "2.0" Then
            TDialog.Show(res_man.GetString("WrongVersion"), _
                             res_man.GetString("ErrorTitle"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Error)
            process_opf = 1
            Helper.LogAppEvent("Wrong ePUB version. Aborting.", True)
            Exit Function
        End If
        process_opf = 0
        namespacemanager.AddNamespace("dc", "http://purl.org/dc/elements/1.1/")
        namespacemanager.AddNamespace("opf", "http://www.idpf.org/2007/opf")
        ' With no dc:title, opfnode is Nothing and reading InnerText throws; the Catch then keeps
        ' the title empty.
        opfnode = opfdoc.SelectSingleNode("//dc:title", namespacemanager)
        Try
            DocTitle = opfnode.InnerText
        Catch ex As Exception
            Helper.LogAppEvent("ePUB not valid, title metadata missing. Continue without title.", True)
            DocTitle = ""
        End Try


        Dim authornodes As XmlNodeList
        authornodes = opfdoc.SelectNodes("//dc:creator", namespacemanager)
        Dim authorlist As New List(Of String)

        Try
            For Each opfnode In authornodes
                ' Only creators whose attribute is literally named "opf:role" with the value "aut"
                ' count. A creator with no such attribute throws, and the Catch ends the loop,
                ' keeping the authors found so far.
                If opfnode.Attributes.GetNamedItem("opf:role").Value = "aut" Then
                    If opfnode.InnerText.Contains("&") Then
                        authorlist.AddRange(opfnode.InnerText.Split(New String() {"&"}, StringSplitOptions.None).ToList)
                    Else
                        authorlist.Add(opfnode.InnerText)
                    End If
                End If
            Next
        Catch ex As Exception
            Helper.LogAppEvent("ePUB not valid, author metadata missing. Continue without author.", True)
        End Try

        If authorlist.Count > 0 Then
            ' Two author creators "X" and "Y" give DocAuthor "X & Y".
            DocAuthor = String.Join(" & ", authorlist.ToArray)
        Else
            DocAuthor = ""
        End If

        ' All descriptions are concatenated with no separator.
        authornodes = opfdoc.SelectNodes("//dc:description", namespacemanager)
        DocDesc = ""
        For Each opfnode In authornodes
            DocDesc = DocDesc & opfnode.InnerText
        Next

        authornodes = opfdoc.SelectNodes("//dc:subject", namespacemanager)
        Dim subjectlist As New List(Of String)
        For Each opfnode In authornodes
            subjectlist.Add(opfnode.InnerText)
        Next
        ' Subjects "Fiction" and "History" become "Fiction; History".
        DocSubj = String.Join("; ", subjectlist)

        Dim chapter As XmlNodeList 'Order of chapters
        ' The spine's itemref order is the reading order, which is preserved through html_files
        ' and html_locs into the document.
        chapter = opfdoc.SelectNodes("//opf:itemref", namespacemanager)
        Dim itemreflist As New List(Of String)
        For Each opfnode In chapter
            Dim itemref As String = opfnode.Attributes.GetNamedItem("idref").Value
            itemreflist.Add(itemref)
        Next

        For Each item As String In itemreflist ' obtain files
            ' Each idref is looked up in the manifest; only .html, .xhtml and .htm hrefs
            ' (case-sensitive) are kept, so other spine items are dropped.
            opfnode = opfdoc.SelectSingleNode("//opf:item[@id='" & item & "']", namespacemanager)
            Dim href As String = opfnode.Attributes.GetNamedItem("href").Value
            Dim ext As String = Path.GetExtension(href)
            If ext = ".html" Or ext = ".xhtml" Or ext = ".htm" Then
                html_files.Add(href)
            End If
        Next

        'Collect all css files
        For Each item As String In filelist
            Dim csshrefrelative As String = ""
            Dim csshrefabsolute As String
            ' In effect, every extracted file with the extension ".css" is added; for other files
            ' the empty string fails the length test.
            If Path.GetExtension(item) = ".css" Then
                csshrefrelative = item
            End If
            csshrefabsolute = Uri.UnescapeDataString(csshrefrelative)
            If item.Contains(csshrefabsolute) And csshrefabsolute.Length > 1 Then
                css_locs.Add(item)
            End If
        Next

        Helper.LogAppEvent("Preparing ePUB for importing.", True)
        For Each relhtmlpath As String In html_files
            For Each absfilepath As String In filelist
                Dim normalizedrelpath As String = Uri.UnescapeDataString(relhtmlpath)
                ' Matches the unescaped href against the end of the path after a separator, so
                ' "1.xhtml" does not match "11.xhtml". Every matching file is queued for import,
                ' and the last match is the file processed below.
                If absfilepath.Replace("\", "/").EndsWith("/" & normalizedrelpath) Then
                    opffile = absfilepath
                    html_locs.Add(absfilepath)
                    ' Recorded per matched file so that convert_links resolves "../" against this
                    ' chapter's own folder.
                    newuri = IO.Path.GetFullPath(opffile)
                End If

            Next

            Helper.LogAppEvent("Process html file: " & opffile, True)
            ' The file is read and then overwritten as UTF-8, because createdoc later inserts the
            ' files from disk. MetaTagUTF must follow CleanSource: CleanSource guarantees
            ' /html/head exists and has already removed meta tags, so the new charset tag
            ' survives.
            Dim htmlreader As New System.IO.StreamReader(opffile, System.Text.Encoding.UTF8)
            Dim html As String = htmlreader.ReadToEnd
            htmlreader.Dispose()

            html = InliningCSS(html)
            html = EntityToUnicode(html)
            html = CleanSource(html)
            html = MetaTagUTF(html)
            html = convert_links(html)
            ' This local counter counts chapters containing SVG; a single warning is shown after
            ' the loop if any were found.
            raise_error = raise_error + check_svg(html)
            Dim htmlwriter As New System.IO.StreamWriter(opffile, False, System.Text.Encoding.UTF8)
            htmlwriter.Write(html)
            htmlwriter.Dispose()

        Next
        If raise_error > 0 Then
            TDialog.Show(res_man.GetString("ContainsSVG1") & vbCrLf & res_man.GetString("ContainsSVG2"), _
                             res_man.GetString("warning"), _
                             MessageBoxButtons.OK, _
                             MessageBoxIcon.Warning)
        End If
        ' Returns the 0 set once the version check passed.
        Return process_opf
    End Function

    ''' <summary>
    ''' For each stylesheet link, it loads the CSS by file name and applies it. The HTML is reparsed
    ''' on each pass, so rules from later links are appended after those from earlier ones.
    ''' </summary>
    Function InliningCSS(ByVal html As String) As String 'Code from AutoCorrect
        Dim InlineHTML As String = html
        Dim csshrefrelative As String = ""
        Dim htmlDoc As New HtmlDocument()
        htmlDoc.LoadHtml(html)
        ' Any element with a rel attribute is selected and then filtered down to link elements.
        Dim nodes = htmlDoc.DocumentNode.SelectNodes("//*[@rel]")
        If nodes IsNot Nothing Then
            For Each node As HtmlNode In nodes
                If node.Name = "link" Then
                    ' The value is lowercased, so "StyleSheet" matches, but a multi-word value
                    ' such as "alternate stylesheet" does not.
                    If node.Attributes("rel").Value.ToLower = "stylesheet" Then
                        csshrefrelative = Uri.UnescapeDataString(node.Attributes("href").Value)
                        Dim stylesheet As String = GetStylesheet(csshrefrelative)
                        InlineHTML = ApplyStylesheetAsInline(InlineHTML, stylesheet)
                    End If
                End If
            Next
        End If
        InliningCSS = InlineHTML
    End Function

    ''' <summary>
    ''' Finds the CSS by file name alone: "../Styles/main.css" becomes "main.css", and each css_locs
    ''' path containing it is read, the last one winning. Returns an empty string when none match,
    ''' which leaves the HTML unstyled.
    ''' </summary>
    Function GetStylesheet(ByVal stylesheet As String) As String
        Dim csshrefabsolute As String 'Essentially finds out where css is stored
        Dim filename As String
        Dim CSS As String = ""

        csshrefabsolute = Uri.UnescapeDataString(stylesheet)
        filename = Path.GetFileName(csshrefabsolute)

        For Each csspath As String In css_locs
            If csspath.Contains(filename) Then
                Dim cssr As New StreamReader(csspath, False)
                CSS = cssr.ReadToEnd
                cssr.Dispose()
            End If
        Next
        Return CSS
    End Function

    ''' <summary>
    ''' Splits the CSS into "selectors{declarations}" rules, converts each comma-separated selector
    ''' to XPath with css2xpath, and appends the declarations to the style attribute of every
    ''' matching node, in stylesheet order.
    ''' </summary>
    Function ApplyStylesheetAsInline(html As String, stylesheet As String) As String
        Dim htmlDoc As New HtmlDocument
        htmlDoc.LoadHtml(html)
        Dim docRoot As HtmlAgilityPack.HtmlNode = htmlDoc.DocumentNode

        ' Line breaks are removed first so the @media patterns below can match a whole block on
        ' one line. Those patterns drop blocks that close with "}}" or "} }".
        stylesheet = System.Text.RegularExpressions.Regex.Replace(stylesheet, "[\r\n]", String.Empty) 'Strips all linebreaks
        stylesheet = System.Text.RegularExpressions.Regex.Replace(stylesheet, "\s*(?!<\"")\/\*[^\*]+\*\/(?!\"")\s*", String.Empty) 'Strips CSS-style comments
        stylesheet = System.Text.RegularExpressions.Regex.Replace(stylesheet, "@namespace(.*?);", String.Empty) 'Removes namespace declarations 
        stylesheet = System.Text.RegularExpressions.Regex.Replace(stylesheet, "@media(.*?)}}", String.Empty)
        stylesheet = System.Text.RegularExpressions.Regex.Replace(stylesheet, "@media(.*?)}\s+}", String.Empty)

        While stylesheet.Contains("  ")
            stylesheet = stylesheet.Replace("  ", " ") 'Replaces multiple spaces with single spaces. XPath does does not allow more spaces.
        End While

        ' Group 1 holds the selector list and group 2 the declarations; for "h1, p.note
        ' {color:red}", both "h1" and "p.note" receive "color:red".
        Dim styleSheetItems As MatchCollection = Regex.Matches(stylesheet, "([^{]*){([^}]*)}", RegexOptions.Singleline)

        For Each StyleElement As Match In styleSheetItems

            Dim ElementProperty As String = StyleElement.Groups(2).Value.Trim
            Dim ElementItems() As String = StyleElement.Groups(1).Value.Split(","c)

            For Each element As String In ElementItems
                Dim xp1 As String

                xp1 = DordaraCSS.css2xpath.Transform(element.Trim)

                ' If the generated XPath still contains one of these pseudo-selectors, the
                ' selector is skipped, since there is no element to attach the style to.
                If StringManipulation.ContainsMultiple(xp1, New String() {":first-line", ":first-letter", ":before", ":after", _
                                                                     ":link", ":visited"}) Then
                Else
                    Dim nodes = docRoot.SelectNodes(xp1)

                    If nodes IsNot Nothing Then
                        For Each nd As HtmlNode In nodes
                            If nd.Attributes("style") IsNot Nothing Then
                                Dim modAttribute As HtmlAttribute = nd.Attributes("style")
                                ' An existing "font-weight:bold" followed by "color:red" becomes
                                ' "font-weight:bold;color:red".
                                modAttribute.Value = modAttribute.Value & ";" & ElementProperty 'Add new rules to existing rules
                            Else
                                nd.Attributes.Add("style", ElementProperty)
                            End If
                        Next
                    End If
                End If
            Next
        Next

        Return htmlDoc.DocumentNode.OuterHtml
    End Function

    Public Function EntityToUnicode(ByVal html As String) As String
        'converts certain numerical entities, and entities not supported in ePub2.0, to their unicode char
        Dim Entities As New Dictionary(Of String, String)
        ' Matches named entities of 2 to 5 lowercase letters. Example: "&mdash;" decodes to U+2014
        ' and is replaced by "&#8212;".
        Dim RegexObj As New Regex("(&[a-z]{2,5};)")
        ' Each distinct entity is decoded once and recorded in the dictionary before any
        ' replacement happens.
        For Each entitymatch As Match In RegexObj.Matches(html)
            If Not Entities.ContainsKey(entitymatch.Value) Then
                Dim ds As String = WebUtility.HtmlDecode(entitymatch.Value) 'gives the unicode character
                ' Only entities that decode to a single UTF-16 character are converted; an unknown
                ' name such as "&foo;" decodes to itself and stays as it is.
                If ds.Length = 1 Then
                    Entities.Add(entitymatch.Value, "&#" & Convert.ToInt32(ds(0)) & ";") 'gives the numerical equivalent
                End If
            End If
        Next
        For Each paar As KeyValuePair(Of String, String) In Entities
            html = html.Replace(paar.Key, paar.Value)
        Next
        EntityToUnicode = html
    End Function

    Function CleanSource(ByVal html As String) As String
        'applies some reformatting that are not supported in ePUB2, and strips doctype slashes
        Dim cdatasoup As New Regex("\/\*\<\!\[CDATA\[\*\/.*?\/\*\]\]\>\*\/", RegexOptions.Singleline)
        html = cdatasoup.Replace(html, "")
        Dim doc As New HtmlDocument()
        doc.LoadHtml(html)

        ' Every comment except DOCTYPE-like ones is collected into a list first, so removing nodes
        ' does not disturb the enumeration of Descendants.
        Dim c = (From d In doc.DocumentNode.Descendants().OfType(Of HtmlCommentNode)() _
                Where Not d.Comment.StartsWith("<!DOCTYPE", StringComparison.OrdinalIgnoreCase)).ToList()

        Dim count = c.Count
        For n As Integer = 0 To count - 1
            c(n).Remove()
        Next

        Dim MetaNode = doc.DocumentNode.SelectNodes("//meta")
        If MetaNode IsNot Nothing Then
            For Each metarecord In MetaNode
                metarecord.Remove()
            Next
        End If

        ' The html element's attributes, such as xmlns or xml:lang, are removed; a missing html,
        ' head or body element is created so later steps can rely on them.
        Dim html_root As HtmlNode = doc.DocumentNode.SelectSingleNode("/html")
        If html_root Is Nothing Then
            html_root = doc.CreateElement("html")
            doc.DocumentNode.AppendChild(html_root)
        Else
            html_root.Attributes.RemoveAll()
        End If

        Dim html_head As HtmlNode = html_root.SelectSingleNode("head")
        If html_head Is Nothing Then
            html_head = doc.CreateElement("head")
            html_root.AppendChild(html_head)
        Else

        End If

        Dim html_body As HtmlNode = html_root.SelectSingleNode("body")
        If html_body Is Nothing Then
            html_body = doc.CreateElement("body")
            html_root.AppendChild(html_body)
        End If

        ' Only the html element is returned, so anything outside it, such as a doctype or an XML
        ' declaration, is dropped.
        CleanSource = html_root.OuterHtml
    End Function

    ''' <summary>
    ''' Appends &lt;meta charset="utf-8"&gt; to /html/head and returns the whole document; this
    ''' expects the head that CleanSource ensures.
    ''' </summary>
    Function MetaTagUTF(ByVal html As String) As String
        Dim doc As New HtmlDocument()
        doc.LoadHtml(html)
        Dim html_head As HtmlNode = doc.DocumentNode.SelectSingleNode("/html/head")
        Dim NewMetatag As HtmlNode = doc.CreateElement("meta")
        html_head.AppendChild(NewMetatag)
        NewMetatag.SetAttributeValue("charset", "utf-8")

        MetaTagUTF = doc.DocumentNode.OuterHtml

    End Function

    ''' <summary>
    ''' Returns 1 if any svg element is present anywhere, otherwise 0, so the caller can sum the
    ''' results across chapters.
    ''' </summary>
    Function check_svg(ByVal html As String) As Integer
        Dim doc As New HtmlDocument()
        doc.LoadHtml(html)
        Dim svgnode As HtmlNode = doc.DocumentNode.SelectSingleNode("//svg")
        If svgnode Is Nothing Then
            check_svg = 0
        Else
            check_svg = 1
        End If
    End Function

    Function convert_links(ByVal html As String) As String
        Dim doc As New HtmlDocument()
        doc.LoadHtml(html)
        Dim myurl As New Uri(newuri)

        ' Matches double-quoted src or href values that start with "../" and stop at a quote,
        ' comma or carriage return.
        Const pattern As String = "(?<name>src|href)=""(?<value>../[^""," & vbCr & "]*)"""

        Dim evaluator As MatchEvaluator = Function(match As Match)
                                              Dim relativeUri As String = match.Groups("value").Value
                                              Dim absoluteUri As New Uri("http://dummy.com")
                                              If Uri.TryCreate(myurl, relativeUri, absoluteUri) Then
                                                  Dim name As String = match.Groups("name").Value

                                                  Return String.Format("{0}=""{1}""", name, absoluteUri.AbsoluteUri)

                                              End If

                                              Return Nothing
                                          End Function
        Dim tekst As String = Regex.Replace(html, pattern, evaluator)
        tekst = tekst.Replace("%2520", "%20") 'Some applications double convert spaces in links to %2520 (wrong) instead of %20 (good)
        convert_links = tekst
    End Function

    ''' <summary>
    ''' Inserts each file in html_locs at the end of a new document, then copies the metadata into
    ''' built-in properties. The user's pagination and view settings are restored, but screen
    ''' updating is left off for open_epub to turn back on.
    ''' </summary>
    Sub createdoc()
        Helper.LogAppEvent("Create new document for imported ePUB.", True)
        Document = Helper.wordapp.Documents.Add()
        Helper.wordapp.ScreenUpdating = False

        Dim paginatie As Boolean
        Dim vieworig As Word.WdViewType

        paginatie = Helper.wordapp.Options.Pagination
        vieworig = Helper.wordapp.ActiveWindow.View.Type

        Helper.wordapp.ActiveWindow.View.Type = Microsoft.Office.Interop.Word.WdViewType.wdNormalView
        Helper.wordapp.Options.Pagination = False
        Dim charcount As Integer = 0

        For Each chapter As String In html_locs
            Dim MyRange As Word.Range
            Helper.LogAppEvent("Importing chapter/section.", True)
            MyRange = Document.Range(charcount)

            MyRange.InsertFile(chapter)
            ' The next insertion starts just before the final paragraph mark; if Content.End is
            ' 5001 after a chapter, the next chapter goes in at 5000.
            charcount = Document.Content.End - 1
        Next

        Helper.LogAppEvent("Setting document metadata.", True)
        Document.Activate()
        Dim ds As Object
        ' BuiltInDocumentProperties is late-bound, so each property is looked up by name at run
        ' time.
        ds = Document.BuiltInDocumentProperties
        ds("Title").Value = DocTitle
        ds("Author").Value = DocAuthor
        ds("Comments").value = DocDesc
        ds("Subject").value = DocSubj

        ' Cleared so the next import does not insert this book's chapters again.
        html_locs.Clear()
        Helper.wordapp.Options.Pagination = paginatie
        Helper.wordapp.ActiveWindow.View.Type = vieworig
        Helper.wordapp.Visible = True
    End Sub

    Sub repair_images()
        ' check_images calls this for the active document, which is the imported one only here.
        Document = Helper.wordapp.ActiveDocument
        ' Interop collections are 1-based. Linked pictures, such as those pointing into the
        ' extracted folder, are set to be stored in the file so they remain after open_epub
        ' deletes that folder.
        For i As Integer = 1 To Document.InlineShapes.Count
            If Not Document.InlineShapes(i).LinkFormat Is Nothing AndAlso Not Document.InlineShapes(i).LinkFormat.SavePictureWithDocument Then
                Document.InlineShapes(i).LinkFormat.SavePictureWithDocument = True
            End If
        Next

    End Sub
    Sub savedoc(ByVal wordname As String)
        'saves the new document. It prompts for output directory.
        Dim fileDialog As New SaveFileDialog
        ' Reloaded so the preferred output folder reflects the current configuration.
        ConfigOpt.Initialize(Helper.cfgFileName)

        fileDialog.Filter = "Word Document (*.docx)|*.docx"
        fileDialog.FilterIndex = 1

        If ConfigOpt.GetBool("PrefOutputDirBool") = True Then
            fileDialog.InitialDirectory = ConfigOpt.GetString("PrefOutputDir")
        Else
            fileDialog.RestoreDirectory = True
        End If
        fileDialog.FileName = wordname
        If fileDialog.ShowDialog() = DialogResult.OK Then

            ' The dialog's overwrite prompt has already been answered, so an existing file is
            ' deleted and then written again.
            If IO.File.Exists(fileDialog.FileName) Then
                IO.File.Delete(fileDialog.FileName)
            End If
            ' If the dialog is cancelled, the document stays open and unsaved.
            Document.SaveAs(fileDialog.FileName, Word.WdSaveFormat.wdFormatDocumentDefault)
        End If
    End Sub

End Module
