Imports System.IO

Public Module StringExtensions

  '''<summary>
  '''Capitalize the string
  '''</summary>
  '''<param name="str"></param>
  '''<param name="onlyFirstWord"></param>
  '''<returns>Capitalized string</returns>
  '''<example>Console.WriteLine(StringExtensions.Capitalize("captain crunch")) ' Captain Crunch
  ''' Console.WriteLine(StringExtensions.Capitalize("captain crunch",true)) ' Captain crunch</example>
  '''<remarks>From http://www.codeproject.com/Tips/463459/Common-String-Extension-Methods</remarks>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function Capitalize(str As String, Optional ByVal onlyFirstWord As Boolean = False) As String
    ' Splitting on a single space turns runs of spaces into empty words. They are rejoined with
    ' one space each, so inner spacing is kept and Trim only drops the ends.
    Dim words As String() = str.Split(New Char() {" "c})
    str = String.Empty

    For i As Integer = 0 To words.Length - 1
      If Not onlyFirstWord OrElse (onlyFirstWord AndAlso i = 0) Then
        If words(i).Length > 1 Then
          ' A word in all capitals is lowered first, so "HELLO" becomes "Hello", while "hELLO"
          ' becomes "HELLO".
          If IsUpper(words(i)) Then
            words(i) = words(i).ToLower()
          End If
          words(i) = Char.ToUpper(words(i)(0)) & words(i).Substring(1)
        Else
          ' Words of zero or one character are simply upper-cased.
          words(i) = words(i).ToUpper()
        End If
      End If
      str += words(i) & " "
    Next

    Return str.Trim()
  End Function

  '''<summary>
  '''Check if is string is uppercase
  '''</summary>
  '''<param name="str"></param>
  '''<returns>Boolean</returns>
  '''<remarks></remarks>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function IsUpper(str As String) As Boolean
    Dim uppered As Boolean = True
    For Each c As Char In str
      ' Non-letters fail Char.IsUpper, so "ABC1" gives False. An empty string gives True.
      uppered = uppered And Char.IsUpper(c)
    Next
    Return uppered
  End Function


  '''<summary>
  '''Check if a string have a value any string or substring
  '''</summary>
  '''<param name="str">String to check</param>
  '''<param name="Values">Any value to check, as a list separated by comma ','</param>
  '''<returns>Boolean</returns>
  '''<example>Dim result = MultiContains("hello world", "hello","bye") ' result = True
  ''' Dim result = MultiContains("I am joe", "hello","bye") ' result = False</example>
  '''<remarks>This function is case sensitive. For case checking, use IgnoreCase both str and Values</remarks>
  <System.Runtime.CompilerServices.Extension()> _
  Function MultiContains(str As String, ByVal ParamArray values As String()) As Boolean
    ' Ordinal, case-sensitive search. An empty values list gives False, and an empty value matches
    ' any string.
    Return values.Any(Function(val) str.Contains(val))
  End Function


  '''<summary>
  '''Calculate the hash (md5, sha1 or sha256) of a file and return it, using Encryption routines
  '''</summary>
  '''<param name="filename">Full path and file name to calcualte its hash</param>
  '''<param name="hashtype">md5, sha1, sha256 are supported hash types. Must be in lowercase</param>
  '''<returns>String</returns>
  '''<example>CalculateHash("C:\autoexec.bat", "md5")</example>
  '''<remarks></remarks>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function CalculateHash(filename As String, hashtype As String) As String
    Dim validtypes As New List(Of String)
    validtypes.Add("md5")
    validtypes.Add("sha1")
    validtypes.Add("sha256")
    If File.Exists(filename) = False Then Return 0
    ' The type is lower-cased before the check, so "MD5" is accepted too.
    If validtypes.Contains(hashtype.ToLower) = False Then Return 0
    Return Encryption.hash_generator(hashtype.ToLower(), filename)
  End Function


  ''' <summary>
  ''' Split a string using a string or charcter delimiter
  ''' </summary>
  ''' <param name="input">String: value to be splitted</param>
  ''' <param name="delimiter">String: value used to split. Can be multiple delimiters</param>
  ''' <returns>Array of substrings</returns>
  ''' <example>Illustration of usage:
  '''  Input value: A_B_C_D_E
  ''' Result=input.SplitByString("__") will contains: {"A", "B", "C", "D", "E"}
  ''' value.SplitByString("_","D") will contain: {"A", "B", "C", "E"}</example>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function Split(input As String, ParamArray delimiter() As String) As String()
    ' StringSplitOptions.None keeps empty parts: "A__B" split on "_" gives {"A", "", "B"}.
    Return input.Split(delimiter, StringSplitOptions.None)
  End Function


  ''' <summary>
  ''' Remove character set, aka "_()-' from a string
  ''' </summary>
  ''' <param name="InputValue">String to be striped</param>
  ''' <param name="chars"></param>
  ''' <returns>Stripped string</returns>
  ''' <example>RemoveAll("East St. Louis", new Char() {"St.", " "c})+"."  ' returns EastLouis()</example>
  ''' <remarks>From http://www.codeproject.com/Tips/661742/Float-with-point-as-decimal-separator-and-string-e</remarks>
  <System.Runtime.CompilerServices.Extension()> _
  Public Function RemoveAll(InputValue As String, ByVal chars As Char()) As String
    Dim result As String = InputValue
    For Each c As Char In chars
      ' Each listed character is removed wherever it occurs, so the order of chars does not
      ' matter.
      result = result.Replace(c, String.Empty)
    Next
    Return result
  End Function


End Module
