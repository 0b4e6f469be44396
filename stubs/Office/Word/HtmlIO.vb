' Stand-in for Microsoft Word (not Microsoft's code): HTML import (Range.InsertFile, through
' HtmlAgilityPack) and the filtered-HTML export of SaveAs wdFormatFilteredHTML.
Imports System.Text
Imports HtmlAgilityPack

Namespace Microsoft.Office.Interop.Word
    Friend Module HtmlIO
#Region "Import"
        Private Class Importer
            Public Doc As Document
            Public Dir As String
            Public Txt As New StringBuilder
            Public Fmts As New List(Of CharFmt)
            Public Pars As New List(Of ParaFmt)
            Public Pics As New List(Of Tuple(Of Integer, InlineShape))
            Public Marks As New List(Of Tuple(Of Integer, String))
            Public ListId As Integer
            Private Pending As Boolean

            Sub AddText(s As String, f As CharFmt, pre As Boolean)
                If Not pre Then
                    s = System.Text.RegularExpressions.Regex.Replace(s, "\s+", " ")
                    If Txt.Length = 0 OrElse Story.IsMark(Txt(Txt.Length - 1)) OrElse Txt(Txt.Length - 1) = " "c OrElse Txt(Txt.Length - 1) = ChrW(11) Then s = s.TrimStart(" "c)
                Else
                    s = s.Replace(vbCrLf, vbLf).Replace(vbLf, ChrW(11))
                End If
                For Each c In s
                    Txt.Append(c) : Fmts.Add(f) : Pars.Add(Nothing)
                Next
                If s <> "" Then Pending = True
            End Sub
            ' Ends the current paragraph (always, or only when it holds something).
            Sub EndPara(pf As ParaFmt, f As CharFmt, always As Boolean)
                If Not Pending AndAlso Not always Then Return
                While Txt.Length > 0 AndAlso Txt(Txt.Length - 1) = " "c AndAlso Not Story.IsMark(Txt(Txt.Length - 1))
                    Txt.Length -= 1 : Fmts.RemoveAt(Fmts.Count - 1) : Pars.RemoveAt(Pars.Count - 1)
                End While
                Txt.Append(vbCr) : Fmts.Add(f) : Pars.Add(pf.Clone())
                Pending = False
            End Sub

            ' The font and paragraph format that an element's tag and inline style give.
            Sub Styled(n As HtmlNode, ByRef f As CharFmt, pf As ParaFmt)
                Dim nf = f.Clone()
                Select Case n.Name
                    Case "i", "em", "cite", "var", "dfn" : nf.Italic = True
                    Case "b", "strong" : nf.Bold = True
                    Case "u", "ins" : nf.Underline = 1
                    Case "s", "strike", "del" : nf.StrikeThrough = True
                    Case "sup" : nf.Superscript = True
                    Case "sub" : nf.Subscript = True
                    Case "code", "pre", "tt", "kbd" : nf.Name = "Courier New"
                    Case "a" : If n.GetAttributeValue("href", "") <> "" Then nf.Link = HtmlEntity.DeEntitize(n.GetAttributeValue("href", "")) : If nf.Link.StartsWith("file:") Then nf.Link = Uri.UnescapeDataString(nf.Link)
                End Select
                ' Only the CSS properties listed below are read here; others, such as color or
                ' margins, are dropped, whereas Word's HTML import keeps colors.
                For Each decl In n.GetAttributeValue("style", "").Split(";"c)
                    Dim kv = decl.Split({":"c}, 2)
                    If kv.Length < 2 Then Continue For
                    Dim k = kv(0).Trim().ToLower(), v = kv(1).Trim().ToLower().Replace("!important", "").Trim()
                    Select Case k
                        Case "font-style" : nf.Italic = v = "italic" OrElse v = "oblique"
                        Case "font-weight" : nf.Bold = v = "bold" OrElse v = "bolder" OrElse (Char.IsDigit(v(0)) AndAlso Val(v) >= 600)
                        Case "text-decoration", "text-decoration-line"
                            nf.Underline = If(v.Contains("underline"), 1, 0) : nf.StrikeThrough = v.Contains("line-through")
                        Case "font-variant" : nf.SmallCaps = v.Contains("small-caps")
                        Case "text-transform" : nf.AllCaps = v = "uppercase"
                        Case "vertical-align" : nf.Superscript = v = "super" : nf.Subscript = v = "sub"
                        Case "display" : If v = "none" Then nf.Hidden = True
                        Case "font-family" : nf.Name = kv(1).Split(","c)(0).Trim().Trim(""""c, "'"c)
                        Case "font-size"
                            Dim num = Val(v)
                            If v.EndsWith("pt") Then nf.Size = CSng(num) Else If v.EndsWith("px") Then nf.Size = CSng(num * 0.75) Else If v.EndsWith("em") OrElse v.EndsWith("rem") Then nf.Size = CSng(f.Size * num)
                        Case "text-align"
                            If pf IsNot Nothing Then pf.Alignment = If(v = "center", 1, If(v = "right", 2, If(v = "justify", 3, 0)))
                        Case "text-indent"
                            If pf IsNot Nothing AndAlso (v.EndsWith("pt") OrElse v.EndsWith("em") OrElse v.EndsWith("px")) Then pf.FirstLineIndent = CSng(Val(v) * If(v.EndsWith("em"), f.Size, If(v.EndsWith("px"), 0.75, 1)))
                    End Select
                Next
                f = nf
            End Sub

            Sub Walk(n As HtmlNode, f As CharFmt, pf As ParaFmt, pre As Boolean)
                For Each c In n.ChildNodes
                    If c.NodeType = HtmlNodeType.Text Then
                        AddText(HtmlEntity.DeEntitize(c.InnerText), f, pre)
                        Continue For
                    End If
                    If c.NodeType <> HtmlNodeType.Element Then Continue For
                    Dim name = c.Name.ToLower()
                    If {"head", "script", "style", "title", "meta", "link"}.Contains(name) Then Continue For
                    Dim cf = f
                    Dim id = If(c.Attributes("id")?.Value, If(name = "a", c.Attributes("name")?.Value, Nothing))
                    If id IsNot Nothing Then Marks.Add(Tuple.Create(Txt.Length, id))
                    Select Case name
                        Case "br" : AddText(ChrW(11), f, True)
                        Case "img"
                            Dim src = Uri.UnescapeDataString(HtmlEntity.DeEntitize(c.GetAttributeValue("src", "")))
                            If src.StartsWith("file:") Then src = New Uri(src).LocalPath
                            If src <> "" Then
                                Dim path = If(IO.Path.IsPathRooted(src), src, IO.Path.GetFullPath(IO.Path.Combine(Dir, src.Replace("\", "/"))))
                                Dim pic As New InlineShape With {.LinkPath = path, .SaveWithDoc = False, .Ext = IO.Path.GetExtension(path), .AlternativeText = c.GetAttributeValue("alt", "")}
                                ' A missing width or height attribute becomes 100 pixels here (75
                                ' points), whereas Word uses the picture's own size.
                                pic.Width = CSng(Val(c.GetAttributeValue("width", "100")) * 0.75) : pic.Height = CSng(Val(c.GetAttributeValue("height", "100")) * 0.75)
                                Pics.Add(Tuple.Create(Txt.Length, pic))
                                Txt.Append(ChrW(1)) : Fmts.Add(f) : Pars.Add(Nothing) : Pending = True
                            End If
                        Case "p", "div", "h1", "h2", "h3", "h4", "h5", "h6", "blockquote", "li", "pre", "dt", "dd", "center", "address", "section", "article", "header", "footer", "aside", "nav", "figure", "figcaption", "body", "html"
                            EndPara(pf, f, False)
                            Dim npf = pf.Clone()
                            If name.Length = 2 AndAlso name(0) = "h"c AndAlso Char.IsDigit(name(1)) Then
                                npf.Style = "Heading " & name(1)
                                Dim st = Doc.StyleList.FirstOrDefault(Function(x) x.NameLocal = npf.Style)
                                cf = If(st IsNot Nothing, st.CF.Clone(), f.Clone())
                                If st Is Nothing Then cf.Bold = True : cf.Size = {24, 18, 14, 12, 10, 8}(AscW(name(1)) - 49)
                            End If
                            If name = "blockquote" Then npf.LeftIndent += 36 : npf.RightIndent += 36
                            If name = "center" Then npf.Alignment = 1
                            If name = "li" Then
                                Dim ordered = c.ParentNode IsNot Nothing AndAlso c.ParentNode.Name = "ol"
                                npf.Style = "List Paragraph" : npf.ListType = If(ordered, WdListType.wdListSimpleNumbering, WdListType.wdListBullet)
                                npf.ListText = If(ordered, "%" & pf.ListLevel & ".", ChrW(&H2022)) : npf.ListNumFmt = "decimal"
                            End If
                            Styled(c, cf, npf)
                            Walk(c, cf, npf, pre OrElse name = "pre")
                            EndPara(npf, cf, {"p", "h1", "h2", "h3", "h4", "h5", "h6", "pre"}.Contains(name))
                        Case "ul", "ol"
                            EndPara(pf, f, False)
                            Dim npf = pf.Clone()
                            ListId += 1
                            npf.ListId = ListId : npf.ListLevel = If(pf.ListType <> 0, pf.ListLevel + 1, 1) : npf.ListType = 0
                            Styled(c, cf, npf)
                            Walk(c, cf, npf, pre)
                        Case "table"
                            EndPara(pf, f, False)
                            For Each tr In c.Descendants("tr").Where(Function(x) x.Ancestors("table").FirstOrDefault() Is c)
                                For Each td In tr.ChildNodes.Where(Function(x) x.Name = "td" OrElse x.Name = "th")
                                    Dim cpf = pf.Clone() : cpf.InTable = True
                                    Dim tf = f
                                    Styled(td, tf, cpf)
                                    If td.Name = "th" Then tf = tf.Clone() : tf.Bold = True
                                    Dim cs = Txt.Length
                                    Walk(td, tf, cpf, pre)
                                    If Pending OrElse Txt.Length = cs Then EndPara(cpf, tf, True)
                                    Txt(Txt.Length - 1) = ChrW(7)
                                Next
                                Dim rpf = pf.Clone() : rpf.InTable = True : rpf.RowEnd = True
                                Txt.Append(ChrW(7)) : Fmts.Add(f) : Pars.Add(rpf)
                            Next
                        Case Else
                            Styled(c, cf, Nothing)
                            Walk(c, cf, pf, pre)
                    End Select
                Next
            End Sub
        End Class

        Sub Import(r As Range, f As String)
            Dim path = f.Replace("\", "/")
            Dim html As New HtmlDocument()
            html.Load(path, Encoding.UTF8)
            Dim doc = r.St.Doc
            Dim im As New Importer With {.Doc = doc, .Dir = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))}
            Dim normal = doc.StyleList.FirstOrDefault(Function(x) x.NameLocal = "Normal")
            Dim basePf As New ParaFmt
            im.Walk(html.DocumentNode, If(normal?.CF, r.St.FmtAt(r.S)).Clone(), basePf, False)
            im.EndPara(basePf, If(im.Fmts.LastOrDefault(), New CharFmt), False)
            Dim p = r.St.Edit(r.S, r.E, im.Txt.ToString(), im.Fmts, im.Pars)
            For Each pic In im.Pics
                pic.Item2.R = New Range(r.St, p + pic.Item1, p + pic.Item1 + 1)
                r.St.Objs.Add(pic.Item2)
            Next
            For Each m In im.Marks
                doc.BookmarkList.RemoveAll(Function(b) b.Name = m.Item2)
                doc.BookmarkList.Add(New Bookmark With {.Doc = doc, .Name = m.Item2, .R = New Range(r.St, p + m.Item1, p + m.Item1)})
            Next
            r.SetRange(p, p + im.Txt.Length)
        End Sub
#End Region

#Region "Export"
        Private Function Esc(s As String) As String
            Return s.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace(ChrW(160), "&nbsp;")
        End Function

        ' Word's class for a paragraph style: Mso before built-in names, spaces left out.
        Private Function ClassOf(style As String) As String
            Dim n = style.Replace(" ", "")
            Return If(Styles.BuiltInNames.ContainsValue(style) OrElse {"Subtitle", "Quote", "Intense Quote", "No Spacing"}.Contains(style), "Mso" & n, n)
        End Function

        Private Function NoteNumber(n As Integer, style As WdNoteNumberStyle) As String
            Select Case style
                Case WdNoteNumberStyle.wdNoteNumberStyleLowercaseRoman : Return Lists.Number(n, "lowerRoman")
                Case WdNoteNumberStyle.wdNoteNumberStyleUppercaseRoman : Return Lists.Number(n, "upperRoman")
                Case WdNoteNumberStyle.wdNoteNumberStyleLowercaseLetter : Return Lists.Number(n, "lowerLetter")
                Case WdNoteNumberStyle.wdNoteNumberStyleUppercaseLetter : Return Lists.Number(n, "upperLetter")
                Case WdNoteNumberStyle.wdNoteNumberStyleSymbol : Return New String("*"c, (n - 1) \ 4 + 1)
                Case Else : Return n.ToString()
            End Select
        End Function

        Private Class Exporter
            Public Doc As Document
            Public FilesDir As String
            Public FilesName As String
            Public Images As Integer
            Public EndnoteHtml As New StringBuilder
            Public NoteCount As Integer

            ' The inline HTML of [a, b) of a story.
            Function Runs(st As Story, a As Integer, b As Integer) As String
                ' Only the properties tested below reach the HTML; font size, color and any font
                ' name other than Symbol are left out here, whereas Word's filtered export writes
                ' them as span styles.
                Dim sb As New StringBuilder
                Dim i = a
                While i < b
                    Dim f = st.F(i)
                    Dim j = i
                    Dim sbr As New StringBuilder
                    While j < b AndAlso st.F(j) Is f AndAlso st.T(j) <> ChrW(1) AndAlso st.T(j) <> ChrW(2)
                        Dim c = st.T(j)
                        Select Case c
                            Case ChrW(11) : sbr.Append("<br>")
                            Case ChrW(12) : sbr.Append("<br clear=all style='page-break-before:always'>")
                            Case vbTab(0) : sbr.Append("&nbsp;&nbsp;&nbsp; ")
                            Case ChrW(31), ChrW(7)
                            Case ChrW(30) : sbr.Append("-")
                            Case Else : sbr.Append(Esc(c))
                        End Select
                        j += 1
                    End While
                    Dim inner As String
                    If j = i Then
                        inner = Special(st, i) : j = i + 1
                    Else
                        inner = sbr.ToString()
                    End If
                    If f.Name = "Symbol" Then inner = "<span style='font-family:Symbol'>" & inner & "</span>"
                    If f.SmallCaps Then inner = "<span style='font-variant:small-caps'>" & inner & "</span>"
                    If f.AllCaps Then inner = "<span style='text-transform:uppercase'>" & inner & "</span>"
                    If f.Hidden Then inner = "<span style='display:none'>" & inner & "</span>"
                    If f.Superscript Then inner = "<sup>" & inner & "</sup>"
                    If f.Subscript Then inner = "<sub>" & inner & "</sub>"
                    If f.StrikeThrough Then inner = "<s>" & inner & "</s>"
                    If f.Underline <> 0 Then inner = "<u>" & inner & "</u>"
                    If f.Italic Then inner = "<i>" & inner & "</i>"
                    If f.Bold Then inner = "<b>" & inner & "</b>"
                    If f.Link IsNot Nothing Then inner = "<a href=""" & Esc(f.Link) & """>" & inner & "</a>"
                    sb.Append(inner)
                    i = j
                End While
                Return sb.ToString()
            End Function

            ' A picture or a note reference at position i.
            Function Special(st As Story, i As Integer) As String
                If st.T(i) = ChrW(1) Then
                    Dim pic = st.Objs.OfType(Of InlineShape)().FirstOrDefault(Function(x) x.R.S = i)
                    Dim data = pic?.Bytes()
                    If data Is Nothing Then Return ""
                    Images += 1
                    Dim name = "image" & Images.ToString("000") & If(pic.Ext, ".png").ToLower()
                    IO.Directory.CreateDirectory(FilesDir)
                    IO.File.WriteAllBytes(IO.Path.Combine(FilesDir, name), data)
                    Return "<img width=" & CInt(pic.Width * 4 / 3) & " height=" & CInt(pic.Height * 4 / 3) & " src=""" & FilesName & "/" & name & """ alt=""" & Esc(pic.AlternativeText) & """>"
                End If
                Dim n = Doc.NoteList.FirstOrDefault(Function(x) x.Ref.St Is st AndAlso x.Ref.S = i)
                If n Is Nothing Then Return ""
                NoteCount += 1
                ' Footnotes and endnotes share one counter, the endnote number style and the
                ' MsoEndnoteReference class in this stub, and all their text goes into one block
                ' after the body. Word numbers footnotes and endnotes separately, marks footnotes
                ' with MsoFootnoteReference and writes the two kinds in separate sections.
                Dim k = If(n.IsEnd, "edn", "ftn"), num = NoteNumber(NoteCount, Doc.EndnoteStyle)
                Dim mark = "<span class=MsoEndnoteReference><span class=MsoEndnoteReference>[" & num & "]</span></span>"
                EndnoteHtml.Append("<div id=" & k & NoteCount & ">")
                Dim body = Blocks(n.St, 0, n.St.Length)
                Dim back = "<a href=""#_" & k & "ref" & NoteCount & """ name=""_" & k & NoteCount & """ title="""">" & mark & "</a> "
                Dim at = body.IndexOf(">"c) + 1
                EndnoteHtml.Append(If(at > 0 AndAlso body.StartsWith("<p"), body.Insert(at, back), back & body)).Append("</div>")
                Return "<a href=""#_" & k & NoteCount & """ name=""_" & k & "ref" & NoteCount & """ title="""">" & mark & "</a>"
            End Function

            Function Blocks(st As Story, a As Integer, b As Integer) As String
                Dim sb As New StringBuilder
                Dim ms = st.MarkList()
                Dim k = st.MarkIndex(a), ps = a
                While k < ms.Count AndAlso ms(k) < b
                    Dim pf = st.Pf(ms(k))
                    If pf.InTable Then
                        Dim ext = Tables.Extents(st).First(Function(x) x.Item2 > ms(k))
                        Dim g = New Table With {.St = st, .Anchor = New Range(st, ext.Item1, ext.Item1)}.Grid()
                        sb.Append("<table class=MsoTableGrid border=1 cellspacing=0 cellpadding=0 style='border-collapse:collapse;border:none'>")
                        For Each row In g
                            sb.Append("<tr>")
                            For Each c In row
                                sb.Append("<td valign=top style='border:solid windowtext 1.0pt;padding:0cm 5.4pt 0cm 5.4pt'>")
                                Dim cs = c.Item1
                                For Each m In ms.Where(Function(x) x >= c.Item1 AndAlso x < c.Item2)
                                    sb.Append(Para(st, cs, m, "", "")) : cs = m + 1
                                Next
                                sb.Append("</td>")
                            Next
                            sb.Append("</tr>")
                        Next
                        sb.Append("</table>")
                        While k < ms.Count AndAlso ms(k) < ext.Item2 : k += 1 : End While
                        ps = ext.Item2
                        Continue While
                    End If
                    Dim suffix = ""
                    If pf.ListType <> 0 Then
                        Dim prevList = k > 0 AndAlso st.Pf(ms(k - 1)).ListType <> 0
                        Dim nextList = k + 1 < ms.Count AndAlso st.Pf(ms(k + 1)).ListType <> 0
                        suffix = If(Not prevList AndAlso Not nextList, "", If(Not prevList, "CxSpFirst", If(nextList, "CxSpMiddle", "CxSpLast")))
                    End If
                    Dim marker = ""
                    If pf.ListType <> 0 Then
                        Dim ls = New Range(st, ps, ps).ListFormat.ListString
                        marker = If(pf.ListType = WdListType.wdListBullet AndAlso (ls = ChrW(&H2022) OrElse ls = ChrW(&HF0B7) OrElse ls = ""), ChrW(&HB7), Esc(ls)) &
                                 "<span style='font:7.0pt ""Times New Roman""'>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp; </span>"
                    End If
                    sb.Append(Para(st, ps, ms(k), suffix, marker))
                    ps = ms(k) + 1 : k += 1
                End While
                Return sb.ToString()
            End Function

            Function Para(st As Story, a As Integer, mark As Integer, suffix As String, marker As String) As String
                Dim pf = st.Pf(mark)
                Dim inner = Runs(st, a, mark)
                If inner = "" AndAlso marker = "" Then inner = "&nbsp;"
                Dim h = System.Text.RegularExpressions.Regex.Match(pf.Style, "^Heading ([1-6])$")
                If h.Success Then Return "<h" & h.Groups(1).Value & ">" & inner & "</h" & h.Groups(1).Value & ">" & vbCrLf
                Dim style As New List(Of String)
                If pf.Alignment = 1 Then style.Add("text-align:center")
                If pf.Alignment = 2 Then style.Add("text-align:right")
                If pf.Alignment = 3 Then style.Add("text-align:justify")
                If pf.LeftIndent <> 0 Then style.Add("margin-left:" & pf.LeftIndent.ToString(Globalization.CultureInfo.InvariantCulture) & "pt")
                If pf.FirstLineIndent <> 0 Then style.Add("text-indent:" & pf.FirstLineIndent.ToString(Globalization.CultureInfo.InvariantCulture) & "pt")
                Return "<p class=" & ClassOf(If(pf.ListType <> 0 AndAlso pf.Style = "Normal", "List Paragraph", pf.Style)) & suffix & If(style.Count > 0, " style='" & String.Join(";", style) & "'", "") & ">" & marker & inner & "</p>" & vbCrLf
            End Function
        End Class

        Sub Export(doc As Document, f As String)
            Dim baseName = IO.Path.GetFileNameWithoutExtension(f)
            Dim ex As New Exporter With {.Doc = doc, .FilesName = baseName & "_files", .FilesDir = IO.Path.Combine(IO.Path.GetDirectoryName(f), baseName & "_files")}
            Dim body = ex.Blocks(doc.Main, 0, doc.Main.Length)
            Dim css As New StringBuilder
            For Each s In doc.StyleList.Where(Function(x) x.Type = WdStyleType.wdStyleTypeParagraph)
                Dim c = ClassOf(s.NameLocal)
                Dim sel = If(s.NameLocal.StartsWith("Heading "), "h" & s.NameLocal.Substring(8), "p." & c & ", li." & c & ", div." & c)
                css.Append(sel & vbCrLf & vbTab & "{margin-top:" & s.PF.SpaceBefore & "pt;" & vbCrLf & vbTab & "margin-bottom:" & s.PF.SpaceAfter & "pt;" & vbCrLf & vbTab &
                           "font-size:" & s.CF.Size.ToString(Globalization.CultureInfo.InvariantCulture) & "pt;" & vbCrLf & vbTab & "font-family:""" & s.CF.Name & """,serif;}" & vbCrLf)
            Next
            Dim html As New StringBuilder
            html.Append("<html>" & vbCrLf & vbCrLf & "<head>" & vbCrLf & "<meta http-equiv=Content-Type content=""text/html; charset=utf-8"">" & vbCrLf)
            html.Append("<meta name=Generator content=""Word stand-in (filtered)"">" & vbCrLf)
            html.Append("<title>" & Esc(CStr(doc.Props("Title").Value)) & "</title>" & vbCrLf)
            html.Append("<style>" & vbCrLf & "<!--" & vbCrLf & " /* Style Definitions */" & vbCrLf & css.ToString() & "-->" & vbCrLf & "</style>" & vbCrLf & vbCrLf & "</head>" & vbCrLf & vbCrLf)
            html.Append("<body lang=EN-US style='word-wrap:break-word'>" & vbCrLf & vbCrLf & "<div class=WordSection1>" & vbCrLf & vbCrLf & body & vbCrLf & "</div>" & vbCrLf)
            If ex.EndnoteHtml.Length > 0 Then html.Append("<div><br clear=all>" & vbCrLf & vbCrLf & "<hr align=left size=1 width=""33%"">" & vbCrLf & vbCrLf & ex.EndnoteHtml.ToString() & vbCrLf & "</div>" & vbCrLf)
            html.Append(vbCrLf & "</body>" & vbCrLf & vbCrLf & "</html>" & vbCrLf)
            IO.File.WriteAllText(f, html.ToString(), New UTF8Encoding(False))
        End Sub
#End Region
    End Module
End Namespace
