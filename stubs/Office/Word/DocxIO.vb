' Stand-in for Microsoft Word (not Microsoft's code): .docx reading and writing as WordprocessingML
' through System.IO.Packaging, and the Flat-OPC text of WordOpenXML.
Imports System.IO.Packaging
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Word
    Friend Module DocxIO
        ReadOnly W As XNamespace = "http://schemas.openxmlformats.org/wordprocessingml/2006/main"
        ReadOnly RN As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        ReadOnly MathNs As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/math"
        ReadOnly WPD As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/wordprocessingDrawing"
        ReadOnly DA As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/main"
        ReadOnly PicNs As XNamespace = "http://schemas.openxmlformats.org/drawingml/2006/picture"
        ReadOnly VML As XNamespace = "urn:schemas-microsoft-com:vml"
        ReadOnly WPS As XNamespace = "http://schemas.microsoft.com/office/word/2010/wordprocessingShape"
        Const RT As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/"
        Const CT As String = "application/vnd.openxmlformats-officedocument.wordprocessingml."
        ReadOnly Highlights As String() = {"none", "black", "blue", "cyan", "green", "magenta", "red", "yellow", "white", "darkBlue", "darkCyan", "darkGreen", "darkMagenta", "darkRed", "darkYellow", "darkGray", "lightGray"}

        Function IsPackage(f As String) As Boolean
            Using s = IO.File.OpenRead(f)
                Return s.ReadByte() = &H50 AndAlso s.ReadByte() = &H4B
            End Using
        End Function

        Private Function Val(e As XElement, Optional name As String = "val") As String
            Return e?.Attribute(W + name)?.Value
        End Function
        Private Function Pt(s As String) As Single
            Return If(s Is Nothing, 0, CSng(Double.Parse(s, Globalization.CultureInfo.InvariantCulture) / 20))
        End Function
        Private Function IsOn(e As XElement) As Boolean
            Return e IsNot Nothing AndAlso Not {"0", "false", "off"}.Contains(Val(e))
        End Function

#Region "Reading"
        ' The content of one story while it is read.
        Private Class Builder
            Public St As Story
            Public T As New Text.StringBuilder
            Public F As New List(Of CharFmt)
            Public P As New List(Of ParaFmt)
            Public Later As New List(Of Action)
            Public Part As PackagePart
            Public Fields As New Stack(Of Tuple(Of Integer, Text.StringBuilder))
            Public Marks As New Dictionary(Of String, Integer)
            Sub Add(s As String, cf As CharFmt, Optional pf As ParaFmt = Nothing)
                For Each c In s
                    T.Append(c) : F.Add(cf) : P.Add(If(Story.IsMark(c), pf, Nothing))
                Next
            End Sub
            Sub Finish()
                If T.Length = 0 OrElse Not Story.IsMark(T(T.Length - 1)) Then Add(vbCr, If(F.LastOrDefault(), New CharFmt), New ParaFmt)
                St.T = T.ToString() : St.F = F : St.Pf = P : St.Version += 1
                For Each a In Later
                    a()
                Next
            End Sub
        End Class

        Private Class Reader
            Public Doc As Document
            Public Pkg As Package
            Public StyleP As New Dictionary(Of String, ParaFmt)
            Public StyleC As New Dictionary(Of String, CharFmt)
            Public StyleName As New Dictionary(Of String, String)
            Public DefaultStyle As String = "Normal"
            Public DefC As New CharFmt
            Public DefP As New ParaFmt
            Public NumAbs As New Dictionary(Of String, XElement)
            Public NumOf As New Dictionary(Of String, String)
            Public Comments As New Dictionary(Of String, Comment)
            Public NoteXml As New Dictionary(Of String, XElement)

            Function Part(from As PackagePart, type As String) As PackagePart
                Dim r = from.GetRelationshipsByType(RT & type).FirstOrDefault()
                If r Is Nothing Then Return Nothing
                Return Pkg.GetPart(PackUriHelper.ResolvePartUri(from.Uri, r.TargetUri))
            End Function
            Function Xml(p As PackagePart) As XElement
                Using s = p.GetStream()
                    Return XDocument.Load(s).Root
                End Using
            End Function

            Sub ApplyR(f As CharFmt, rPr As XElement)
                If rPr Is Nothing Then Return
                Dim cs = Val(rPr.Element(W + "rStyle"))
                If cs IsNot Nothing AndAlso StyleC.ContainsKey(cs) Then ApplyR(f, StyleDef(cs))
                Dim fonts = rPr.Element(W + "rFonts")
                ' A font given only through a theme attribute such as asciiTheme leaves the name
                ' unchanged in this stub, while Word resolves theme fonts from the document's
                ' theme.
                If fonts IsNot Nothing Then f.Name = If(Val(fonts, "ascii"), If(Val(fonts, "hAnsi"), f.Name))
                Dim sz = Val(rPr.Element(W + "sz"))
                If sz IsNot Nothing Then f.Size = CSng(Double.Parse(sz, Globalization.CultureInfo.InvariantCulture) / 2)
                ' A double strike here only sets StrikeThrough, unlike Word, which reports it
                ' through the separate DoubleStrikeThrough property.
                For Each kv In {Tuple.Create("b", "Bold"), Tuple.Create("i", "Italic"), Tuple.Create("strike", "StrikeThrough"), Tuple.Create("dstrike", "StrikeThrough"), Tuple.Create("smallCaps", "SmallCaps"), Tuple.Create("caps", "AllCaps"), Tuple.Create("vanish", "Hidden")}
                    Dim e = rPr.Element(W + kv.Item1)
                    If e IsNot Nothing Then f.SetV(kv.Item2, IsOn(e))
                Next
                Dim u = rPr.Element(W + "u")
                ' Any underline kind other than none reads here as 1, and any nonzero Underline is
                ' written back as single, unlike Word, which keeps double, dotted, wavy and the
                ' other WdUnderline kinds apart.
                If u IsNot Nothing Then f.Underline = If(Val(u) = "none", 0, 1)
                Dim va = Val(rPr.Element(W + "vertAlign"))
                If va IsNot Nothing Then f.Superscript = va = "superscript" : f.Subscript = va = "subscript"
                Dim hl = Val(rPr.Element(W + "highlight"))
                If hl IsNot Nothing Then f.Highlight = Math.Max(0, Array.IndexOf(Highlights, hl))
                Dim col = Val(rPr.Element(W + "color"))
                If col IsNot Nothing Then f.Color = If(col = "auto", WdColor.wdColorAutomatic, CInt(Convert.ToInt32(col, 16) >> 16 Or (Convert.ToInt32(col, 16) And &HFF00) Or (Convert.ToInt32(col, 16) And &HFF) << 16))
                Dim lang = Val(rPr.Element(W + "lang"))
                If lang IsNot Nothing Then
                    Try
                        f.LanguageID = Globalization.CultureInfo.GetCultureInfo(lang).LCID
                    Catch
                    End Try
                End If
            End Sub
            Private StyleEls As New Dictionary(Of String, XElement)
            Function StyleDef(id As String) As XElement
                Return StyleEls(id).Element(W + "rPr")
            End Function

            Sub ApplyP(p As ParaFmt, pPr As XElement)
                If pPr Is Nothing Then Return
                Select Case Val(pPr.Element(W + "jc"))
                    Case "center" : p.Alignment = 1
                    Case "right", "end" : p.Alignment = 2
                    ' The distribute value reads here as 3, the same as justified, unlike Word,
                    ' which has its own wdAlignParagraphDistribute value of 4.
                    Case "both", "distribute" : p.Alignment = 3
                    Case "left", "start" : p.Alignment = 0
                End Select
                Dim ind = pPr.Element(W + "ind")
                If ind IsNot Nothing Then
                    If If(Val(ind, "left"), Val(ind, "start")) IsNot Nothing Then p.LeftIndent = Pt(If(Val(ind, "left"), Val(ind, "start")))
                    If If(Val(ind, "right"), Val(ind, "end")) IsNot Nothing Then p.RightIndent = Pt(If(Val(ind, "right"), Val(ind, "end")))
                    If Val(ind, "firstLine") IsNot Nothing Then p.FirstLineIndent = Pt(Val(ind, "firstLine"))
                    If Val(ind, "hanging") IsNot Nothing Then p.FirstLineIndent = -Pt(Val(ind, "hanging"))
                End If
                Dim sp = pPr.Element(W + "spacing")
                ' Only before and after spacing are read from w:spacing, so line spacing in a file
                ' is lost here, unlike Word, which loads it into LineSpacing and LineSpacingRule.
                If Val(sp, "before") IsNot Nothing Then p.SpaceBefore = Pt(Val(sp, "before"))
                If Val(sp, "after") IsNot Nothing Then p.SpaceAfter = Pt(Val(sp, "after"))
                If pPr.Element(W + "framePr") IsNot Nothing Then p.Frame = True
                Dim num = pPr.Element(W + "numPr")
                If num IsNot Nothing Then
                    Dim id = Val(num.Element(W + "numId")), lvl = CInt(If(Val(num.Element(W + "ilvl")), "0"))
                    p.ListType = 0
                    If id IsNot Nothing AndAlso NumOf.ContainsKey(id) AndAlso NumAbs.ContainsKey(NumOf(id)) Then
                        Dim l = NumAbs(NumOf(id)).Elements(W + "lvl").FirstOrDefault(Function(x) Val(x, "ilvl") = CStr(lvl))
                        p.ListNumFmt = If(Val(l?.Element(W + "numFmt")), "decimal")
                        p.ListText = If(Val(l?.Element(W + "lvlText")), "")
                        p.ListType = If(p.ListNumFmt = "bullet", WdListType.wdListBullet, WdListType.wdListSimpleNumbering)
                        p.ListId = CInt(id) : p.ListLevel = lvl + 1
                    End If
                End If
            End Sub

            Sub LoadStyles(main As PackagePart)
                Dim sp = Part(main, "styles")
                If sp IsNot Nothing Then
                    Dim root = Xml(sp)
                    Dim dd = root.Element(W + "docDefaults")
                    ApplyR(DefC, dd?.Element(W + "rPrDefault")?.Element(W + "rPr"))
                    ApplyP(DefP, dd?.Element(W + "pPrDefault")?.Element(W + "pPr"))
                    For Each s In root.Elements(W + "style")
                        StyleEls(Val(s, "styleId")) = s
                    Next
                End If
                Doc.StyleList.Clear()
                For Each id In StyleEls.Keys.ToList()
                    Resolve(id, 0)
                Next
            End Sub
            Sub Resolve(id As String, depth As Integer)
                If StyleP.ContainsKey(id) OrElse Not StyleEls.ContainsKey(id) Then Return
                Dim s = StyleEls(id)
                Dim based = Val(s.Element(W + "basedOn"))
                If based IsNot Nothing AndAlso depth < 20 Then Resolve(based, depth + 1)
                Dim pf = If(based IsNot Nothing AndAlso StyleP.ContainsKey(based), StyleP(based), DefP).Clone()
                Dim cf = If(based IsNot Nothing AndAlso StyleC.ContainsKey(based), StyleC(based), DefC).Clone()
                ApplyP(pf, s.Element(W + "pPr")) : ApplyR(cf, s.Element(W + "rPr"))
                Dim name = If(Val(s.Element(W + "name")), id)
                name = Char.ToUpper(name(0)) & name.Substring(1)
                pf.Style = name
                StyleP(id) = pf : StyleC(id) = cf : StyleName(id) = name
                Dim t = Val(s, "type"), dflt = Val(s, "default")
                If t = "paragraph" AndAlso (dflt = "1" OrElse dflt = "true") Then DefaultStyle = id
                Doc.StyleList.Add(New Style With {.Doc = Doc, .NameLocal = name, .PF = pf, .CF = cf, .BaseStyle = If(based IsNot Nothing AndAlso StyleName.ContainsKey(based), StyleName(based), ""),
                                  .Type = If(t = "character", WdStyleType.wdStyleTypeCharacter, If(t = "table", WdStyleType.wdStyleTypeTable, If(t = "numbering", WdStyleType.wdStyleTypeList, WdStyleType.wdStyleTypeParagraph)))})
            End Sub

            ' The paragraphs and tables of a body, cell, note, header or text box.
            Sub Blocks(b As Builder, parent As XElement, inTable As Boolean)
                For Each e In parent.Elements()
                    If e.Name = W + "p" Then
                        Para(b, e, inTable)
                    ElseIf e.Name = W + "tbl" Then
                        For Each tr In e.Elements(W + "tr")
                            For Each tc In tr.Elements(W + "tc")
                                Blocks(b, tc, True)
                                If b.T.Length > 0 AndAlso b.T(b.T.Length - 1) = vbCr Then b.T(b.T.Length - 1) = ChrW(7) Else b.Add(ChrW(7), DefC, New ParaFmt With {.InTable = True})
                            Next
                            Dim rp = b.P.LastOrDefault(Function(x) x IsNot Nothing)
                            Dim rowEnd = If(rp, New ParaFmt).Clone()
                            rowEnd.InTable = True : rowEnd.RowEnd = True : rowEnd.ListType = 0
                            b.Add(ChrW(7), If(b.F.LastOrDefault(), DefC), rowEnd)
                        Next
                    ElseIf e.Name = W + "sdt" Then
                        Blocks(b, e.Element(W + "sdtContent"), inTable)
                    ElseIf e.Name = W + "sectPr" Then
                        ' Only a section break that is a direct child of the body is seen. Breaks
                        ' held in a paragraph's properties are skipped, so the whole document gets
                        ' one page setup, unlike Word, which keeps a Sections collection with its
                        ' own setup for each section.
                        Dim pg = e.Element(W + "pgSz"), mar = e.Element(W + "pgMar")
                        If Val(pg, "w") IsNot Nothing Then Doc.Setup.PageWidth = Pt(Val(pg, "w")) : Doc.Setup.PageHeight = Pt(Val(pg, "h"))
                        If mar IsNot Nothing Then
                            Doc.Setup.LeftMargin = Pt(Val(mar, "left")) : Doc.Setup.RightMargin = Pt(Val(mar, "right"))
                            Doc.Setup.TopMargin = Pt(Val(mar, "top")) : Doc.Setup.BottomMargin = Pt(Val(mar, "bottom"))
                        End If
                        For Each hr In e.Elements().Where(Function(x) x.Name = W + "headerReference" OrElse x.Name = W + "footerReference")
                            Dim foot = hr.Name.LocalName.StartsWith("footer")
                            Dim idx = If(Val(hr, "type") = "first", 2, If(Val(hr, "type") = "even", 3, 1))
                            Dim hp = Pkg.GetPart(PackUriHelper.ResolvePartUri(b.Part.Uri, b.Part.GetRelationship(hr.Attribute(RN + "id").Value).TargetUri))
                            Dim st = New Story(Doc, CType({7, 10, 6, 9, 11, 8}(If(foot, 3, 0) + idx - 1), WdStoryType))
                            If Not Doc.HeaderFooterList.Any(Function(x) x.IsFooter = foot AndAlso x.Index = idx) Then
                                Dim hb As New Builder With {.St = st, .Part = hp}
                                Blocks(hb, Xml(hp), False) : hb.Finish()
                                Doc.HeaderFooterList.Add(New HeaderFooter With {.St = st, .IsFooter = foot, .Index = CType(idx, WdHeaderFooterIndex)})
                            End If
                        Next
                    End If
                Next
            End Sub

            Sub Para(b As Builder, p As XElement, inTable As Boolean)
                Dim pPr = p.Element(W + "pPr")
                Dim sid = If(Val(pPr?.Element(W + "pStyle")), DefaultStyle)
                Dim pf = If(StyleP.ContainsKey(sid), StyleP(sid), DefP).Clone()
                Dim cf = If(StyleC.ContainsKey(sid), StyleC(sid), DefC).Clone()
                If Not StyleP.ContainsKey(sid) Then pf.Style = sid
                ApplyP(pf, pPr)
                pf.InTable = inTable
                Inline(b, p, cf)
                Dim mf = cf.Clone()
                ApplyR(mf, pPr?.Element(W + "rPr"))
                b.Add(vbCr, mf, pf)
            End Sub

            Sub Inline(b As Builder, parent As XElement, cf As CharFmt, Optional link As String = Nothing, Optional rev As Integer = 0)
                For Each e In parent.Elements()
                    Dim start = b.T.Length
                    Select Case e.Name.LocalName
                        Case "r" : Run(b, e, cf, link)
                        Case "hyperlink"
                            Dim rid = e.Attribute(RN + "id")?.Value
                            Dim target = If(rid Is Nothing, "", b.Part.GetRelationship(rid).TargetUri.OriginalString)
                            If Val(e, "anchor") IsNot Nothing Then target &= "#" & Val(e, "anchor")
                            Inline(b, e, cf, target, rev)
                        Case "ins", "del", "moveFrom", "moveTo"
                            ' Moved-from and moved-to text is recorded here as a plain deletion or
                            ' insertion, unlike Word, which reports these as wdRevisionMovedFrom
                            ' and wdRevisionMovedTo. Formatting changes are not read as revisions
                            ' at all.
                            Inline(b, e, cf, link, If(e.Name.LocalName = "ins" OrElse e.Name.LocalName = "moveTo", 1, 2))
                            If rev = 0 Then
                                Dim t = If(e.Name.LocalName = "ins" OrElse e.Name.LocalName = "moveTo", 1, 2), a = start, z = b.T.Length, au = If(Val(e, "author"), "")
                                If z > a Then b.Later.Add(Sub() Doc.RevisionList.Add(New Revision With {.R = New Range(b.St, a, z), .Type = t, .Author = au}))
                            End If
                        Case "fldSimple", "smartTag", "customXml", "sdt", "sdtContent", "dir", "bdo"
                            Inline(b, If(e.Element(W + "sdtContent"), e), cf, link, rev)
                            If e.Name.LocalName = "fldSimple" Then AddField(b, start, Val(e, "instr"))
                        Case "bookmarkStart" : b.Marks("b" & Val(e, "id")) = start : b.Marks("n" & Val(e, "id")) = 0 : BookmarkName(b, Val(e, "id"), Val(e, "name"))
                        Case "bookmarkEnd"
                            Dim id = Val(e, "id"), z = start
                            ' Bookmarks whose names start with an underscore are dropped entirely
                            ' in this stub, unlike Word, which keeps these hidden bookmarks and
                            ' lists them when Bookmarks.ShowHidden is True.
                            If b.Marks.ContainsKey("b" & id) AndAlso Names.ContainsKey(id) AndAlso Not Names(id).StartsWith("_") Then
                                Dim a = b.Marks("b" & id), nm = Names(id)
                                b.Later.Add(Sub() Doc.BookmarkList.Add(New Bookmark With {.Doc = Doc, .Name = nm, .R = New Range(b.St, a, z)}))
                            End If
                        Case "commentRangeStart" : b.Marks("c" & Val(e, "id")) = start
                        Case "commentRangeEnd"
                            Dim id = Val(e, "id"), z = start
                            If Comments.ContainsKey(id) Then
                                Dim a = If(b.Marks.ContainsKey("c" & id), b.Marks("c" & id), z), c = Comments(id)
                                b.Later.Add(Sub() c.Scope_ = New Range(b.St, a, z))
                            End If
                        Case "oMathPara" : Inline(b, e, cf, link, rev)
                        Case "oMath"
                            b.Add(String.Concat(e.Descendants(MathNs + "t").Select(Function(x) x.Value)), cf)
                            Dim z = b.T.Length, xml = e.ToString(SaveOptions.DisableFormatting)
                            If z > start Then b.Later.Add(Sub() b.St.Objs.Add(New OMath With {.R = New Range(b.St, start, z), .Xml = xml}))
                    End Select
                Next
            End Sub
            Private Names As New Dictionary(Of String, String)
            Sub BookmarkName(b As Builder, id As String, name As String)
                Names(id) = name
            End Sub
            Sub AddField(b As Builder, start As Integer, code As String)
                Dim z = b.T.Length
                b.Later.Add(Sub() b.St.Objs.Add(New Field With {.R = New Range(b.St, start, z), .Code = If(code, "").Trim()}))
            End Sub

            Sub Run(b As Builder, r As XElement, baseF As CharFmt, link As String)
                Dim f = baseF.Clone()
                ApplyR(f, r.Element(W + "rPr"))
                f.Link = link
                For Each e In r.Elements()
                    Dim pos = b.T.Length
                    Select Case e.Name.LocalName
                        Case "t", "delText" : b.Add(e.Value, f)
                        Case "tab" : b.Add(vbTab, f)
                        Case "br" : b.Add(If(Val(e, "type") = "page", ChrW(12), ChrW(11)), f)
                        Case "cr" : b.Add(ChrW(11), f)
                        Case "softHyphen" : b.Add(ChrW(31), f)
                        Case "noBreakHyphen" : b.Add(ChrW(30), f)
                        Case "sym"
                            Dim sf = f.Clone() : sf.Name = If(Val(e, "font"), f.Name)
                            b.Add(ChrW(Convert.ToInt32(Val(e, "char"), 16)), sf)
                        Case "footnoteReference", "endnoteReference"
                            b.Add(ChrW(2), f)
                            Dim isEnd = e.Name.LocalName.StartsWith("end"), id = Val(e, "id")
                            Dim np = Part(b.Part, If(isEnd, "endnotes", "footnotes"))
                            Dim st As New Story(Doc, If(isEnd, WdStoryType.wdEndnotesStory, WdStoryType.wdFootnotesStory))
                            If np IsNot Nothing Then
                                If Not NoteXml.ContainsKey(np.Uri.OriginalString) Then NoteXml(np.Uri.OriginalString) = Xml(np)
                                Dim ne = NoteXml(np.Uri.OriginalString).Elements().FirstOrDefault(Function(x) Val(x, "id") = id)
                                Dim nb As New Builder With {.St = st, .Part = np}
                                If ne IsNot Nothing Then Blocks(nb, ne, False)
                                nb.Finish()
                            End If
                            b.Later.Add(Sub() Doc.NoteList.Add(New NoteData With {.Ref = New Range(b.St, pos, pos + 1), .St = st, .IsEnd = isEnd}))
                        Case "drawing", "pict", "object" : Drawing(b, e, f)
                        Case "fldChar"
                            Select Case Val(e, "fldCharType")
                                Case "begin" : b.Fields.Push(Tuple.Create(pos, New Text.StringBuilder()))
                                Case "separate" : If b.Fields.Count > 0 Then b.Fields.Push(Tuple.Create(pos, b.Fields.Pop().Item2))
                                Case "end"
                                    If b.Fields.Count > 0 Then
                                        Dim t = b.Fields.Pop()
                                        Dim code = t.Item2.ToString()
                                        If code.Trim() <> "" Then AddField(b, t.Item1, code)
                                    End If
                            End Select
                        Case "instrText" : If b.Fields.Count > 0 Then b.Fields.Peek().Item2.Append(e.Value)
                    End Select
                Next
            End Sub

            ' A picture (inline or floating) or a text box.
            Sub Drawing(b As Builder, e As XElement, f As CharFmt)
                Dim box = If(e.Descendants(WPS + "txbx").FirstOrDefault()?.Element(W + "txbxContent"), e.Descendants(W + "txbxContent").FirstOrDefault())
                Dim pos = b.T.Length
                If box IsNot Nothing Then
                    Dim st As New Story(Doc, WdStoryType.wdTextFrameStory)
                    Dim tb As New Builder With {.St = st, .Part = b.Part}
                    Blocks(tb, box, False) : tb.Finish()
                    b.Later.Add(Sub() Doc.ShapeList.Add(New Shape With {.Doc = Doc, .AnchorR = New Range(b.St, pos, pos), .Frame = New TextFrame With {.St = st}}))
                    Return
                End If
                Dim blip = e.Descendants(DA + "blip").FirstOrDefault()
                Dim rid = If(blip?.Attribute(RN + "embed")?.Value, e.Descendants(VML + "imagedata").FirstOrDefault()?.Attribute(RN + "id")?.Value)
                Dim lid = blip?.Attribute(RN + "link")?.Value
                If rid Is Nothing AndAlso lid Is Nothing Then Return
                Dim pic As New InlineShape
                If rid IsNot Nothing Then
                    Dim rel = b.Part.GetRelationship(rid)
                    If rel.TargetMode = TargetMode.External Then
                        pic.LinkPath = rel.TargetUri.OriginalString
                    Else
                        Dim ip = Pkg.GetPart(PackUriHelper.ResolvePartUri(b.Part.Uri, rel.TargetUri))
                        Using s = ip.GetStream(), ms As New IO.MemoryStream
                            s.CopyTo(ms) : pic.Data = ms.ToArray()
                        End Using
                        pic.Ext = IO.Path.GetExtension(ip.Uri.OriginalString)
                    End If
                End If
                If lid IsNot Nothing Then
                    pic.LinkPath = Uri.UnescapeDataString(b.Part.GetRelationship(lid).TargetUri.OriginalString).Replace("file:///", "/")
                    pic.SaveWithDoc = rid IsNot Nothing
                    If rid Is Nothing Then pic.Ext = IO.Path.GetExtension(pic.LinkPath)
                End If
                Dim ext = e.Descendants(WPD + "extent").FirstOrDefault()
                If ext IsNot Nothing Then pic.Width = CSng(CLng(ext.Attribute("cx").Value) / 12700) : pic.Height = CSng(CLng(ext.Attribute("cy").Value) / 12700)
                pic.AlternativeText = If(e.Descendants(WPD + "docPr").FirstOrDefault()?.Attribute("descr")?.Value, "")
                Dim floating = e.Element(WPD + "anchor") IsNot Nothing OrElse If(e.Descendants(VML + "shape").FirstOrDefault()?.Attribute("style")?.Value, "").Contains("position:absolute")
                If floating Then
                    b.Later.Add(Sub() Doc.ShapeList.Add(New Shape With {.Doc = Doc, .AnchorR = New Range(b.St, pos, pos), .Pic = pic, .Width = pic.Width, .Height = pic.Height}))
                Else
                    b.Add(ChrW(1), f)
                    b.Later.Add(Sub()
                                    pic.R = New Range(b.St, pos, pos + 1)
                                    b.St.Objs.Add(pic)
                                End Sub)
                End If
            End Sub
        End Class

        Sub Load(doc As Document, f As String)
            Using pkg = Package.Open(f, IO.FileMode.Open, IO.FileAccess.Read)
                Dim main = pkg.GetParts().First(Function(p) p.ContentType.StartsWith(CT & "document.main") OrElse p.ContentType.StartsWith("application/vnd.ms-word.document.macroEnabled.main") OrElse p.Uri.OriginalString = "/word/document.xml")
                Dim rd As New Reader With {.Doc = doc, .Pkg = pkg}
                rd.LoadStyles(main)
                Dim np = rd.Part(main, "numbering")
                If np IsNot Nothing Then
                    Dim root = rd.Xml(np)
                    For Each a In root.Elements(W + "abstractNum")
                        rd.NumAbs(Val(a, "abstractNumId")) = a
                    Next
                    For Each n In root.Elements(W + "num")
                        rd.NumOf(Val(n, "numId")) = Val(n.Element(W + "abstractNumId"))
                    Next
                End If
                Dim cp = rd.Part(main, "comments")
                If cp IsNot Nothing Then
                    For Each c In rd.Xml(cp).Elements(W + "comment")
                        Dim st As New Story(doc, WdStoryType.wdCommentsStory)
                        Dim cb As New Builder With {.St = st, .Part = cp}
                        rd.Blocks(cb, c, False) : cb.Finish()
                        Dim cm As New Comment With {.Doc = doc, .St = st, .Author = If(Val(c, "author"), ""), .Scope_ = New Range(doc.Main, 0, 0)}
                        rd.Comments(Val(c, "id")) = cm : doc.CommentList.Add(cm)
                    Next
                End If
                Dim b As New Builder With {.St = doc.Main, .Part = main}
                rd.Blocks(b, rd.Xml(main).Element(W + "body"), False)
                b.Finish()
                Dim pp = pkg.PackageProperties
                For Each kv In {Tuple.Create("Title", pp.Title), Tuple.Create("Author", pp.Creator), Tuple.Create("Subject", pp.Subject), Tuple.Create("Comments", pp.Description), Tuple.Create("Keywords", pp.Keywords), Tuple.Create("Category", pp.Category)}
                    doc.Props(kv.Item1).Value = If(kv.Item2, "")
                Next
                doc.Sel.SetRange(0, 0)
            End Using
        End Sub
#End Region

#Region "Writing"
        Private Class Writer
            Public Doc As Document
            Public Pkg As Package
            Public Part As PackagePart
            Public Notes As New List(Of XElement)
            Public EndNotes As New List(Of XElement)
            Public Images As Integer
            Public Fonts As New HashSet(Of String)
            Public ClipS As Integer = 0
            Public ClipE As Integer = Integer.MaxValue
            Private Ids As Integer

            Function RPr(f As CharFmt, Optional extra As XElement = Nothing) As XElement
                Fonts.Add(f.Name)
                Dim r As New XElement(W + "rPr", New XElement(W + "rFonts", New XAttribute(W + "ascii", f.Name), New XAttribute(W + "hAnsi", f.Name), New XAttribute(W + "cs", f.Name)))
                For Each kv In {Tuple.Create("b", f.Bold), Tuple.Create("i", f.Italic), Tuple.Create("caps", f.AllCaps), Tuple.Create("smallCaps", f.SmallCaps), Tuple.Create("strike", f.StrikeThrough), Tuple.Create("vanish", f.Hidden)}
                    If kv.Item2 Then r.Add(New XElement(W + kv.Item1))
                Next
                If f.Color <> 0 AndAlso f.Color <> WdColor.wdColorAutomatic Then r.Add(New XElement(W + "color", New XAttribute(W + "val", ((f.Color And &HFF) << 16 Or (f.Color And &HFF00) Or (f.Color >> 16 And &HFF)).ToString("X6"))))
                r.Add(New XElement(W + "sz", New XAttribute(W + "val", CInt(f.Size * 2))))
                If f.Highlight > 0 AndAlso f.Highlight < Highlights.Length Then r.Add(New XElement(W + "highlight", New XAttribute(W + "val", Highlights(f.Highlight))))
                If f.Underline <> 0 Then r.Add(New XElement(W + "u", New XAttribute(W + "val", "single")))
                If f.Superscript OrElse f.Subscript Then r.Add(New XElement(W + "vertAlign", New XAttribute(W + "val", If(f.Superscript, "superscript", "subscript"))))
                Try
                    r.Add(New XElement(W + "lang", New XAttribute(W + "val", Globalization.CultureInfo.GetCultureInfo(f.LanguageID).Name)))
                Catch
                End Try
                If extra IsNot Nothing Then r.AddFirst(extra)
                Return r
            End Function

            Function PPr(p As ParaFmt, markF As CharFmt) As XElement
                Dim e As New XElement(W + "pPr", New XElement(W + "pStyle", New XAttribute(W + "val", p.Style.Replace(" ", ""))))
                If p.ListType <> 0 Then e.Add(New XElement(W + "numPr", New XElement(W + "ilvl", New XAttribute(W + "val", p.ListLevel - 1)), New XElement(W + "numId", New XAttribute(W + "val", p.ListId))))
                If p.Frame Then e.Add(New XElement(W + "framePr", New XAttribute(W + "wrap", "around"), New XAttribute(W + "vAnchor", "text"), New XAttribute(W + "hAnchor", "text")))
                e.Add(New XElement(W + "spacing", New XAttribute(W + "before", CInt(p.SpaceBefore * 20)), New XAttribute(W + "after", CInt(p.SpaceAfter * 20))))
                Dim ind = New XElement(W + "ind", New XAttribute(W + "left", CInt(p.LeftIndent * 20)), New XAttribute(W + "right", CInt(p.RightIndent * 20)))
                ind.Add(If(p.FirstLineIndent < 0, New XAttribute(W + "hanging", CInt(-p.FirstLineIndent * 20)), New XAttribute(W + "firstLine", CInt(p.FirstLineIndent * 20))))
                ' Alignment values above 3 are clamped and written as justified, so a distributed
                ' paragraph does not survive a save in this stub, unlike Word.
                e.Add(ind, New XElement(W + "jc", New XAttribute(W + "val", {"left", "center", "right", "both"}(Math.Max(0, Math.Min(3, p.Alignment))))), RPr(markF))
                Return e
            End Function

            ' The paragraphs and tables of [a, b) of a story.
            Function Blocks(st As Story, a As Integer, b As Integer) As List(Of XElement)
                Dim l As New List(Of XElement)
                Dim ms = st.MarkList()
                Dim k = st.MarkIndex(a)
                Dim ps = a
                While k < ms.Count AndAlso ms(k) < b
                    If st.Pf(ms(k)).InTable Then
                        Dim ext = Tables.Extents(st).First(Function(x) x.Item2 > ms(k))
                        Dim tbl = New Table With {.St = st, .Anchor = New Range(st, ext.Item1, ext.Item1)}
                        Dim g = tbl.Grid()
                        Dim cols = g.Max(Function(r) r.Count)
                        ' Every table is written here with single borders on all sides and equal
                        ' column widths taken from the text width. Cell widths, merges and table
                        ' properties from a loaded file are not kept, unlike Word, which preserves
                        ' them.
                        Dim te As New XElement(W + "tbl", New XElement(W + "tblPr", New XElement(W + "tblW", New XAttribute(W + "w", 0), New XAttribute(W + "type", "auto")),
                            New XElement(W + "tblBorders", {"top", "left", "bottom", "right", "insideH", "insideV"}.Select(Function(s) New XElement(W + s, New XAttribute(W + "val", "single"), New XAttribute(W + "sz", 4))))),
                            New XElement(W + "tblGrid", Enumerable.Range(1, cols).Select(Function(i) New XElement(W + "gridCol", New XAttribute(W + "w", CInt((Doc.Setup.PageWidth - Doc.Setup.LeftMargin - Doc.Setup.RightMargin) * 20 / cols))))))
                        For Each row In g
                            te.Add(New XElement(W + "tr", row.Select(Function(c) New XElement(W + "tc", Paras(st, c.Item1, c.Item2)))))
                        Next
                        l.Add(te)
                        While k < ms.Count AndAlso ms(k) < ext.Item2 : k += 1 : End While
                        ps = ext.Item2
                        Continue While
                    End If
                    l.Add(Para(st, ps, ms(k)))
                    ps = ms(k) + 1 : k += 1
                End While
                Return l
            End Function
            Private Function Paras(st As Story, a As Integer, b As Integer) As List(Of XElement)
                Dim l As New List(Of XElement)
                Dim ps = a
                For Each m In st.MarkList().Where(Function(x) x >= a AndAlso x < b)
                    l.Add(Para(st, ps, m)) : ps = m + 1
                Next
                Return l
            End Function

            ' One paragraph: the text [a, mark) in runs, with its links, fields, notes, pictures and equations.
            Function Para(st As Story, a As Integer, mark As Integer) As XElement
                Dim p As New XElement(W + "p", PPr(st.Pf(mark), st.F(mark)))
                Dim objs = st.Objs.Where(Function(o) TypeOf o Is Field OrElse TypeOf o Is OMath).Select(Function(o) If(TypeOf o Is Field, DirectCast(o, Field).R, DirectCast(o, OMath).R))
                Dim container = p, cur As XElement = Nothing, curF As CharFmt = Nothing, curKey As String = Nothing
                Dim i = Math.Max(a, ClipS)
                While i < Math.Min(mark, ClipE)
                    Dim at = i
                    For Each bm In Doc.BookmarkList.Where(Function(x) x.R.St Is st AndAlso x.R.S = at)
                        p.Add(New XElement(W + "bookmarkStart", New XAttribute(W + "id", Doc.BookmarkList.IndexOf(bm)), New XAttribute(W + "name", bm.Name)))
                    Next
                    For Each bm In Doc.BookmarkList.Where(Function(x) x.R.St Is st AndAlso x.R.E = at AndAlso x.R.S < at)
                        p.Add(New XElement(W + "bookmarkEnd", New XAttribute(W + "id", Doc.BookmarkList.IndexOf(bm))))
                    Next
                    If st Is Doc.Main Then
                        For Each sh In Doc.ShapeList.Where(Function(x) x.AnchorR.S = at)
                            p.Add(New XElement(W + "r", New XElement(W + "pict", New XElement(VML + "shape", New XAttribute("style", "position:absolute;width:" & sh.Width & "pt;height:" & sh.Height & "pt"),
                                If(sh.Frame IsNot Nothing, New XElement(VML + "textbox", New XElement(W + "txbxContent", Blocks(sh.Frame.St, 0, sh.Frame.St.Length))), CObj(ImageData(sh.Pic)))))))
                        Next
                    End If
                    Dim om = st.Objs.OfType(Of OMath)().FirstOrDefault(Function(x) x.R.S = at AndAlso x.R.E > x.R.S)
                    If om IsNot Nothing Then
                        p.Add(XElement.Parse(om.Xml)) : cur = Nothing
                        i = Math.Min(om.R.E, mark)
                        Continue While
                    End If
                    Dim fld = st.Objs.OfType(Of Field)().FirstOrDefault(Function(x) x.R.S = at AndAlso x.R.E >= x.R.S)
                    If fld IsNot Nothing Then
                        p.Add(New XElement(W + "r", New XElement(W + "fldChar", New XAttribute(W + "fldCharType", "begin"))),
                              New XElement(W + "r", New XElement(W + "instrText", New XAttribute(XNamespace.Xml + "space", "preserve"), " " & fld.Code & " ")),
                              New XElement(W + "r", New XElement(W + "fldChar", New XAttribute(W + "fldCharType", "separate"))))
                        cur = Nothing : container = p
                    End If
                    Dim c = st.T(i), f = st.F(i)
                    Dim rev = Doc.RevisionList.FirstOrDefault(Function(x) x.R.St Is st AndAlso x.R.S <= at AndAlso x.R.E > at)
                    Dim key = f.Link & "|" & If(rev Is Nothing, 0, rev.Type)
                    If key <> curKey Then
                        container = p : cur = Nothing : curKey = key
                        If f.Link IsNot Nothing Then
                            Dim parts = f.Link.Split({"#"c}, 2)
                            container = New XElement(W + "hyperlink")
                            If parts(0) <> "" Then container.Add(New XAttribute(RN + "id", Part.CreateRelationship(New Uri(parts(0), UriKind.RelativeOrAbsolute), TargetMode.External, RT & "hyperlink").Id))
                            If parts.Length > 1 Then container.Add(New XAttribute(W + "anchor", parts(1)))
                            p.Add(container)
                        End If
                        If rev IsNot Nothing Then
                            ' Every revision is written here with the same fixed timestamp, unlike
                            ' Word, which stores the time each change was made.
                            Dim re = New XElement(W + If(rev.Type = 1, "ins", "del"), New XAttribute(W + "id", Doc.RevisionList.IndexOf(rev) + 1), New XAttribute(W + "author", rev.Author), New XAttribute(W + "date", "2000-01-01T00:00:00Z"))
                            container.Add(re) : container = re
                        End If
                    End If
                    If cur Is Nothing OrElse Not Same(f, curF) OrElse c = ChrW(1) OrElse c = ChrW(2) Then
                        cur = New XElement(W + "r", RPr(f)) : curF = f : container.Add(cur)
                    End If
                    Select Case c
                        Case vbTab(0) : cur.Add(New XElement(W + "tab"))
                        Case ChrW(11) : cur.Add(New XElement(W + "br"))
                        Case ChrW(12) : cur.Add(New XElement(W + "br", New XAttribute(W + "type", "page")))
                        Case ChrW(31) : cur.Add(New XElement(W + "softHyphen"))
                        Case ChrW(30) : cur.Add(New XElement(W + "noBreakHyphen"))
                        Case ChrW(1)
                            Dim pic = st.Objs.OfType(Of InlineShape)().FirstOrDefault(Function(x) x.R.S = at)
                            If pic IsNot Nothing Then cur.Add(Drawing(pic))
                            cur = Nothing
                        Case ChrW(2)
                            Dim n = Doc.NoteList.FirstOrDefault(Function(x) x.Ref.S = at AndAlso x.Ref.St Is st)
                            If n IsNot Nothing Then
                                Dim lst = If(n.IsEnd, EndNotes, Notes)
                                Dim id = lst.Count + 1
                                Dim nm = If(n.IsEnd, "endnote", "footnote")
                                cur.Element(W + "rPr").Add(New XElement(W + "vertAlign", New XAttribute(W + "val", "superscript")))
                                cur.Add(New XElement(W + (nm & "Reference"), New XAttribute(W + "id", id)))
                                Dim body = Blocks(n.St, 0, n.St.Length)
                                body(0).Element(W + "pPr")?.AddAfterSelf(New XElement(W + "r", New XElement(W + "rPr", New XElement(W + "vertAlign", New XAttribute(W + "val", "superscript"))), New XElement(W + (nm & "Ref"))))
                                lst.Add(New XElement(W + nm, New XAttribute(W + "id", id), body))
                            End If
                            cur = Nothing
                        Case Else
                            Dim t = cur.Elements().LastOrDefault()
                            Dim tn = If(rev IsNot Nothing AndAlso rev.Type = 2, "delText", "t")
                            If t Is Nothing OrElse t.Name <> W + tn Then t = New XElement(W + tn, New XAttribute(XNamespace.Xml + "space", "preserve")) : cur.Add(t)
                            t.Value &= c
                    End Select
                    i += 1
                    For Each fe In st.Objs.OfType(Of Field)().Where(Function(x) x.R.E = i)
                        p.Add(New XElement(W + "r", New XElement(W + "fldChar", New XAttribute(W + "fldCharType", "end"))))
                        cur = Nothing : curKey = Nothing
                    Next
                End While
                For Each bm In Doc.BookmarkList.Where(Function(x) x.R.St Is st AndAlso x.R.E = mark AndAlso x.R.S < mark)
                    p.Add(New XElement(W + "bookmarkEnd", New XAttribute(W + "id", Doc.BookmarkList.IndexOf(bm))))
                Next
                Return p
            End Function
            Private Function Same(a As CharFmt, b As CharFmt) As Boolean
                Return a Is b OrElse GetType(CharFmt).GetFields().All(Function(fi) Equals(fi.GetValue(a), fi.GetValue(b)))
            End Function

            ' The relationship of a picture: embedded as a media part, or linked.
            Private Function ImageRel(pic As InlineShape, ByRef linkId As String) As String
                linkId = Nothing
                If pic.LinkPath IsNot Nothing Then linkId = Part.CreateRelationship(New Uri(pic.LinkPath.Replace("\", "/"), UriKind.RelativeOrAbsolute), TargetMode.External, RT & "image").Id
                Dim data = If(pic.LinkPath Is Nothing OrElse pic.SaveWithDoc, pic.Bytes(), Nothing)
                If data Is Nothing Then Return Nothing
                Images += 1
                Dim ext = If(pic.Ext, ".png").ToLower()
                Dim ip = Pkg.CreatePart(New Uri("/word/media/image" & Images & ext, UriKind.Relative), "image/" & If(ext = ".jpg", "jpeg", If(ext = ".svg", "svg+xml", ext.TrimStart("."c))))
                Using s = ip.GetStream()
                    s.Write(data, 0, data.Length)
                End Using
                Return Part.CreateRelationship(ip.Uri, TargetMode.Internal, RT & "image").Id
            End Function
            Private Function ImageData(pic As InlineShape) As XElement
                Dim lid As String = Nothing
                Dim rid = ImageRel(pic, lid)
                Return New XElement(VML + "imagedata", New XAttribute(RN + "id", If(rid, lid)))
            End Function
            Function Drawing(pic As InlineShape) As XElement
                Dim lid As String = Nothing
                Dim rid = ImageRel(pic, lid)
                Ids += 1
                Dim cx = CLng(pic.Width * 12700), cy = CLng(pic.Height * 12700)
                Dim blip As New XElement(DA + "blip")
                If rid IsNot Nothing Then blip.Add(New XAttribute(RN + "embed", rid))
                If lid IsNot Nothing Then blip.Add(New XAttribute(RN + "link", lid))
                Return New XElement(W + "drawing", New XElement(WPD + "inline", New XElement(WPD + "extent", New XAttribute("cx", cx), New XAttribute("cy", cy)),
                    New XElement(WPD + "docPr", New XAttribute("id", Ids), New XAttribute("name", "Picture " & Ids), New XAttribute("descr", pic.AlternativeText)),
                    New XElement(DA + "graphic", New XElement(DA + "graphicData", New XAttribute("uri", PicNs.NamespaceName),
                        New XElement(PicNs + "pic", New XElement(PicNs + "nvPicPr", New XElement(PicNs + "cNvPr", New XAttribute("id", Ids), New XAttribute("name", "Picture " & Ids)), New XElement(PicNs + "cNvPicPr")),
                            New XElement(PicNs + "blipFill", blip, New XElement(DA + "stretch", New XElement(DA + "fillRect"))),
                            New XElement(PicNs + "spPr", New XElement(DA + "xfrm", New XElement(DA + "off", New XAttribute("x", 0), New XAttribute("y", 0)), New XElement(DA + "ext", New XAttribute("cx", cx), New XAttribute("cy", cy))),
                                New XElement(DA + "prstGeom", New XAttribute("prst", "rect"), New XElement(DA + "avLst"))))))))
            End Function

            Function NewPart(name As String, type As String, rel As String, root As XElement, Optional from As PackagePart = Nothing) As PackagePart
                Dim pp = Pkg.CreatePart(New Uri(name, UriKind.Relative), type)
                Using s = pp.GetStream()
                    root.Save(s, SaveOptions.DisableFormatting)
                End Using
                If from IsNot Nothing Then from.CreateRelationship(pp.Uri, TargetMode.Internal, RT & rel)
                Return pp
            End Function

            Function StylesXml() As XElement
                Return New XElement(W + "styles", New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName),
                    Doc.StyleList.Select(Function(s) New XElement(W + "style", New XAttribute(W + "type", {"", "paragraph", "character", "table", "numbering"}(s.Type)), New XAttribute(W + "styleId", s.NameLocal.Replace(" ", "")),
                        New XElement(W + "name", New XAttribute(W + "val", s.NameLocal)),
                        If(CStr(s.BaseStyle) <> "", New XElement(W + "basedOn", New XAttribute(W + "val", CStr(s.BaseStyle).Replace(" ", ""))), Nothing),
                        If(s.Type = WdStyleType.wdStyleTypeParagraph, New XElement(W + "pPr", PPr(s.PF, s.CF).Elements().Where(Function(x) x.Name <> W + "pStyle" AndAlso x.Name <> W + "rPr")), Nothing),
                        RPr(s.CF))))
            End Function

            Function NumberingXml(st As Story) As XElement
                Dim ids = st.Pf.Where(Function(p) p IsNot Nothing AndAlso p.ListType <> 0).GroupBy(Function(p) p.ListId)
                Dim root As New XElement(W + "numbering", New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName))
                For Each g In ids
                    ' Each list is written from scratch here, starting at 1 and indented 360 twips
                    ' per level with a 360-twip hanging indent. Word instead keeps the document's
                    ' own numbering definitions, with their start values and indents.
                    root.Add(New XElement(W + "abstractNum", New XAttribute(W + "abstractNumId", g.Key),
                        Enumerable.Range(1, 9).Select(Function(lv)
                                                          Dim p = If(g.FirstOrDefault(Function(x) x.ListLevel = lv), g.First())
                                                          Return New XElement(W + "lvl", New XAttribute(W + "ilvl", lv - 1), New XElement(W + "start", New XAttribute(W + "val", 1)),
                                                              New XElement(W + "numFmt", New XAttribute(W + "val", If(p.ListType = WdListType.wdListBullet, "bullet", p.ListNumFmt))),
                                                              New XElement(W + "lvlText", New XAttribute(W + "val", If(p.ListType = WdListType.wdListBullet, p.ListText, p.ListText.Replace("%" & p.ListLevel, "%" & lv)))),
                                                              New XElement(W + "pPr", New XElement(W + "ind", New XAttribute(W + "left", 360 * lv), New XAttribute(W + "hanging", 360))))
                                                      End Function)))
                Next
                For Each g In ids
                    root.Add(New XElement(W + "num", New XAttribute(W + "numId", g.Key), New XElement(W + "abstractNumId", New XAttribute(W + "val", g.Key))))
                Next
                Return root
            End Function

            Function FontTable() As XElement
                Return New XElement(W + "fonts", New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName), Fonts.Select(Function(n) New XElement(W + "font", New XAttribute(W + "name", n))))
            End Function
        End Class

        Private Function Root(name As String, ParamArray content As Object()) As XElement
            Return New XElement(W + name, New XAttribute(XNamespace.Xmlns + "w", W.NamespaceName), New XAttribute(XNamespace.Xmlns + "r", RN.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "m", MathNs.NamespaceName), New XAttribute(XNamespace.Xmlns + "wp", WPD.NamespaceName), New XAttribute(XNamespace.Xmlns + "a", DA.NamespaceName),
                New XAttribute(XNamespace.Xmlns + "pic", PicNs.NamespaceName), New XAttribute(XNamespace.Xmlns + "v", VML.NamespaceName), content)
        End Function

        Private Function Separators(name As String) As XElement()
            Return {New XElement(W + name, New XAttribute(W + "type", "separator"), New XAttribute(W + "id", -1), New XElement(W + "p", New XElement(W + "r", New XElement(W + "separator")))),
                    New XElement(W + name, New XAttribute(W + "type", "continuationSeparator"), New XAttribute(W + "id", 0), New XElement(W + "p", New XElement(W + "r", New XElement(W + "continuationSeparator"))))}
        End Function

        ' Writes the document (or, with r, the paragraphs r touches) into pkg.
        Private Function Write(doc As Document, pkg As Package, r As Range) As Writer
            Dim main = pkg.CreatePart(New Uri("/word/document.xml", UriKind.Relative), CT & "document.main+xml")
            pkg.CreateRelationship(main.Uri, TargetMode.Internal, RT & "officeDocument")
            Dim wr As New Writer With {.Doc = doc, .Pkg = pkg, .Part = main}
            If r IsNot Nothing Then wr.ClipS = r.S : wr.ClipE = r.E
            Dim st = If(r Is Nothing, doc.Main, r.St)
            Dim body As New XElement(W + "body", wr.Blocks(st, If(r Is Nothing, 0, st.ParaStart(r.S)), If(r Is Nothing, st.Length, st.ParaEnd(Math.Max(r.S, r.E - 1)))))
            Dim sect As New XElement(W + "sectPr")
            If r Is Nothing Then
                For Each h In doc.HeaderFooterList.Where(Function(x) x.Exists)
                    Dim nm = If(h.IsFooter, "footer", "header")
                    Dim hp = wr.NewPart("/word/" & nm & doc.HeaderFooterList.IndexOf(h) & ".xml", CT & nm & "+xml", nm, Root(If(h.IsFooter, "ftr", "hdr"), wr.Blocks(h.St, 0, h.St.Length)))
                    sect.Add(New XElement(W + (nm & "Reference"), New XAttribute(W + "type", {"default", "first", "even"}(h.Index - 1)), New XAttribute(RN + "id", main.CreateRelationship(hp.Uri, TargetMode.Internal, RT & nm).Id)))
                Next
            End If
            Dim s = doc.Setup
            sect.Add(New XElement(W + "pgSz", New XAttribute(W + "w", CInt(s.PageWidth * 20)), New XAttribute(W + "h", CInt(s.PageHeight * 20))),
                     New XElement(W + "pgMar", New XAttribute(W + "top", CInt(s.TopMargin * 20)), New XAttribute(W + "right", CInt(s.RightMargin * 20)), New XAttribute(W + "bottom", CInt(s.BottomMargin * 20)), New XAttribute(W + "left", CInt(s.LeftMargin * 20)),
                                  New XAttribute(W + "header", 708), New XAttribute(W + "footer", 708), New XAttribute(W + "gutter", 0)))
            body.Add(sect)
            wr.NewPart("/word/styles.xml", CT & "styles+xml", "styles", wr.StylesXml(), main)
            If st.Pf.Any(Function(p) p IsNot Nothing AndAlso p.ListType <> 0) Then wr.NewPart("/word/numbering.xml", CT & "numbering+xml", "numbering", wr.NumberingXml(st), main)
            If wr.Notes.Count > 0 Then wr.NewPart("/word/footnotes.xml", CT & "footnotes+xml", "footnotes", Root("footnotes", Separators("footnote"), wr.Notes), main)
            If wr.EndNotes.Count > 0 Then wr.NewPart("/word/endnotes.xml", CT & "endnotes+xml", "endnotes", Root("endnotes", Separators("endnote"), wr.EndNotes), main)
            If r Is Nothing AndAlso doc.CommentList.Count > 0 Then
                wr.NewPart("/word/comments.xml", CT & "comments+xml", "comments", Root("comments", doc.CommentList.Select(Function(c, i) New XElement(W + "comment", New XAttribute(W + "id", i), New XAttribute(W + "author", c.Author), wr.Blocks(c.St, 0, c.St.Length)))), main)
                For Each c In doc.CommentList
                    Dim i = doc.CommentList.IndexOf(c)
                    Dim ps = body.Elements(W + "p").ToList()
                    Dim idx = Math.Min(doc.Main.MarkIndex(c.Scope_.S), ps.Count - 1)
                    ' The comment range start and end are placed side by side at the end of the
                    ' paragraph holding the scope's start, so the saved comment covers no text.
                    ' Word saves the range that was actually commented.
                    If idx >= 0 Then ps(idx).Add(New XElement(W + "commentRangeStart", New XAttribute(W + "id", i)), New XElement(W + "commentRangeEnd", New XAttribute(W + "id", i)), New XElement(W + "r", New XElement(W + "commentReference", New XAttribute(W + "id", i))))
                Next
            End If
            Using out = main.GetStream()
                Root("document", body).Save(out, SaveOptions.DisableFormatting)
            End Using
            wr.NewPart("/word/fontTable.xml", CT & "fontTable+xml", "fontTable", wr.FontTable(), main)
            Dim pp = pkg.PackageProperties
            pp.Title = CStr(doc.Props("Title").Value) : pp.Creator = CStr(doc.Props("Author").Value) : pp.Subject = CStr(doc.Props("Subject").Value)
            pp.Description = CStr(doc.Props("Comments").Value) : pp.Keywords = CStr(doc.Props("Keywords").Value) : pp.Category = CStr(doc.Props("Category").Value)
            Return wr
        End Function

        Sub Save(doc As Document, f As String)
            Dim tmp = f & ".tmp"
            Using pkg = Package.Open(tmp, IO.FileMode.Create)
                Write(doc, pkg, Nothing)
            End Using
            If IO.File.Exists(f) Then IO.File.Delete(f)
            IO.File.Move(tmp, f)
        End Sub

        ' The Flat-OPC text Word gives as WordOpenXML: each part of the package as pkg:part.
        Function FlatXml(doc As Document, r As Range) As String
            Dim PK As XNamespace = "http://schemas.microsoft.com/office/2006/xmlPackage"
            Using ms As New IO.MemoryStream
                Using pkg = Package.Open(ms, IO.FileMode.Create)
                    Write(doc, pkg, r)
                    Dim flat As New XElement(PK + "package", New XAttribute(XNamespace.Xmlns + "pkg", PK.NamespaceName))
                    ' Only parts with an XML content type go into the flat text, so embedded
                    ' pictures are left out, unlike Word's WordOpenXML, which carries binary parts
                    ' as base64 in pkg:binaryData.
                    For Each p In pkg.GetParts().Where(Function(x) x.ContentType.EndsWith("xml"))
                        Using s = p.GetStream()
                            flat.Add(New XElement(PK + "part", New XAttribute(PK + "name", p.Uri.OriginalString), New XAttribute(PK + "contentType", p.ContentType), New XElement(PK + "xmlData", XDocument.Load(s).Root)))
                        End Using
                    Next
                    Return "<?xml version=""1.0"" standalone=""yes""?>" & flat.ToString(SaveOptions.DisableFormatting)
                End Using
            End Using
        End Function
#End Region
    End Module
End Namespace
