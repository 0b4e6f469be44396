Imports System.Net
Imports System.Text.RegularExpressions

Public Module StringManipulation
	''' <summary>
  ''' Replace all HTML entities by their unicode numerical value. It does not try to find a unique know string value
  ''' </summary>
  ''' <param name="html">String containing HTML content</param>
  ''' <returns>String</returns>
  ''' <example>EntityToUnicode("en&#x2013;dash is small") = "en&#8211;dash is small"</example>
  ''' <remarks>From http://www.codeproject.com/KB/string/replace-entities-in-c-.aspx</remarks>
  Public Function EntityToUnicode(ByVal html As String) As String

      Dim results As New Dictionary(Of String, String)()
      ' Only lowercase named entities of 2 to 5 letters match, such as "&amp;" or "&mdash;".
      ' Numeric forms like "&#x2013;" and mixed-case names like "&Auml;" are left as they are.
      Dim reg As New Regex("(&[a-z]{2,5};)")
      For Each match As Match In reg.Matches(html)
          ' Each distinct entity is decoded once, however often it appears.
          If Not results.ContainsKey(match.Value) Then
              Dim decoded As String = WebUtility.HtmlDecode(match.Value)
              ' Unknown names come back from HtmlDecode unchanged and longer than one character,
              ' so they are skipped.
              If decoded.Length = 1 Then
                  ' E.g. "&mdash;" decodes to U+2014 and is written as "&#8212;".
                  results.Add(match.Value, "&#" & Convert.ToInt32(decoded(0)) & ";")
              End If
          End If
      Next

      For Each item As KeyValuePair(Of String, String) In results
          html = html.Replace(item.Key, item.Value)
      Next

      Return html
  End Function


  ''' <summary>
  ''' Replace all HTML entities with their unique character. It's possible to have collisions with certain entites, so don't use this if you have issues not getting the right character.
  ''' </summary>
  ''' <param name="html">String containing HTML content</param>
  ''' <returns>String</returns>
  ''' <example>EntityToUnicode("en&#x2013;dash is small") = "en-dash is small"</example>
  ''' <remarks>From http://www.codeproject.com/KB/string/replace-entities-in-c-.aspx</remarks>
  Public Function EntityToUniChar(html As String) As String

    Dim results As New Dictionary(Of String, String)()
    Dim reg As New Regex("(&[a-z]{2,5};)")
    For Each match As Match In reg.Matches(html)
      If Not results.ContainsKey(match.Value) Then
        Dim decoded As String = WebUtility.HtmlDecode(match.Value)
        If decoded.Length = 1 Then
          ' E.g. "&lt;" becomes "<".
          results.Add(match.Value, decoded)
        End If
      End If
    Next

    For Each item As KeyValuePair(Of String, String) In results
      html = html.Replace(item.Key, item.Value)
    Next

    Return html
  End Function

  ''' <summary>
  ''' Split a string using a string delimiter
  ''' </summary>
  ''' <param name="input">String: value to be splitted</param>
  ''' <param name="delimiter">String: value used to split. Can be multiple delimiters</param>
  ''' <returns>Array of substrings</returns>
  ''' <example>Illustration of usage:
  '''  Input value: A_B_C_D_E
  ''' Result=input.SplitByString("__") will contains: {"A", "B", "C", "D", "E"}
  ''' value.SplitByString("_","D") will contain: {"A", "B", "C", "E"}</example>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function SplitByString(input As String, ParamArray delimiter() As String) As String()
    Return input.Split(delimiter, StringSplitOptions.None)
  End Function


  ''' <summary>
  ''' Return a string holding the private use area characters, the latin ligatures and the soft hyphen
  ''' </summary>
  ''' <returns>String</returns>
  Public Function AddLigaturesTables() As String
    Dim result As String = ""
    ' This range gives 6144 characters, the next one 7, and the soft hyphen 1: 6152 in all.
    For i As Integer = 57344 To 63487
      result += ChrW(i)
    Next
    For j As Integer = 64256 To 64262
      result += ChrW(j)
    Next
    result += ChrW(173)
    Return result
  End Function


  ''' <summary>
  ''' Return the sorted distinct characters of a string. Control characters are replaced by a space
  ''' </summary>
  ''' <param name="RawString">String to check</param>
  ''' <param name="AddLigatures">Optional. Add the ligatures to the string before checking</param>
  ''' <returns>String</returns>
  Public Function unique_char(RawString As String, Optional AddLigatures As Boolean = True) As String
    Dim uniqueChars() As Char
    Dim result As String
    Dim again As Boolean = True
    Dim changed As Boolean
    Dim code As Integer

    If AddLigatures Then
      ' With these added, the result always holds these characters. Pass False to get only the
      ' characters of RawString.
      RawString += "œﬆﬅﬄﬃﬂﬁﬀᵫĳꜲꜳßßŒĲ"
      RawString += AddLigaturesTables()
    End If

    Do While again
      changed = False
      uniqueChars = RawString.Distinct().ToArray()
      Array.Sort(uniqueChars)
      For i As Integer = 0 To UBound(uniqueChars)
        code = AscW(uniqueChars(i))
        ' Control characters become spaces and the pass repeats, so Distinct merges them with any
        ' space already there: "b", tab, "a", space gives " ab".
        If code < 32 Then
          uniqueChars(i) = " "c
          changed = True
          RawString = New String(uniqueChars)
        End If
      Next
      If Not changed Then again = False
    Loop

    result = New String(uniqueChars)
    Return result
  End Function


  ''' <summary>
  ''' Replace any leading and trailing punctuation in a word with a space
  ''' </summary>
  ''' <param name="Woord">Word to trim</param>
  ''' <returns>String</returns>
  ''' <example>Console.WriteLine("- word, ") Will output "word"</example>
  Public Function WordTrim(ByVal Woord As String) As String

    'Declare an array and set it to hold punctuation characters
    Dim Punct As Char() = {" "c, ","c, "."c, ";"c, ":"c, "!"c, "?"c, "("c,
                        ")"c, "["c, "]"c, "<"c, ">"c, Chr(147), Chr(148),
                        Chr(132), """"c, Chr(145), Chr(146), Chr(130), "'"c,
                        "«"c, "»"c, "¿"c, "¡"c, "-"c, Chr(150), Chr(151),
                        Chr(152), Chr(13), Chr(10), Chr(13)}

    'Trim any leading and trailing spaces -- also trim any leading or
    'trailing characters defined in the Punct() array.
    Woord = Trim(Woord)
    ' Listed characters are stripped from both ends until another character is met, and inner ones
    ' stay: "- don't, " gives "don't".
    Woord = Woord.TrimEnd(Punct)
    Woord = Woord.TrimStart(Punct)

    'Return the Trimmed word
    Return Woord

  End Function

  Function StripTags(html As String) As String
    ' matches any character between < and >, even when the end tag is missing
    Dim r As Regex = New Regex("<.*?>", RegexOptions.Singleline)
    ' Everything from a "<" to the next ">" is removed, across lines too, so "a < b > c" becomes
    ' "a  c". A "<" with no later ">" stays.
    Return r.Replace(html, "")
  End Function


  ''' <summary>
  ''' Print in a Hex format a Byte array. To see the result, print the object to a string.
  ''' </summary>
  ''' <param name="array">Byte array</param>
  ''' <returns>String</returns>
  ''' <remarks>Example: for a byte array (0 to 4) containing 4A, A4, FF, DE :
  ''' PrintByteArray(Array) will return = "4aa4ffde"
  ''' PrintByteArray(Arrary)(1) will return = "a4"</remarks>
  Public Function PrintByteArray(ByVal array() As Byte)
    Dim hex As String = ""
    For i As Integer = 0 To array.Length - 1
      'convert each byte to a hex
      'Use "X" for Caps
      'Use "x" for Lowercase
      hex &= array(i).ToString("X2")
    Next
    Return hex.ToLower()
  End Function


  ''' <summary>
  ''' Check if a string is identical to any strings from a given list
  ''' </summary>
  ''' <param name="this">String to check</param>
  ''' <param name="compareType">How to compare. IgnoreCase,CurrentCulture, OrdinalIgnoreCase</param>
  ''' <param name="compareValues">Comma separated list of strings. Ex: "one","two"</param>
  ''' <returns>Boolean: True is this is in compareValues. Otherwise: False</returns>
  ''' <example>"one".CompareMultiple(StringComparison.CurrentCultureIgnoreCase, "one","two") ' = True
  '''"ONE".CompareMultiple(StringComparison.OrdinalIgnoreCase, "one","two") ' = True
  '''"ONE".CompareMultiple(True, "one","two") ' = False</example>
  ''' <remarks>'From http://stackoverflow.com/a/16895335</remarks>
  <Runtime.CompilerServices.Extension()> _
  Public Function CompareMultiple(ByVal this As String, ByVal compareType As StringComparison, ByVal ParamArray compareValues() As String) As Boolean
    For Each compareWith As String In compareValues
      ' Stops at the first match. An empty list gives False.
      If this.Equals(compareWith, compareType) Then
        Return True
      End If
    Next
    Return False
  End Function


  ''' <summary>
  ''' Check if a string contains one or more strings from a given list.
  ''' </summary>
  ''' <param name="this">String to check</param>
  ''' <param name="compareValues">Comma separated list of strings. Ex: "one","two"</param>
  ''' <returns>Boolean: True is this is in compareValues. Otherwise: False</returns>
  ''' <example>"book and pen".CompareMultiple("book","bag","pen") ' = True
  '''</example>
  ''' <remarks></remarks>
  <Runtime.CompilerServices.Extension()> _
  Public Function ContainsMultiple(ByVal this As String, ByVal ParamArray compareValues() As String) As Boolean
    For Each compareWith As String In compareValues
      ' Case-sensitive ordinal search. An empty string in compareValues matches any input.
      If this.Contains(compareWith) Then
        Return True
      End If
    Next
    Return False
  End Function


  ''' <summary>
  ''' Remove url with protocol in a text, but leave links such as www.domain.ext
  ''' </summary>
  ''' <param name="text">Text containing url</param>
  ''' <returns>String</returns>
  ''' <example>RemoveURL("Welcome to http://www.domain.ext/") = "Welcome to "</example>
  ''' <remarks>From http://www.computing.net/howtos/show/remove-urls-from-string-with-regex</remarks>
  Public Function RemoveURL(text As String) As String
    Const pattern As String = "((http|https|file|mailto|ftp|ftps|ssh|sftp):\/\/[\w\-_]+(\.[\w\-_]+)+([\w\-\.,@?^=%&amp;:/~\+#]*[\w\-\@?^=%&amp;/~\+#])?)"

    Return Regex.Replace(text, pattern, "")
  End Function

End Module
