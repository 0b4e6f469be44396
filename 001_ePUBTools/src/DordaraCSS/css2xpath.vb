Imports System.Text.RegularExpressions

Namespace DordaraCSS
    Public Module css2xpath

        ''' <summary>
        ''' Turns one CSS selector into the XPath that HtmlAgilityPack selects with: type, universal,
        ''' class, id and attribute selectors, joined by descendant (space), child (&gt;) and sibling
        ''' (+ ~) combinators. Other pseudo-classes and pseudo-elements are kept as text in a test that
        ''' selects nothing, so the caller can still skip them by name.
        ''' </summary>
        Public Function Transform(ByVal selector As String) As String
            ' The leading // lets the first compound match at any depth; element and predicates
            ' collect the current compound until a combinator or the end of the selector appends
            ' it.
            Dim xpath As String = "//"
            Dim element As String = ""
            Dim predicates As String = ""
            ' Trace: "div.note > p" gives the tokens div, .note, " > " and p, and so becomes
            ' //div[contains(concat(' ',normalize-space(@class),' '),' note ')]/p.
            For Each token As Match In Regex.Matches(selector.Trim, "\s*[>+~]\s*|\s+|\*|-?[A-Za-z_][\w-]*|\.[\w-]+|#[\w-]+|\[[^\]]+\]|::?[\w-]+(\([^)]*\))?")
                Dim t As String = token.Value.Trim
                ' A whitespace-only token trims to "" and means descendant; "h1 + p" becomes
                ' //h1/following-sibling::*[1]/self::p, the next element sibling only when it is
                ' also a p.
                If t = "" OrElse ">+~".Contains(t) Then
                    xpath &= If(element = "", "*", element) & predicates
                    xpath &= If(t = ">", "/", If(t = "+", "/following-sibling::*[1]/self::", If(t = "~", "/following-sibling::", "//")))
                    element = ""
                    predicates = ""
                ElseIf t.StartsWith(".") Then
                    ' Padding both the class list and the name with spaces keeps .note from
                    ' matching class="footnote".
                    predicates &= "[contains(concat(' ',normalize-space(@class),' '),' " & t.Substring(1) & " ')]"
                ElseIf t.StartsWith("#") Then
                    predicates &= "[@id='" & t.Substring(1) & "']"
                ElseIf t.StartsWith("[") Then
                    predicates &= "[" & AttributeTest(t.Substring(1, t.Length - 2)) & "]"
                ElseIf t = ":first-child" Then
                    predicates &= "[not(preceding-sibling::*)]"
                ElseIf t.StartsWith(":") Then
                    ' Quotes are removed so the literal cannot end early; ":hover" gives
                    ' [':hover'=''], and a non-empty literal never equals ''.
                    predicates &= "['" & t.Replace("'", "") & "'='']"
                ElseIf t <> "*" Then
                    ' A bare * leaves element empty, which the append turns into *.
                    element = t.ToLower
                End If
            Next
            Return xpath & If(element = "", "*", element) & predicates
        End Function

        Private Function AttributeTest(ByVal test As String) As String
            ' Group 1 is the name, group 3 the operator and group 4 the value without its quotes;
            ' [lang] alone leaves group 3 empty and so tests only that the attribute exists.
            Dim m As Match = Regex.Match(test, "^\s*([\w-]+)\s*(([~|^$*]?=)\s*[""']?(.*?)[""']?)?\s*$")
            Dim name As String = "@" & m.Groups(1).Value
            Dim value As String = "'" & m.Groups(4).Value & "'"
            Select Case m.Groups(3).Value
                Case "" : Return name
                Case "=" : Return name & "=" & value
                Case "~=" : Return "contains(concat(' ',normalize-space(" & name & "),' '),concat(' '," & value & ",' '))"
                ' lang|=en matches "en" and "en-US" but not "english".
                Case "|=" : Return "(" & name & "=" & value & " or starts-with(" & name & ",concat(" & value & ",'-')))"
                Case "^=" : Return "starts-with(" & name & "," & value & ")"
                ' [href$=".css"] compares the last four characters of @href with '.css'.
                Case "$=" : Return "substring(" & name & ",string-length(" & name & ")-string-length(" & value & ")+1)=" & value
                ' Only *= is left here, a plain substring test.
                Case Else : Return "contains(" & name & "," & value & ")"
            End Select
        End Function

    End Module
End Namespace
