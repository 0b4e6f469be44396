Imports ePUBTools

<Collection("AddIn")>
Public Class CoreTests
    Public Sub New(fixture As AddInFixture)
    End Sub

    <Fact>
    Public Sub Start_writes_the_defaults_labels_the_ribbon_and_follows_the_documents()
        ' The fixture pointed XDG_CONFIG_HOME at Home, so starting the add-in wrote its settings
        ' under Home/Dordara.
        Dim cfg As String = Path.Combine(AddInFixture.Home, "Dordara", "ePUBToolsSettings.xml")
        Assert.True(File.Exists(cfg))
        ConfigOpt.Initialize(cfg)
        Assert.Equal("DordaraMark", ConfigOpt.GetString("MarkTag"))
        Assert.Equal("Post OCR", AddInFixture.Ribbon.btnPostOCR.Label)
        AddInFixture.CloseAll()
        AddInFixture.OpenDocument("One paragraph.")
        ' The Post OCR button follows the documents: it is enabled once one is open and disabled
        ' again after all are closed.
        Assert.True(AddInFixture.Ribbon.btnPostOCR.Enabled)
        AddInFixture.CloseAll()
        Assert.False(AddInFixture.Ribbon.btnPostOCR.Enabled)
    End Sub

    <Fact>
    Public Sub ConfigOpt_absent_keys_empty_integers_and_the_round_trip()
        ' A separate file keeps the add-in's settings untouched. Initializing from it again after
        ' Store shows the values reached the disk.
        Dim cfg As String = Path.Combine(AddInFixture.Home, "config-test.xml")
        ConfigOpt.Initialize(cfg)
        Assert.Equal("", ConfigOpt.GetString("Absent"))
        Assert.False(ConfigOpt.GetBool("Absent"))
        ConfigOpt.SetString("Empty", "")
        ' A key holding an empty string reads as 0, not as an error.
        Assert.Equal(0, ConfigOpt.GetInteger("Empty"))
        ConfigOpt.SetInteger("Added", 42)
        ConfigOpt.SetBool("Flag", True)
        ConfigOpt.Store()
        ConfigOpt.Initialize(cfg)
        Assert.Equal(42, ConfigOpt.GetInteger("Added"))
        Assert.True(ConfigOpt.GetBool("Flag"))
        ' Points ConfigOpt back at the add-in's settings file for the tests that follow.
        ConfigOpt.Initialize(Helper.cfgFileName)
    End Sub

    ' Under Mono a modal window ended by Dispose or Hide leaves the forms below it disabled.
    <Fact>
    Public Sub A_prompt_answered_and_Settings_Exit_give_back_the_window_below()
        Using below As New Form
            below.Show()
            AddInFixture.CloseAll()
            ' Range(1, 2) covers the second character, so only the 2 of H2O is subscript.
            AddInFixture.OpenDocument("H2O.", Sub(d) d.Range(1, 2).Font.Subscript = True)
            Using New DialogDriver("Yes", "btnCSS_ja", "No", "OK")
                AddInFixture.Ribbon.btnCheckScript.PerformClick()
            End Using
            ' The window below must be enabled again once the whole chain of prompts has ended.
            Assert.True(below.Enabled)
            Using New DialogDriver("btnExit")
                AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
            End Using
            Assert.True(below.Enabled)
            AddInFixture.CloseAll()
        End Using
    End Sub
End Class
