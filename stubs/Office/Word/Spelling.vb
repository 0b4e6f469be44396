' Stand-in for Microsoft Word (not Microsoft's code): spelling through the Hunspell dictionary of the
' document's language found on this machine (WeCantSpell.Hunspell), and the custom dictionaries.
Imports WeCantSpell.Hunspell

Namespace Microsoft.Office.Interop.Word
    Friend Module Spelling
        Private ReadOnly Loaded As New Dictionary(Of String, WordList)
        Private ReadOnly DicDirs As String() = {"/usr/share/hunspell", "/usr/share/myspell/dicts", "/usr/share/myspell"}

        ' The dictionary for the active document's language (Nothing: that language is not proofed).
        Private Function Dic(app As Application) As WordList
            Dim lcid = If(app.Active Is Nothing, 1033, app.Active.Main.F(0).LanguageID)
            Dim name = "en_US"
            Try
                name = Globalization.CultureInfo.GetCultureInfo(lcid).Name.Replace("-", "_")
            Catch
            End Try
            SyncLock Loaded
                Dim w As WordList = Nothing
                If Loaded.TryGetValue(name, w) Then Return w
                Dim files = DicDirs.Where(AddressOf IO.Directory.Exists).SelectMany(Function(d) IO.Directory.GetFiles(d, "*.dic")).ToList()
                Dim pick = If(files.FirstOrDefault(Function(f) IO.Path.GetFileNameWithoutExtension(f) = name),
                              files.FirstOrDefault(Function(f) IO.Path.GetFileName(f).StartsWith(name.Split("_"c)(0) & "_")))
                If pick IsNot Nothing AndAlso IO.File.Exists(IO.Path.ChangeExtension(pick, ".aff")) Then w = WordList.CreateFromFiles(pick)
                Loaded(name) = w
                Return w
            End SyncLock
        End Function

        Private CustomKey As String
        Private CustomWords As HashSet(Of String)
        ' The words of the custom dictionaries, read again when one of the files changes.
        Private Function Custom(app As Application) As HashSet(Of String)
            Dim files = app.CustomDictionaries.Items.Select(Function(d) IO.Path.Combine(d.Path, d.Name)).Where(AddressOf IO.File.Exists).ToList()
            Dim key = String.Join("|", files.Select(Function(f) f & IO.File.GetLastWriteTimeUtc(f).Ticks))
            If CustomWords Is Nothing OrElse key <> CustomKey Then
                CustomWords = New HashSet(Of String)(files.SelectMany(Function(f) IO.File.ReadAllLines(f)).Select(Function(l) l.Trim()))
                CustomKey = key
            End If
            Return CustomWords
        End Function

        Function Check(app As Application, word As String) As Boolean
            word = word.Trim()
            If word = "" OrElse Custom(app).Contains(word) Then Return True
            If app.Options.IgnoreUppercase AndAlso word = word.ToUpper() AndAlso word <> word.ToLower() Then Return True
            If app.Options.IgnoreMixedDigits AndAlso word.Any(AddressOf Char.IsDigit) Then Return True
            Dim w = Dic(app)
            Return w Is Nothing OrElse w.Check(word)
        End Function

        Function Suggest(app As Application, word As String) As List(Of String)
            Dim w = Dic(app)
            Return If(w Is Nothing, New List(Of String), w.Suggest(word).ToList())
        End Function
    End Module

    Public Class Dictionary
        Public Property Path As String
        Public Property Name As String
        Public ReadOnly Property FullName As String
            Get
                Return IO.Path.Combine(Path, Name)
            End Get
        End Property
    End Class

    Public Class Dictionaries
        Inherits WordCollection(Of Dictionary)
        Private _active As Dictionary
        ' Word's default custom dictionary, in the user's proofing folder.
        Public Sub New()
            Dim dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Microsoft", "UProof")
            IO.Directory.CreateDirectory(dir)
            _active = New Dictionary With {.Path = dir, .Name = "custom.dic"}
            Items.Add(_active)
        End Sub
        ' Word creates the file when it is first used.
        Public ReadOnly Property ActiveCustomDictionary As Dictionary
            Get
                If Not IO.File.Exists(_active.FullName) Then IO.File.WriteAllText(_active.FullName, "")
                Return _active
            End Get
        End Property
        ''' <summary>
        ''' Word's CustomDictionaries.Add uses the proofing tools folder when FileName has no
        ''' folder. This stub leaves Path empty in that case, so FullName is the bare name and the
        ''' file is looked up relative to the working directory.
        ''' </summary>
        Public Function Add(FileName As String) As Dictionary
            Dim f = FileName.Replace("\", "/")
            Dim d As New Dictionary With {.Path = IO.Path.GetDirectoryName(f), .Name = IO.Path.GetFileName(f)}
            Items.Add(d)
            Return d
        End Function
    End Class

    Public Class SpellingSuggestion
        Public Property Name As String
    End Class

    Public Class SpellingSuggestions
        Inherits WordCollection(Of SpellingSuggestion)
        Friend WriteOnly Property List As List(Of SpellingSuggestion)
            Set(value As List(Of SpellingSuggestion))
                Items = value
            End Set
        End Property
    End Class

    ' The misspelled words of a story.
    Public Class ProofreadingErrors
        Inherits WordCollection(Of Range)
        Friend Sub New(app As Application, st As Story)
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(st.Str(), "[\p{L}\p{N}'" & ChrW(&H2019) & "]+")
                Dim w = m.Value.Trim("'"c, ChrW(&H2019))
                If w <> "" AndAlso Not Check(app, w) Then Items.Add(New Range(st, m.Index, m.Index + m.Length))
            Next
        End Sub
    End Class
End Namespace
