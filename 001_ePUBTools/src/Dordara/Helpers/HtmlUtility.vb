Imports HtmlAgilityPack
Imports System.Text.RegularExpressions
Imports Dordara.TorviZo
Imports System.IO
Imports System.Text
Imports ePUBTools.Configuation

Namespace Dordara.Helpers

	' Helper class for handling Html
	Public NotInheritable Class HtmlUtility

		''' <summary>
		''' Lazily created single instance, reached through Instance; StripHtml is the only
		''' non-Shared member, so it is the only one that needs it.
		''' </summary>
		Private Shared _instance As HtmlUtility
		''' <summary>
		''' Lock object for the creation of _instance; it is never replaced, so every thread locks
		''' the same object.
		''' </summary>
		Private Shared _root As New Object

		''' <summary>
		''' Private so that code outside the class can only get an instance through Instance.
		''' </summary>
		Private Sub New()

		End Sub

		''' <summary>
		''' Double-checked creation: the outer test skips the lock once the instance exists. The
		''' inner test inside the lock stops two threads that both saw Nothing from each building
		''' their own instance.
		''' </summary>
		Shared ReadOnly Property Instance() As HtmlUtility
			Get
				If _instance Is Nothing Then
					SyncLock _root
						If _instance Is Nothing Then
							_instance = New HtmlUtility()
						End If
					End SyncLock
				End If
				Return _instance
			End Get
		End Property

		''' <summary>
		''' Whitelist used by SanitizeHtml: each key is a tag that survives, and its array lists the
		''' only attributes kept on that tag. An empty array, as for br or div, means every
		''' attribute is removed from that tag. Any tag not listed here is unwrapped or dropped by
		''' CleanNodes.
		''' </summary>
		Shared ReadOnly ValidHtmlTags As Dictionary(Of String, String()) = New Dictionary(Of String, String()) From {
			{"p", {"style", "class"}},
			{"span", {"class"}},
			{"br", {}},
			{"hr", {}},
			{"h1", {}},
			{"h2", {}},
			{"h3", {}},
			{"h4", {}},
			{"h5", {}},
			{"h6", {}},
			{"strong", {"style", "class"}},
			{"b", {"style", "class"}},
			{"em", {"style", "class"}},
			{"i", {"style", "class"}},
			{"u", {"style", "class"}},
			{"s", {"style", "class"}},
			{"strike", {"style", "class"}},
			{"ol", {"style", "class"}},
			{"ul", {"style", "class"}},
			{"li", {"style", "class"}},
			{"sub", {}},
			{"sup", {}},
			{"blockquote", {}},
			{"code", {"style", "class"}},
			{"pre", {"style", "class"}},
			{"a", {"style", "class", "href", "title", "name"}},
			{"img", {"src", "height", "width"}},
			{"table", {"style"}},
			{"thead", {"style", "class"}},
			{"tbody", {"style", "class"}},
			{"tfoot", {"style", "class"}},
			{"th", {"style", "colspan", "rowspan"}},
			{"tr", {"style"}},
			{"td", {"style", "colspan", "rowspan"}},
			{"q", {"style", "class", "cite"}},
			{"cite", {"style", "class"}},
			{"abbr", {"style", "class"}},
			{"acronym", {"style", "class"}},
			{"del", {"style", "class"}},
			{"div", {}},
			{"ins", {"style", "class"}}
		}

		''' <summary>
		''' Runs two passes over one parsed tree. First CleanNodes unwraps or deletes elements whose
		''' tag is not a key of ValidHtmlTags. Then, for each whitelisted tag, it deletes the
		''' attributes that tag does not allow. Example: &lt;font&gt;&lt;p onclick="x"
		''' class="a"&gt;t&lt;/p&gt;&lt;/font&gt; becomes &lt;p class="a"&gt;t&lt;/p&gt;.
		''' </summary>
		Shared Function SanitizeHtml(ByVal source As String) As String

			Dim html As HtmlDocument = GetHtml(source)

			If html Is Nothing Then
				Return String.Empty
			End If

			' All edits are made on this tree in place, and the method returns its InnerHtml, so
			' the result is re-serialized HTML rather than the original text.
			Dim rootNode As HtmlNode = html.DocumentNode

			''get tags
			Dim allowedTags As String() = ValidHtmlTags.Keys.Select(Function(kv As String) kv).ToArray

			''remove not allowed tags
			CleanNodes(rootNode, allowedTags)

			''remove not allowed attribute
			For Each item As KeyValuePair(Of String, String()) In ValidHtmlTags

				''find nodes
				Dim nodes = From n In rootNode.DescendantsAndSelf() Where n.Name = item.Key

				If nodes Is Nothing Then
					Continue For
				End If

				''enumerate
				For Each childNode In nodes
					''node has no attributes
					If Not childNode.HasAttributes Then
						Continue For
					End If

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = childNode.Attributes.ToArray()
					' The attributes were copied into an array first, so removing one does not
					' alter the live collection that this loop walks.
					For Each currentnode In attributes

						''if attribute is not white listed remove it
						If Not item.Value.Contains(currentnode.Name) Then
							' Attribute names are compared exactly against the whitelist array.
							currentnode.Remove()
						End If

					Next

				Next

			Next

			Return rootNode.InnerHtml
		End Function


		''' <summary>
		''' Unwraps every span: a span with children is replaced by those children in their original
		''' order, and an empty span is deleted outright. Attributes on the spans, including style
		''' and class, are lost with them.
		''' </summary>
		Shared Function CleanSpan(ByVal source As String) As String
			Dim html As HtmlAgilityPack.HtmlDocument = GetHtml(source)
			Dim mynodes As  HtmlAgilityPack.HtmlNodeCollection = html.DocumentNode.SelectNodes("//span")
			If  Not mynodes Is Nothing then
			For Each Node As HtmlAgilityPack.HtmlNode In mynodes
			If  Not node.HasChildNodes then
			 node.ParentNode.RemoveChild(Node)
			Else
			 ' Children are inserted right after the span from last to first, so they end up in
			 ' their original order. With children A, B, C, the sibling order goes span C, then
			 ' span B C, then span A B C.
			 For currentnode As Integer = node.ChildNodes.Count - 1 To 0 step -1
			  node.ParentNode.InsertAfter(node.ChildNodes(currentnode),node)
			Next
			' This runs only after all the children have been moved out, so removing the span
			' keeps its content.
			node.ParentNode.RemoveChild(Node)
			End If
			Next
			End If
			Return html.DocumentNode.InnerHtml
		End Function

		''' <summary>
		''' Normalizes the class and style attributes of every p element. A class is kept only if it
		''' names a list item or exactly matches an entry of htmlclean.stylelist. A style is kept
		''' only as an alignment or as a stylelist entry. Paragraphs with no attributes are left
		''' untouched.
		''' </summary>
		Shared Function CleanPara(ByVal source As String) As String

			Dim html As HtmlDocument = GetHtml(source)
			If html Is Nothing Then
				Return String.Empty
			End If
			Dim rootnode As HtmlNode = html.DocumentNode
			' Nodes are selected once before any edit. Only attributes change afterward, so the
			' set of selected nodes stays valid.
			Dim nodes As HtmlNodeCollection = rootnode.SelectNodes("//p")
			Dim ClearStyle As Boolean = False
			Dim IsNote As Boolean = False
			If nodes Is Nothing Then
				Return rootnode.InnerHtml
			End If

			For Each List As HtmlNode In nodes

				''node has no attributes
				If Not List.HasAttributes Then
					Continue For
				End If

				''check the attributes on the node
				Dim attributes As HtmlAttribute() = List.Attributes.ToArray()

				For Each currentnode In attributes

					''delete para list
					If currentnode.Name = "class" And currentnode.Value.Contains("List") Then
						' The test is case-sensitive, so a class such as MsoListParagraph is
						' rewritten. This exact value is what CreateList later searches for.
						currentnode.Value = "dordaralistitem"
					End If

					If currentnode.Name = "class" Then
						' Needs an exact match with a stylelist entry, while the style branch
						' below accepts an entry that appears anywhere inside the value.
						IsNote = htmlclean.stylelist.Any(Function(s) currentnode.Value = s)
						If Not IsNote And Not currentnode.Value = "dordaralistitem" Then
							currentnode.Remove()
						Else
							' Removes these substrings from a class that was kept.
							currentnode.Value = Replace(currentnode.Value, "CxSpLast", "")
							currentnode.Value = Replace(currentnode.Value, "CxSpMiddle", "")
							currentnode.Value = Replace(currentnode.Value, "CxSpFirst", "")
						End If

					Else


						''if attribute is not white march remove him
						If currentnode.Name = "style" Then
							' Reset for each style attribute, so a style kept earlier does not
							' protect a later one.
							ClearStyle = False
							' Matches only the spelling without a space. With style="text-align:
							' center", this test fails, and the attribute is removed unless a
							' stylelist entry appears in it.
							If currentnode.Value.Contains("text-align:center") Then
								currentnode.Value = "text-align: center"
								ClearStyle = True
							End If
							' Right alignment survives only when the RightAlign option is on.
							' Otherwise it falls through to the stylelist check.
							If currentnode.Value.Contains("text-align:right") And ConfigOpt.GetBool("RightAlign") Then
								currentnode.Value = "text-align: right"
								ClearStyle = True
							End If

							' Each matching entry overwrites the whole value. After the first
							' match, later entries are tested against that entry, not against the
							' original style.
							For Each style As String In htmlclean.stylelist
								If currentnode.Value.Contains(style) Then
									currentnode.Value = style
									ClearStyle = True
								End If
							Next
							''remove alignment
							If Not ClearStyle Then
								' A style that matched nothing above is removed in full, margins
								' and fonts included.
								currentnode.Remove()
							End If
						End If
					End If

				Next

			Next

			Return rootnode.InnerHtml
		End Function

		''' <summary>
		''' Normalizes style attributes on table, tr, td and th elements, using the same rule for
		''' each. A value containing "center" anywhere becomes "text-align: center". A value
		''' containing "right" becomes "text-align: right" when RightAlign is on, and is left
		''' unchanged when it is off. Any other style is removed.
		''' </summary>
		Shared Function CleanTable(ByVal source As String) As String

			Dim html As HtmlDocument = GetHtml(source)

			If html Is Nothing Then
				Return String.Empty
			End If

			Dim rootnode As HtmlNode = html.DocumentNode
			' All four node lists are selected up front. The loops change only attributes, so no
			' list goes stale.
			Dim nodes As HtmlNodeCollection = rootnode.SelectNodes("//table")
			Dim rows As HtmlNodeCollection = rootnode.SelectNodes("//tr")
			Dim tds As HtmlNodeCollection = rootnode.SelectNodes("//td")
			Dim ths As HtmlNodeCollection = rootnode.SelectNodes("//th")
			Dim ClearStyle As Boolean = False
			Dim IsNote As Boolean = False

			If nodes Is Nothing Then
				' With no table present, the input string is returned as it was, not
				' re-serialized.
				Return source
			End If

			''remove tab style
			For Each tablestyle As HtmlNode In nodes

				''check the attributes on the node
				Dim attributes As HtmlAttribute() = tablestyle.Attributes.ToArray()
				For Each currentnode In attributes
					' Example: "border-right:1px" contains "right", so with RightAlign on it
					' becomes "text-align: right". A value such as "width:50%" is removed.
					If currentnode.Name = "style" Then
						''include table align and not paragraph align
						If currentnode.Value.Contains("center") Then
							currentnode.Value = "text-align: center"
						Else If currentnode.Value.Contains ("right") Then
							' With RightAlign off, the style is kept exactly as written rather
							' than removed.
							If ConfigOpt.GetBool ("RightAlign") Then
								currentnode.Value = "text-align: right"
							End If
						Else
							currentnode.Remove()
						End If
					End If
				Next
			Next

			''remove cell style
			If Not rows Is Nothing Then
				' Rows use the same center, right or remove rule as the table element.
				For Each rowstyle As HtmlNode In rows

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = rowstyle.Attributes.ToArray()
					For Each currentnode In attributes
						If currentnode.Name = "style" Then
							''include table align and not paragraph align
							If currentnode.Value.Contains("center") Then
								currentnode.Value = "text-align: center"
							Else If currentnode.Value.Contains ("right") Then
								If ConfigOpt.GetBool ("RightAlign") then
									currentnode.Value = "text-align: right"
								End If
							Else
								currentnode.Remove()
							End If
						End If
					Next
				Next
			End If

			''remove cell style
			If Not tds Is Nothing Then
				For Each tdstyle As HtmlNode In tds

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = tdstyle.Attributes.ToArray()
					For Each currentnode In attributes
						If currentnode.Name = "style" Then
							''include table align and not paragraph align
							If currentnode.Value.Contains("center") Then
								currentnode.Value = "text-align: center"
							Else If currentnode.Value.Contains ("right") Then
								If ConfigOpt.GetBool ("RightAlign") then
									currentnode.Value = "text-align: right"
								End If
							Else
								currentnode.Remove()
							End If
						End If
					Next
				Next
			End If


			''remove cell style
			If Not ths Is Nothing Then
				For Each thstyle As HtmlNode In ths

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = thstyle.Attributes.ToArray()
					For Each currentnode In attributes
						If currentnode.Name = "style" Then
							''include table align and not paragraph align
							If currentnode.Value.Contains("center") Then
								currentnode.Value = "text-align: center"
							Else If currentnode.Value.Contains ("right") Then
								If ConfigOpt.GetBool ("RightAlign") then
									currentnode.Value = "text-align: right"
								End If
							Else
								currentnode.Remove()
							End If
						End If
					Next
				Next
			End If

			Return rootnode.InnerHtml
		End Function


		''' <summary>
		''' Applies the CleanPara attribute rules to ol, ul and li elements in turn. Class values
		''' containing "List" become dordaralistitem. Other classes survive only on an exact
		''' stylelist match. Styles are reduced to an alignment or a stylelist entry, or are
		''' removed.
		''' </summary>
		Shared Function CleanList(ByVal source As String) As String

			Dim html As HtmlDocument = GetHtml(source)
			If html Is Nothing Then
				Return String.Empty
			End If
			Dim rootnode As HtmlNode = html.DocumentNode
			Dim ols As HtmlNodeCollection = rootnode.SelectNodes("//ol")
			Dim uls As HtmlNodeCollection = rootnode.SelectNodes("//ul")
			Dim lis As HtmlNodeCollection = rootnode.SelectNodes("//li")
			Dim ClearStyle As Boolean = False
			Dim IsNote As Boolean = False

			' Each of the three lists may be Nothing when no element of that tag exists, so each
			' is checked on its own.
			If Not ols Is Nothing Then
				For Each List As HtmlNode In ols

					''node has no attributes
					If Not List.HasAttributes Then
						Continue For
					End If

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = List.Attributes.ToArray()

					For Each currentnode In attributes

						''delete para list
						If currentnode.Name = "class" And currentnode.Value.Contains("List") Then
							currentnode.Value = "dordaralistitem"
						End If


						If currentnode.Name = "class" Then
							IsNote = htmlclean.stylelist.Any(Function(s) currentnode.Value = s)
							If Not IsNote And Not currentnode.Value = "dordaralistitem" Then
								currentnode.Remove()
							Else
								currentnode.Value = Replace(currentnode.Value, "CxSpLast", "")
								currentnode.Value = Replace(currentnode.Value, "CxSpMiddle", "")
								currentnode.Value = Replace(currentnode.Value, "CxSpFirst", "")
							End If

						Else


							''if attribute is not white march remove him
							If currentnode.Name = "style" Then
								ClearStyle = False
								If currentnode.Value.Contains("text-align:center") Then
									currentnode.Value = "text-align: center"
									ClearStyle = True
								End If
								If currentnode.Value.Contains("text-align:right") And ConfigOpt.GetBool("RightAlign") Then
									currentnode.Value = "text-align: right"
									ClearStyle = True
								End If

								For Each style As String In htmlclean.stylelist
									If currentnode.Value.Contains(style) Then
										currentnode.Value = style
										ClearStyle = True
									End If
								Next
								''remove alignment
								If Not ClearStyle Then
									currentnode.Remove()
								End If
							End If
						End If

					Next
				Next

			End If

			' Same attribute rules as the ol loop above.
			If Not uls Is Nothing Then
				''remove cell style
				For Each ul As HtmlNode In uls

					''node has no attributes
					If Not ul.HasAttributes Then
						Continue For
					End If

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = ul.Attributes.ToArray()

					For Each currentnode In attributes

						''delete para list
						If currentnode.Name = "class" And currentnode.Value.Contains("List") Then
							currentnode.Value = "dordaralistitem"
						End If

						If currentnode.Name = "class" Then
							IsNote = htmlclean.stylelist.Any(Function(s) currentnode.Value = s)
							If Not IsNote And Not currentnode.Value = "dordaralistitem" Then
								currentnode.Remove()
							Else
								currentnode.Value = Replace(currentnode.Value, "CxSpLast", "")
								currentnode.Value = Replace(currentnode.Value, "CxSpMiddle", "")
								currentnode.Value = Replace(currentnode.Value, "CxSpFirst", "")
							End If

						Else


							''if attribute is not white march remove him
							If currentnode.Name = "style" Then
								ClearStyle = False
								If currentnode.Value.Contains("text-align:center") Then
									currentnode.Value = "text-align: center"
									ClearStyle = True
								End If
								If currentnode.Value.Contains("text-align:right") And ConfigOpt.GetBool("RightAlign") Then
									currentnode.Value = "text-align: right"
									ClearStyle = True
								End If

								For Each style As String In htmlclean.stylelist
									If currentnode.Value.Contains(style) Then
										currentnode.Value = style
										ClearStyle = True
									End If
								Next
								''remove alignment
								If Not ClearStyle Then
									currentnode.Remove()
								End If
							End If
						End If


					Next
				Next


			End If

			' Same attribute rules again, this time for li elements.
			If Not lis Is Nothing Then
				''remove cell style
				For Each li As HtmlNode In lis

					''node has no attributes
					If Not li.HasAttributes Then
						Continue For
					End If

					''check the attributes on the node
					Dim attributes As HtmlAttribute() = li.Attributes.ToArray()

					For Each currentnode In attributes

						''delete para list
						If currentnode.Name = "class" And currentnode.Value.Contains("List") Then
							currentnode.Value = "dordaralistitem"
						End If

						If currentnode.Name = "class" Then
							IsNote = htmlclean.stylelist.Any(Function(s) currentnode.Value = s)
							If Not IsNote And Not currentnode.Value = "dordaralistitem" Then
								currentnode.Remove()
							Else
								currentnode.Value = Replace(currentnode.Value, "CxSpLast", "")
								currentnode.Value = Replace(currentnode.Value, "CxSpMiddle", "")
								currentnode.Value = Replace(currentnode.Value, "CxSpFirst", "")
							End If

						Else


							''if attribute is not white march remove him
							If currentnode.Name = "style" Then
								ClearStyle = False
								If currentnode.Value.Contains("text-align:center") Then
									currentnode.Value = "text-align: center"
									ClearStyle = True
								End If
								If currentnode.Value.Contains("text-align:right") And ConfigOpt.GetBool("RightAlign") Then
									currentnode.Value = "text-align: right"
									ClearStyle = True
								End If

								For Each style As String In htmlclean.stylelist
									If currentnode.Value.Contains(style) Then
										currentnode.Value = style
										ClearStyle = True
									End If
								Next
								''remove alignment
								If Not ClearStyle Then
									currentnode.Remove()
								End If
							End If
						End If


					Next
				Next

			End If

			Return rootnode.InnerHtml
		End Function

		''' <summary>
		''' Turns the list-item paragraphs marked by CleanPara into real lists. It only works after
		''' the class has become exactly dordaralistitem, with no other attribute before the class.
		''' </summary>
		Shared Function CreateList(ByVal source As String) As String

			' A paragraph whose text starts with digits and a period becomes a one-item ol, and
			' the number and period are dropped. The lazy group with Singleline ends at the first
			' </p>, even across line breaks.
			Dim reg As Regex = New Regex("<p class=""dordaralistitem"">\d+\.(.*?)</p>", RegexOptions.Singleline)
			Dim res As String = "<ol><li>$1</li></ol>"
			Dim converted As String = reg.Replace(source, res)

			' Joins neighbouring one-item lists and keeps the whitespace between them. Example:
			' <ol><li> A</li></ol> CRLF <ol><li> B</li></ol> becomes <ol><li> A</li> CRLF <li>
			' B</li></ol>. Lists with no whitespace between them are not joined, because \s+ needs
			' at least one character.
			reg = New Regex("</ol>(\s+)<ol>", RegexOptions.Singleline)
			res = "$1"
			converted = reg.Replace(converted, res)

			' Paragraphs that start with a middle dot become bullet items, and the dot is dropped.
			reg = New Regex("<p class=""dordaralistitem"">·(.*?)</p>", RegexOptions.Singleline)
			res = "<ul><li>$1</li></ul>"
			converted = reg.Replace(converted, res)

			' Joins neighbouring bullet lists the same way as the numbered ones.
			reg = New Regex("</ul>(\s+)<ul>", RegexOptions.Singleline)
			res = "$1"
			converted = reg.Replace(converted, res)

			Return converted

		End Function


		''' <summary>
		''' Replaces one kind of bracket marker pair, such as [dordaraitalic]...[/dordaraitalic],
		''' with markup for the tag code tg. An unknown tg returns the source unchanged. Markers
		''' must be balanced inside a paragraph, as fix_formatting arranges, for the produced tags
		''' to nest properly.
		''' </summary>
		Shared Function convert_tags(ByVal source As String, ByVal tg As String) As String


			Dim mytag As String
			Dim s As String = tg
			Dim reg As Regex
			Dim res As string
			Dim converted As String
			Dim style As String
			Select Case s
				Case Is = "sc"
					mytag = "dordarasmallcaps"
				Case Is = "i"
					mytag = "dordaraitalic"
				Case Is = "b"
					mytag = "dordarabold"
				Case Is = "u"
					mytag = "dordaraunderline"
				Case Is = "s"
					mytag = "dordarastriketh"
				Case is = "sup"
					mytag = "dordarasup"
				Case Is = "sub"
					mytag = "dordarasub"
				Case Else
					Return source
			End Select

			' The pattern is lazy and uses Singleline, so each opening marker pairs with the
			' nearest closing marker, even across lines.
			reg = New Regex("\[" & mytag & "\](.*?)\[/" & mytag & "\]", RegexOptions.Singleline)
			' i, b, sup and sub become an element of the same name. Example:
			' [dordarabold]x[/dordarabold] becomes <b>x</b>.
			If Not tg = "sc" And Not tg = "s" And Not tg = "u" Then
				res = "<" & tg & ">$1</" & tg & ">"
				converted = reg.Replace(source, res)
			Else If tg = "s" Or tg = "u" Then
				If tg = "s" Then
					style = "line-through"
				Else
					style = "underline"
				End If
				' Strike-through and underline become a span with a text-decoration style instead
				' of an element.
				res = "<span style=""text-decoration: " & style & """>$1</span>"
				converted = reg.Replace(source, res)
			Else
				' The whole match is upper-cased, markers and markup included. That is why the
				' markers are looked for below in their upper-case form, and why the entities and
				' footnote anchor attributes are turned back to lower case.
				converted = reg.Replace(source, Function(m As Match) m.ToString().ToUpper())
				converted = converted.Replace("&NBSP;", "&nbsp;")
				converted = converted.Replace("&AMP;", "&amp;")
				converted = converted.Replace("&LT;", "&lt;")
				converted = converted.Replace("&GT;", "&gt;")
				converted = converted.Replace("NAME=" & Chr(34) & "_EDNREF", "name=" & Chr(34) & "_ednref")
				converted = converted.Replace("HREF=" & Chr(34) & "#_EDN", "href=" & Chr(34) & "#_edn")

				' Small caps become a span with the class set in StyleScaps when chkScaps is on.
				' Otherwise only the markers are dropped, and the text stays upper-cased.
				If ConfigOpt.GetBool("chkScaps") Then
					converted = replace(converted, "[DORDARASMALLCAPS]", "<span class="& ConfigOpt.GetString ("StyleScaps") &">")
					converted = replace(converted, "[/DORDARASMALLCAPS]", "</span>")
				Else
					converted = replace(converted, "[DORDARASMALLCAPS]", "")
					converted = replace(converted, "[/DORDARASMALLCAPS]", "")
				End if
			End If

			' Removes any opening or closing marker the pattern could not pair.
			converted = converted.Replace("[/" & mytag & "]", "")
			converted = converted.Replace("[" & mytag & "]", "")		
			Return converted

		End Function

		''' <summary>
		''' Simplifies text-level markup with regular expressions and plain replacements, not the
		''' parser. Runs of nbsp entities collapse to one, so three in a row become a single
		''' &amp;nbsp;.
		''' </summary>
		Shared Function CleanUp(ByVal source As String) As String
			Dim destination As String = ""
			dim reg As Regex = new Regex ("(&nbsp;){2,}", RegexOptions.Singleline)
			dim res As String = "&nbsp;"
			destination = reg.Replace (source, res)

			' Only spans with no attributes match, so styled spans stay. Their content is kept and
			' the tags are dropped.
			reg = new Regex ("<span>(.*?)</span>", RegexOptions.Singleline)
			res = "$1"
			destination = reg.Replace (destination, res)

			' Removes empty bookmark anchors with numeric names, and the _GoBack anchor below.
			reg = new Regex ("<a name=""_bookmark\d+""></a>", RegexOptions.Singleline)
			res = ""
			destination = reg.Replace (destination, res)

			destination = replace (destination, "<a name=""_GoBack""></a>", "")

			' Only bare tags with no attributes are removed, and their content stays. If EmStrong
			' runs before this, the em and strong tags it produced are removed again.
			destination = replace (destination, "<div>", "")
			destination = replace (destination, "</div>", "")
			destination = replace (destination, "<em>", "")
			destination = replace (destination, "</em>", "")
			destination = replace (destination, "<strong>", "")
			destination = replace (destination, "</strong>", "")
			 
			Return destination

		End Function

		''' <summary>
		''' Puts a line break after closing paragraph and heading tags.
		''' </summary>
		Shared Function format_linefeeds(ByVal source As String)
			Dim REG As Regex
			Dim converted As String
			Dim res As String

			' The bracket class [p|h] matches p, h or a pipe. Trailing spaces after the tag are
			' swallowed. Example: "</h2>   x" becomes "</h2>" CRLF "x".
			REG = New Regex("(</[p|h][1-6]?>)[ ]{0,}", RegexOptions.Singleline)
			res = "$1" & vbCrLf
			converted = REG.Replace(source, res)
			Return converted
		End Function

		''' <summary>
		''' Works in place on the shared text htmlclean.htmldocument. For each inline marker kind,
		''' it closes and reopens the marker around every paragraph or heading boundary inside a
		''' marked run, so that each paragraph holds its own balanced pair. This only has an effect
		''' while the markers are still in the text, that is, before convert_tags replaces them.
		''' </summary>
		Shared Sub fix_formatting()
			dim charstyle (0 to 7) as object
			charstyle(0) = "dordarasmallcaps"
			charstyle(1) = "dordaraitalic"
			charstyle(2) = "dordarabold"
			charstyle(3) = "dordarastriketh"
			charstyle(4) = "dordarasup"
			charstyle(5) = "dordarasub"
			charstyle(6) = "dordaraunderline"

			Dim i As Integer
			dim matches, matches_inside as String()
			for i = 0 to UBound(charstyle) - 1

			' The lookarounds capture only the text between the markers, not the markers
			' themselves.
			matches = (From m As Match In Regex.Matches(htmlclean.htmldocument, "(?<=\[" & charstyle (i) & "\])(.*?)(?=\[/" & charstyle(i) & "\])", RegexOptions.Singleline)
							Select m.Groups(0).Value).ToArray

			' Example: "one</p><p>two" gives the boundary "</p><p>", which becomes
			' "[/dordaraitalic]</p><p>[dordaraitalic]". The run then reads
			' "one[/dordaraitalic]</p><p>[dordaraitalic]two".
			for each match as string In matches
				   'fix tags, break in multiple lines
					dim allparmatches as string() =
								(From m As Match In Regex.Matches(match, "(</[p|h][1-6]?>.*?>)", RegexOptions.Singleline)
								Select m.Groups(0).Value).ToArray

				   ' Keeps the unedited run, so the original marked text can be found in the
				   ' document again.
				   dim y as string = match
				   ' Distinct stops the same boundary text from being wrapped twice, since Replace
				   ' already changes every copy in the run.
				   matches_inside = allparmatches.Distinct.ToArray()

				   for each match_inside as string in matches_inside
					   dim newstyle_end as object = "[/" & charstyle(i) & "]" & match_inside & "[" & charstyle(i) & "]"
					   match = match.Replace(match_inside, newstyle_end)
				   Next

				   ' The document is rewritten only when a boundary was actually split.
				   if y.Length > 0 And match.Length > 0 and not y = match then					
				   y = "[" & charstyle(i) & "]" & y & "[/" & charstyle(i) & "]"
				   match = "[" & charstyle(i) & "]" & match & "[/" & charstyle(i) & "]"
				   ' The markers are added back so that the replacement targets the whole marked
				   ' run. String.Replace changes every identical copy in the document.
				   htmlclean.htmldocument = htmlclean.htmldocument.Replace(y, match)
				   End if				
			next
			next
		End Sub


		''' <summary>
		''' Removes the first style element in the document, with its content. Any later style
		''' elements stay.
		''' </summary>
		Shared Function CleanStyle(ByVal source As String) As String

			Dim html As HtmlDocument = GetHtml(source)
			If html Is Nothing Then
				Return String.Empty
			End If
			Dim rootnode As HtmlNode = html.DocumentNode
			If Not rootnode.SelectSingleNode("//style") Is Nothing Then rootnode.SelectSingleNode("//style").Remove()
			Dim destroystyle As Boolean = False

			Return rootnode.InnerHtml
		End Function


		''' <summary>
		''' Fills a paragraph that has neither text nor inner markup with a non-breaking space, so
		''' it is not serialized as &lt;p&gt;&lt;/p&gt;. A paragraph that holds only &lt;br&gt; has
		''' inner HTML, so it is left as it is.
		''' </summary>
		Shared Function CheckEmptyPara(ByVal source As String) As String

			Dim html As HtmlDocument = GetHtml(source)
			If html Is Nothing Then
				Return String.Empty
			End If
			Dim rootnode As HtmlNode = html.DocumentNode
			Dim nodes As HtmlAgilityPack.HtmlNodeCollection = rootnode.SelectNodes("//p")
			If nodes Is Nothing Then
				Return rootnode.InnerHtml
			End If

			''create this to do all the other clean up stuff on a para
			For Each paragraph As HtmlNode In nodes
				If paragraph.InnerText = "" And paragraph.InnerHtml = "" Then
					paragraph.InnerHtml = "&nbsp;"

				End If
			Next

			Return rootnode.InnerHtml
		End Function

		''' <summary>
		''' Reduces HTML to text. It first sanitizes the input with the whitelist, then joins the
		''' text of the top-level nodes. An input that sanitizes to empty returns String.Empty.
		''' </summary>
		Public Function StripHtml(ByVal source As String) As String

			source = HtmlUtility.SanitizeHtml(source)

			If String.IsNullOrEmpty(source) Then
				Return String.Empty
			End If

			Dim html As HtmlDocument = GetHtml(source)
			Dim str As New StringBuilder

			' InnerText of each top-level node already includes all of its descendants, so only
			' direct children are visited.
			For Each node As HtmlNode In html.DocumentNode.ChildNodes
				str.Append(node.InnerText)
			Next

			Return str.ToString

		End Function


		''' <summary>
		''' Recursive whitelist filter used by SanitizeHtml. A disallowed element is replaced by its
		''' children, and the recursion continues from the removed node into those children. Text,
		''' comment and document nodes are never removed, only walked.
		''' </summary>
		Private Shared Sub CleanNodes(ByVal node As HtmlNode, ByVal whitelist As String())
			If node.NodeType = HtmlNodeType.Element Then
				If Not whitelist.Contains(node.Name) Then
					' A head element is dropped together with its content, while every other
					' disallowed element keeps its content.
					If node.Name <> "head" Then
						' Inserting from the last child back to the first keeps the children in
						' their original order after the node.
						For i As Integer = node.ChildNodes.Count - 1 To 0 Step -1
							node.ParentNode.InsertAfter(node.ChildNodes(i), node)
						Next
					End If
					' The node is removed only after its children were moved into the parent.
					node.ParentNode.RemoveChild(node)
				End If
			End If
			' Recursion continues from this node, even if it was just detached.
			If node.HasChildNodes Then
				CleanChildren(node, whitelist)
			End If
		End Sub

		''' <summary>
		''' Visits children from last to first. Nodes spliced in after index i land at indexes
		''' already visited, so the lower indexes still to visit keep their meaning.
		''' </summary>
		Private Shared Sub CleanChildren(ByVal parent As HtmlNode, ByVal whitelist As String())
			' The count is read once at the start, from the children as they are at that point.
			For i As Integer = parent.ChildNodes.Count - 1 To 0 Step -1
				CleanNodes(parent.ChildNodes(i), whitelist)
			Next
		End Sub

		''' <summary>
		''' Shared parser setup. Every method that builds a tree uses it, except stripTags. It also
		''' strips every attribute of code elements except style and class before the tree is
		''' returned.
		''' </summary>
		Private Shared Function GetHtml(ByVal source As String) As HtmlDocument
			Dim html As New HtmlDocument
			' Makes the parser repair badly nested tags and close open elements at the end of the
			' input, so that fragments still give a complete tree.
			html.OptionFixNestedTags = True
			html.OptionAutoCloseOnEnd = True
			html.OptionDefaultStreamEncoding = Encoding.UTF8

			html.LoadHtml(source)
			For Each docnode As HtmlNode In html.DocumentNode.DescendantsAndSelf

				' Walks the whole tree, the document node included, but only code elements are
				' changed.
				If docnode.Name = "code" Then
					For Each sstyle As HtmlAttribute In docnode.Attributes.ToArray
						If sstyle.Name = "style" OrElse sstyle.Name = "class" Then Continue For
						sstyle.Remove()
					Next
				End If
			Next docnode

			Return html
		End Function


		''' <summary>
		''' Copies every referenced image into an Images folder under htmlclean.docpath. It records
		''' each destination path in htmlclean.imglist and points src at the copied file with a
		''' relative path.
		''' </summary>
		Shared Function process_images(ByVal source As String) As String
			Dim newimgname As String
			Dim imgpath As String
			Dim html As HtmlDocument = GetHtml(source)
			Dim rootnode As HtmlNode = html.DocumentNode

			Dim nodes As HtmlNodeCollection = rootnode.SelectNodes("//img")

			' The folder is created only when an image exists. CreateDirectory does nothing if the
			' folder is already there.
			If Not nodes Is Nothing Then
				''check path for image directory
				Directory.CreateDirectory(htmlclean.docpath & "\Images")

				For Each image As HtmlNode In nodes


					''get attributes
					If Not image.HasAttributes Then
						Continue For
					End If
					Dim attributes As HtmlAttribute() = image.Attributes.ToArray()

					' Only the src attribute is handled. Other attributes of the image are kept as
					' they are.
					For Each attr In attributes

						''Source
						If attr.Name = "src" Then
							''find the file
							If File.Exists(attr.Value) Then
								' A src that exists as given, absolute or relative to the working
								' directory, is used directly.
								imgpath = attr.Value
							Else
								' Otherwise the src is resolved under htmlclean.temppath.
								imgpath = htmlclean.temppath & "\" & attr.Value
							End If

							' Only the file name is kept, so two images with the same name from
							' different folders share one destination. The later copy overwrites
							' the earlier one.
							newimgname = htmlclean.docpath & "\Images\" & Path.GetFileName(attr.Value)
							' Rewritten before the copy is tried, so the new value is in place
							' even if the file turns out to be missing.
							attr.Value = "Images\" & Path.GetFileName(attr.Value)

							' Added even when the source file is missing.
							htmlclean.imglist.Add(newimgname)

							' A missing source leaves the img element without any src, rather than
							' failing.
							If File.Exists(imgpath) Then
								File.Copy(imgpath, newimgname, True)
							Else
								' Removing the attribute is safe here, because the loop walks the
								' copied array.
								attr.Remove()
							End If


						End If

					Next

				Next

			End If

			Return rootnode.InnerHtml
		End Function


		Shared Function adapt_images(ByVal source As String) As String
			Dim html As HtmlDocument = GetHtml(source)
			Dim rootnode As HtmlNode = html.DocumentNode

			Dim nodes As HtmlNodeCollection = rootnode.SelectNodes("//img")


			If Not nodes Is Nothing Then
				''change source path in html 
				For Each image As HtmlNode In nodes
					''get attributes
					If Not image.HasAttributes Then
						Continue For
					End If
					Dim attributes As HtmlAttribute() = image.Attributes.ToArray()

					For Each attr In attributes

						''Source
						If attr.Name = "src" Then
							' Path.GetFileName drops any folder part, whatever it was.
							attr.Value = "../Images/" & Path.GetFileName(attr.Value)
						End If
					Next
					''add alt text
					image.Attributes.Add("alt", "")

				Next
			End If

			Return html.DocumentNode.InnerHtml

		End Function

		''' <summary>
		''' Removes every br whose direct parent is not a p. Example: in
		''' &lt;p&gt;&lt;span&gt;&lt;br&gt;&lt;/span&gt;&lt;/p&gt;, the break is removed because its
		''' parent is the span.
		''' </summary>
		Shared Function OrphanBreak(ByVal source As String) As String
			Dim html As HtmlDocument = GetHtml(source)
			dim rootnode As htmlnode =html.DocumentNode
			Dim breaks As HtmlNodeCollection = rootnode.SelectNodes("//br")

			If Not breaks  Is Nothing then
			For each item As HtmlNode In breaks 
			   Dim someRoot As HtmlNode = item.ParentNode
				' Only the direct parent is checked, not any ancestor further up.
				If Not someRoot.Name = "p" then item.remove()
			Next
			End If

			Return rootnode.InnerHtml

		End Function
		''' <summary>
		''' Converts HTML to text with a plain parser that has no GetHtml options. Two line breaks
		''' follow each &lt;/p&gt;, and one line break replaces each literal &lt;br/&gt;. The
		''' spellings &lt;br&gt; and &lt;br /&gt; are not matched, so they add no break.
		''' </summary>
		Shared Function stripTags(ByVal html As String) As String

			' Create new document
			Dim htmlDoc As New HtmlDocument()

			' Load html
			htmlDoc.LoadHtml(html.Replace("</p>", "</p>" & Environment.NewLine & Environment.NewLine).Replace("<br/>", Environment.NewLine))

			' Parse text
			Return htmlDoc.DocumentNode.InnerText

		End Function

		''' <summary>
		''' For spans whose style mentions the Symbol font, replaces their content with numeric
		''' character entities produced by Symb2Uni.
		''' </summary>
		Shared Function CheckSymbol(ByVal source As String) As String
			Dim html As HtmlDocument = GetHtml(source)
			If html Is Nothing Then
				Return String.Empty
			End If
			Dim rootnode As HtmlNode = html.DocumentNode

			Dim strText As String
			' Only span elements are checked; the font test is a case-sensitive search for
			' "Symbol" in the style value.
			Dim nodes As HtmlAgilityPack.HtmlNodeCollection = rootnode.SelectNodes("//span")
			If nodes Is Nothing Then
				Return rootnode.InnerHtml
			End If

			For Each selectioncharacter As HtmlNode In nodes
				If Not selectioncharacter.Attributes("style") Is Nothing Then
					' The span keeps its style attribute; only its content changes.
					If selectioncharacter.Attributes("style").Value.Contains("Symbol") Then
						strText = selectioncharacter.InnerText
						' InnerText flattens any markup nested inside the span, so only its text
						' is converted.
						selectioncharacter.InnerHtml = Symb2Uni(strText)
					End If
				End if
			Next

			Return rootnode.InnerHtml

		End Function

		''' <summary>
		''' Turns each character into a numeric HTML entity. A code below 256 is mapped through the
		''' table, and any other code is written as itself.
		''' </summary>
		Shared Function Symb2Uni(ByVal symbtext As String) As String

			'' convert windows SYMBOL character mapping to Unicode HTML numbers
			'' e.g " Σ " in Symbol character equals " ∑ " in HTML - &#8721; )
			Dim uni_number(0 To 255) As Integer
			' Codes that have no mapping in this table keep the value 63.
			uni_number(0) = 63
			uni_number(1) = 63
			uni_number(2) = 63
			uni_number(3) = 63
			uni_number(4) = 63
			uni_number(5) = 63
			uni_number(6) = 63
			uni_number(7) = 63
			uni_number(8) = 63
			uni_number(9) = 63
			uni_number(10) = 63
			uni_number(11) = 63
			uni_number(12) = 63
			uni_number(13) = 63
			uni_number(14) = 63
			uni_number(15) = 63
			uni_number(16) = 63
			uni_number(17) = 63
			uni_number(18) = 63
			uni_number(19) = 63
			uni_number(20) = 63
			uni_number(21) = 63
			uni_number(22) = 63
			uni_number(23) = 63
			uni_number(24) = 63
			uni_number(25) = 63
			uni_number(26) = 63
			uni_number(27) = 63
			uni_number(28) = 63
			uni_number(29) = 63
			uni_number(30) = 63
			uni_number(31) = 63
			uni_number(32) = 32
			uni_number(33) = 33
			uni_number(34) = 8704
			uni_number(35) = 35
			uni_number(36) = 8707
			uni_number(37) = 37
			uni_number(38) = 38
			uni_number(39) = 8717
			uni_number(40) = 40
			uni_number(41) = 41
			uni_number(42) = 8727
			uni_number(43) = 43
			uni_number(44) = 44
			uni_number(45) = 8722
			uni_number(46) = 46
			uni_number(47) = 47
			uni_number(48) = 48
			uni_number(49) = 49
			uni_number(50) = 50
			uni_number(51) = 51
			uni_number(52) = 52
			uni_number(53) = 53
			uni_number(54) = 54
			uni_number(55) = 55
			uni_number(56) = 56
			uni_number(57) = 57
			uni_number(58) = 58
			uni_number(59) = 59
			uni_number(60) = 60
			uni_number(61) = 61
			uni_number(62) = 62
			uni_number(63) = 63
			uni_number(64) = 8773
			uni_number(65) = 913
			uni_number(66) = 914
			uni_number(67) = 935
			uni_number(68) = 916
			uni_number(69) = 917
			uni_number(70) = 934
			uni_number(71) = 915
			uni_number(72) = 919
			uni_number(73) = 921
			uni_number(74) = 977
			uni_number(75) = 922
			uni_number(76) = 923
			uni_number(77) = 924
			uni_number(78) = 925
			uni_number(79) = 927
			uni_number(80) = 928
			uni_number(81) = 920
			uni_number(82) = 929
			uni_number(83) = 931
			uni_number(84) = 932
			uni_number(85) = 933
			uni_number(86) = 962
			uni_number(87) = 937
			uni_number(88) = 926
			uni_number(89) = 936
			uni_number(90) = 90
			uni_number(91) = 91
			uni_number(92) = 8756
			uni_number(93) = 93
			uni_number(94) = 8869
			uni_number(95) = 95
			uni_number(96) = 63
			uni_number(97) = 945
			uni_number(98) = 946
			uni_number(99) = 967
			uni_number(100) = 948
			uni_number(101) = 949
			uni_number(102) = 966
			uni_number(103) = 947
			uni_number(104) = 951
			uni_number(105) = 953
			uni_number(106) = 981
			uni_number(107) = 954
			uni_number(108) = 955
			uni_number(109) = 956
			uni_number(110) = 957
			uni_number(111) = 959
			uni_number(112) = 960
			uni_number(113) = 952
			uni_number(114) = 961
			uni_number(115) = 963
			uni_number(116) = 964
			uni_number(117) = 965
			uni_number(118) = 982
			uni_number(119) = 969
			uni_number(120) = 958
			uni_number(121) = 968
			uni_number(122) = 950
			uni_number(123) = 123
			uni_number(124) = 124
			uni_number(125) = 125
			uni_number(126) = 126
			uni_number(127) = 63
			uni_number(128) = 63
			uni_number(129) = 63
			uni_number(130) = 63
			uni_number(131) = 63
			uni_number(132) = 63
			uni_number(133) = 63
			uni_number(134) = 63
			uni_number(135) = 63
			uni_number(136) = 63
			uni_number(137) = 63
			uni_number(138) = 63
			uni_number(139) = 63
			uni_number(140) = 63
			uni_number(141) = 63
			uni_number(142) = 63
			uni_number(143) = 63
			uni_number(144) = 63
			uni_number(145) = 63
			uni_number(146) = 63
			uni_number(147) = 63
			uni_number(148) = 63
			uni_number(149) = 63
			uni_number(150) = 63
			uni_number(151) = 63
			uni_number(152) = 63
			uni_number(153) = 63
			uni_number(154) = 63
			uni_number(155) = 63
			uni_number(156) = 63
			uni_number(157) = 63
			uni_number(158) = 63
			uni_number(159) = 63
			uni_number(160) = 63
			uni_number(161) = 978
			uni_number(162) = 8242
			uni_number(163) = 8804
			uni_number(164) = 8260
			uni_number(165) = 8734
			uni_number(166) = 402
			uni_number(167) = 9827
			uni_number(168) = 9830
			uni_number(169) = 9829
			uni_number(170) = 9824
			uni_number(171) = 8596
			uni_number(172) = 8592
			uni_number(173) = 8593
			uni_number(174) = 8594
			uni_number(175) = 8595
			uni_number(176) = 63
			uni_number(177) = 177
			uni_number(178) = 8243
			uni_number(179) = 8805
			uni_number(180) = 215
			uni_number(181) = 8733
			uni_number(182) = 8706
			uni_number(183) = 8729
			uni_number(184) = 247
			uni_number(185) = 8800
			uni_number(186) = 8801
			uni_number(187) = 8776
			uni_number(188) = 8230
			uni_number(189) = 63
			uni_number(190) = 63
			uni_number(191) = 8629
			uni_number(192) = 8501
			uni_number(193) = 8465
			uni_number(194) = 8476
			uni_number(195) = 8472
			uni_number(196) = 8855
			uni_number(197) = 8853
			uni_number(198) = 8709
			uni_number(199) = 8745
			uni_number(200) = 8746
			uni_number(201) = 8835
			uni_number(202) = 8839
			uni_number(203) = 8836
			uni_number(204) = 8834
			uni_number(205) = 8838
			uni_number(206) = 8712
			uni_number(207) = 8713
			uni_number(208) = 8736
			uni_number(209) = 8711
			uni_number(210) = 174
			uni_number(211) = 169
			uni_number(212) = 8482
			uni_number(213) = 8719
			uni_number(214) = 8730
			uni_number(215) = 8901
			uni_number(216) = 172
			uni_number(217) = 8743
			uni_number(218) = 8744
			uni_number(219) = 8660
			uni_number(220) = 8656
			uni_number(221) = 8657
			uni_number(222) = 8658
			uni_number(223) = 8659
			uni_number(224) = 9674
			uni_number(225) = 9001
			uni_number(226) = 174
			uni_number(227) = 169
			uni_number(228) = 8482
			uni_number(229) = 8721
			uni_number(230) = 63
			uni_number(231) = 63
			uni_number(232) = 63
			uni_number(233) = 63
			uni_number(234) = 63
			uni_number(235) = 63
			uni_number(236) = 63
			uni_number(237) = 63
			uni_number(238) = 63
			uni_number(239) = 63
			uni_number(240) = 63
			uni_number(241) = 9002
			uni_number(242) = 8747
			uni_number(243) = 8992
			uni_number(244) = 63
			uni_number(245) = 8993
			uni_number(246) = 63
			uni_number(247) = 63
			uni_number(248) = 63
			uni_number(249) = 63
			uni_number(250) = 63
			uni_number(251) = 63
			uni_number(252) = 63
			uni_number(253) = 63
			uni_number(254) = 63
			uni_number(255) = 63

			''Use iteration for compact code
			Dim strchar As Char
			Dim uninumber As Integer
			Dim strUni As String = ""
			' The result is built by repeated concatenation, one entity per input character.
			For Each strchar In symbtext
				uninumber = AscW(strchar)

				'' Assume Latin extended unicodes in symbtext are unchanged
				' uni_number array index only goes up to 255, so bounds-check:
				If uninumber < 256 Then
					' Example: a space has code 32, and entry 32 is 32, so the output is "&#32;".
					strUni = strUni & "&#" & uni_number(uninumber) & ";"
				Else
					' A code of 256 or above passes through unchanged. Example: code 300 gives
					' "&#300;".
					strUni = strUni & "&#" & uninumber & ";"
				End If

			Next

			' Append as Unicode HTML characters
			Return strUni

		End Function

		''' <summary>
		''' Removes underline elements that are direct children of links and keeps their content.
		''' Example: &lt;a href="#n1"&gt;&lt;u&gt;1&lt;/u&gt;&lt;/a&gt; becomes &lt;a
		''' href="#n1"&gt;1&lt;/a&gt;.
		''' </summary>
		Shared Function clearunderline_links(ByVal source As String) As String
			Dim html As HtmlDocument = GetHtml(source)
			If html Is Nothing Then
				Return String.Empty
			End If
			Dim rootnode As HtmlNode = html.DocumentNode

			Dim forcebold As Boolean = False
			Dim bolddef As Boolean = False
			' The path matches only u directly under a, not u nested deeper inside the link.
			Dim nodes As HtmlNodeCollection = rootnode.SelectNodes("//a/u")
			If nodes Is Nothing Then
				Return rootnode.InnerHtml
			End If
			For Each link As HtmlNode In nodes

				Dim lparent As HtmlNode = link.ParentNode
				' The children are moved before the u element so that it can be removed without
				' losing them. Inserting from the last child back keeps their order.
				For i As Integer = link.ChildNodes.Count - 1 To 0 Step -1
					lparent.InsertAfter(link.ChildNodes(i), link)
				Next
				link.Remove()


			Next

			Return rootnode.InnerHtml

		End Function

		''' <summary>
		''' Tidies the edges of inline tags with plain string replacement. It moves trailing dashes,
		''' spaces and nbsp entities outside the tags, and joins neighbouring pairs of the same tag.
		''' </summary>
		Shared Function FixTags(ByVal source As String) As String


			dim stags (0 to 6) as object
			stags(0) = "i"
			stags(1) = "b"
			stags(2) = "s"
			stags(3) = "sup"
			stags(4) = "sub"
			stags(5) = "u"
			
			Dim i As Integer
			FOR  i = 0 TO UBound(stags) - 1
			' Moves a hyphen, en dash or em dash from just inside a closing tag to just after it.
			' Example: "<i>word -</i>" becomes "<i>word </i>-".
			source = source.Replace ("-</" & stags(i) & ">", "</" & stags(i) & ">-").Replace ("–</" & stags(i) & ">", "</" & stags(i) & ">–").Replace("—</" & stags(i) & ">", "</" & stags(i) & ">—")
			' Joins neighbouring runs of the same tag and always leaves a space between them.
			' Example: "<b>a</b><b>c</b>" becomes "<b>a c</b>".
			source = source.Replace ("</" & stags(i) & "> <" & stags(i) & ">", " ").Replace ("<" & stags(i) & "> </" & stags(i) & ">", " ").Replace ("</" & stags(i) & "><" & stags(i) & ">", " ")
			' Moves edge spaces outside the tags. Continuing the example above, "<i>word </i>-"
			' becomes "<i>word</i> -".
			source = source.Replace (" </" & stags(i) & ">", "</" & stags(i) & "> ").Replace ("<" & stags(i) & "> ", " <" & stags(i) & ">")
			' Moves nbsp entities outside the tags in the same way.
			source = source.Replace ("&nbsp;</" & stags(i) & ">", "</" & stags(i) & ">&nbsp;").Replace ("<" & stags(i) & ">&nbsp;", "&nbsp;<" & stags(i) & ">")
		next
			Return source
		End Function

		''' <summary>
		''' Replaces only bare i and b tags with em and strong. Tags that carry attributes stay as
		''' they are. CleanUp removes bare em and strong tags, so this must run after CleanUp for
		''' its result to stay.
		''' </summary>
		Shared Function EmStrong(ByVal source As String) As String

			source = source.Replace("<i>", "<em>")
			source = source.Replace("</i>", "</em>")
			source = source.Replace("<b>", "<strong>")
			source = source.Replace("</b>", "</strong>")

			Return source
		End Function

		''chnage the formate of the svg Graphics
		Shared Function process_equations(ByVal source As String) As String
			' Holds the directory of the last equation processed, which is the directory deleted
			' at the end.
			Dim path As String = ""
			Dim imgpath As String
			Dim name As String
			Dim oldcode As String
			Dim newcode As String

			' Collects the paths written inside [svg:...] markers. The lookarounds leave out the
			' brackets, and the lazy match ends at the first closing bracket.
			Dim equations As String() = (From m As Match In Regex.Matches(source, _
						  "(?<=\[svg:)(.*?)(?=\])", _
							RegexOptions.Singleline) _
							Select m.Groups(0).Value).ToArray
			For Each node As String In equations
				oldcode = node
				''check path for invalid chars
				node = StringManipulation.WordTrim(node)

				' Taken from the trimmed path, while the marker that gets replaced below uses the
				' untrimmed text.
				path = System.IO.Path.GetDirectoryName(node)

				name = System.IO.Path.GetFileName(node)
				' The copy goes into htmlclean.temppath under its file name, so equations with the
				' same name overwrite each other.
				imgpath = htmlclean.temppath & "\" & name

				' File.Copy throws if the source file does not exist.
				File.Copy(node, imgpath, True)

				newcode = "<img src=" & Chr(34) & imgpath & Chr(34) & "/>"
				' The marker is rebuilt from the untrimmed text so that it matches the source
				' exactly. Every copy of the marker is replaced.
				oldcode = "[svg:" & oldcode & "]"
				source = source.Replace(oldcode, newcode)

			Next

			' Deletes only the directory of the last marker, with all its content. With no
			' markers, path stays empty and nothing is deleted.
			If Not path = "" Then System.IO.Directory.Delete(path, True)
			Return source

		End Function


	End Class
End Namespace
