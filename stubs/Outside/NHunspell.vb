' Stand-in for NHunspell's Hunspell class (the real one needs native Windows DLLs). It hands on to
' the managed WeCantSpell.Hunspell; words added or removed live only as long as the object.
Namespace NHunspell

    Public Class Hunspell
        Implements IDisposable

        Private words As WeCantSpell.Hunspell.WordList

        Public Sub New(ByVal affFile As String, ByVal dictFile As String)
            words = WeCantSpell.Hunspell.WordList.CreateFromFiles(dictFile, affFile)
        End Sub

        Public Function Spell(ByVal word As String) As Boolean
            Return words.Check(word)
        End Function

        Public Function Suggest(ByVal word As String) As List(Of String)
            Return words.Suggest(word).ToList()
        End Function

        Public Function Add(ByVal word As String) As Boolean
            Return words.Add(word)
        End Function

        Public Function Remove(ByVal word As String) As Boolean
            Return words.Remove(word) > 0
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            words = Nothing
        End Sub

    End Class

End Namespace
