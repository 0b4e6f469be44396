Imports ePUBTools

<Collection("AddIn")>
Public Class AccentsTests
    Public Sub New(fixture As AddInFixture)
        AddInFixture.CloseAll()
    End Sub

    ' crème is in the accents list and déjà in the custom dictionary (IgnCorSpel is on by default), so
    ' neither is asked; café is added to the list at its first stop, so its second one is not asked.
    <Fact>
    Public Sub CheckAccents_asks_each_candidate_and_keeps_adds_or_strips_as_answered()
        File.WriteAllLines(Helper.AccentFile, {"crème"})
        File.AppendAllText(AddInFixture.App.CustomDictionaries.ActiveCustomDictionary.FullName, vbLf & "déjà" & vbLf)
        Dim doc = AddInFixture.OpenDocument("Een reünie, een café en crème." & vbCr & "Nog een café, déjà vu, één hôtel.")
        Using d As New DialogDriver("btnCA2_break", "btnBack", "btnCA2_ja", "btnCA2_file", "btnCA2_nee", "btnCA2_end", "OK")
            d.Modeless.Add("frmCA2a")
            AddInFixture.Ribbon.btnAccent.PerformClick()
            Assert.Equal({"reünie", "reünie", "café", "één", "hôtel"}, d.Seen.Where(Function(s) s.EndsWith("?")).Select(Function(s) s.Split(" "c).Last().TrimEnd("?"c)))
        End Using
        Assert.Equal("Een reünie, een café en crème." & vbCr & "Nog een café, déjà vu, een hôtel." & vbCr, doc.Content.Text)
        Assert.Equal({"crème", "café"}, File.ReadAllLines(Helper.AccentFile))
    End Sub
End Class
