Imports ePUBTools

''' <summary>
''' Tests in the same xUnit collection run one after another and share one AddInFixture, so these
''' settings tests never run alongside the search tests that use the same Word instance and
''' configuration file.
''' </summary>
<Collection("AddIn")>
Public Class SettingsTests
    Public Sub New(fixture As AddInFixture)
    End Sub

    ' Opens Settings from the ribbon (once the start-up has filled the fonts and languages), works
    ' the dialog with the callback and presses Exit; an exception in the callback closes the dialog
    ' and is thrown here.
    Private Shared Sub RunSettings(work As Action(Of SettingsDialog))
        Dim failure As Exception = Nothing
        ' The ribbon's Settings button stays disabled until start-up has filled fonts and
        ' languages; this waits up to 30 seconds, then clicks regardless.
        Dim deadline = Now.AddSeconds(30)
        While Not AddInFixture.Ribbon.btnHTMLSettings.Enabled AndAlso Now < deadline
            Threading.Thread.Sleep(100)
        End While
        ' The driver's only answer is this callback, run on the dialog once it shows; pressing
        ' Exit after the work closes the modal dialog so that PerformClick returns.
        Using New DialogDriver(New Action(Of Form)(Sub(f)
                                                       Try
                                                           work(CType(f, SettingsDialog))
                                                           DialogDriver.Press(f, "btnExit")
                                                       Catch ex As Exception
                                                           failure = ex
                                                           ' Closing the dialog on failure ends its modal loop;
                                                           ' without it the click below would never return and
                                                           ' the test would hang.
                                                           f.Close()
                                                       End Try
                                                   End Sub))
            AddInFixture.Ribbon.btnHTMLSettings.PerformClick()
        End Using
        ' Rethrown only after the driver is disposed, wrapped so the failure reads as coming from
        ' inside the dialog.
        If failure IsNot Nothing Then Throw New Exception("In the settings dialog", failure)
        ' Reloaded so the asserts that follow read what Exit stored rather than values held from
        ' before the dialog ran.
        ConfigOpt.Initialize(Helper.cfgFileName)
    End Sub

    <Fact>
    Public Sub Settings_panes_show_the_stored_values_and_Exit_saves_a_change()
        ConfigOpt.Initialize(Helper.cfgFileName)
        Dim oldMarker As String = ConfigOpt.GetString("SplitMarker")
        Dim shown As New Dictionary(Of Integer, Object)
        Try
            RunSettings(Sub(dlg)
                            ' Selecting list item i puts that item's pane as the first control of
                            ' SettingPanel; its type name is recorded, replaced for items 2, 8, 12
                            ' and 15 by the value that pane shows.
                            For i = 0 To 16
                                dlg.lvOptions.Items(i).Selected = True
                                Dim pane As Control = dlg.SettingPanel.Controls(0)
                                shown(i) = pane.GetType().Name
                                If i = 2 Then shown(i) = CType(pane, UC_preparation).cbFrames.Checked
                                If i = 8 Then shown(i) = CType(pane, UC_tag).cbBold.Checked
                                If i = 15 Then shown(i) = CType(pane, UC_equation).rbMML.Checked
                                If i = 12 Then
                                    shown(i) = CType(pane, UC_break).tbSplitMarker.Text
                                    ' Changed so that the reloaded configuration can show that
                                    ' Exit saved it.
                                    CType(pane, UC_break).tbSplitMarker.Text = "[[split]]"
                                End If
                            Next
                        End Sub)
            ' Item 16, the last of the 17 visited, is the ribbon pane.
            Assert.Equal("UC_CustomRibbon", shown(16))
            Assert.Equal(ConfigOpt.GetBool("remFrames"), shown(2))
            Assert.Equal(ConfigOpt.GetBool("tagbold"), shown(8))
            Assert.Equal(oldMarker, shown(12))
            ' The pane's MML button is checked exactly when the stored method string is "rbMML".
            Assert.Equal(ConfigOpt.GetString("StoreEquationsMethod") = "rbMML", shown(15))
            Assert.Equal("[[split]]", ConfigOpt.GetString("SplitMarker"))
        Finally
            ' Runs even when an assert fails, so later tests in the collection see the original
            ' split marker.
            ConfigOpt.Initialize(Helper.cfgFileName)
            ConfigOpt.SetString("SplitMarker", oldMarker)
            ConfigOpt.Store()
        End Try
    End Sub

    <Fact>
    Public Sub Spelling_pane_creates_a_custom_dictionary_only_under_a_name_a_file_can_have()
        ' seen holds the texts of the windows the inner driver answered: the dictionary window
        ' first, then the two messages.
        Dim seen As List(Of String) = Nothing, listed As String = "", failure As Exception = Nothing
        RunSettings(Sub(dlg)
                        dlg.lvOptions.Items(11).Selected = True
                        Dim pane = CType(dlg.SettingPanel.Controls(0), UC_spelling)
                        ' In the custom dictionary window: Create with no name, then with "my/words".
                        Dim create As Action(Of Form) = Sub(f)
                                                            Dim acd = CType(f, frmACD)
                                                            acd.rbHunspell.Checked = True
                                                            ' The presses are queued with BeginInvoke so they
                                                            ' run inside frmACD's own modal loop, where the
                                                            ' inner driver can answer the two message boxes with
                                                            ' "OK".
                                                            acd.BeginInvoke(New Action(Sub()
                                                                                           Try
                                                                                               ' The first press has no name and yields the
                                                                                               ' DicNoName message (seen(1)); "my/words" then
                                                                                               ' yields CustomDicCreated (seen(2)) and is listed as
                                                                                               ' "my_words".
                                                                                               DialogDriver.Press(acd, "btnCreateCustomDic")
                                                                                               acd.tbCustomDicName.Text = "my/words"
                                                                                               DialogDriver.Press(acd, "btnCreateCustomDic")
                                                                                           Catch ex As Exception
                                                                                               failure = ex
                                                                                               ' Closing the window lets its ShowDialog return, so
                                                                                               ' the settings dialog and the test can still end.
                                                                                               acd.Close()
                                                                                           End Try
                                                                                       End Sub))
                                                        End Sub
                        Using d As New DialogDriver(create, "OK", "OK")
                            pane.btnCreateCustomDic.PerformClick()
                            seen = d.Seen
                        End Using
                        listed = String.Join(", ", pane.cbCustomDic.Items.Cast(Of String))
                    End Sub)
        If failure IsNot Nothing Then Throw New Exception("In the custom dictionary window", failure)
        Dim rm As New Resources.ResourceManager("ePUBTools.stringcol", GetType(frmACD).Assembly)
        Assert.Contains(rm.GetString("DicNoName"), seen(1))
        Assert.Contains(rm.GetString("CustomDicCreated"), seen(2))
        ' No file named only ".dic" exists, so the press with no name created nothing.
        Assert.False(File.Exists(Helper.UserDicDirH & ".dic"))
        Assert.Contains("my_words", listed)
        ' Removed so the next run starts without this dictionary.
        File.Delete(Helper.UserDicDirH & "my_words.dic")
    End Sub

    <Fact>
    Public Sub Ribbon_pane_hides_a_button_and_moves_it_to_the_small_icons()
        Dim symbol = AddInFixture.Ribbon.btnSymbol
        Dim oldSize = symbol.ControlSize
        Try
            RunSettings(Sub(dlg)
                            dlg.lvOptions.Items(16).Selected = True
                            Dim pane = CType(dlg.SettingPanel.Controls(0), UC_CustomRibbon)
                            pane.cbSymbol.Checked = True
                            ' The drop that ends a drag from the normal list onto the small one.
                            Dim drop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                            drop.Invoke(pane.lbSmall, {New DragEventArgs(New DataObject(DataFormats.StringFormat, pane.cbSymbol.Text), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)})
                        End Sub)
            ' After Exit the normal button is hidden and keeps the regular size; both stored flags
            ' are set.
            Assert.False(symbol.Visible)
            Assert.Equal(Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeRegular, symbol.ControlSize)
            Assert.True(ConfigOpt.GetBool("btnSymbol"))
            Assert.True(ConfigOpt.GetBool("btnSymbolS"))
        Finally
            ' Restores the stored flags and the live ribbon button, since the ribbon object is
            ' shared by every test in the collection.
            ConfigOpt.Initialize(Helper.cfgFileName)
            ConfigOpt.SetBool("btnSymbol", False)
            ConfigOpt.SetBool("btnSymbolS", False)
            ConfigOpt.Store()
            symbol.Visible = True
            symbol.ControlSize = oldSize
        End Try
    End Sub

    <Fact>
    Public Sub General_pane_Dutch_labels_the_ribbon_in_Dutch_and_English_back_in_English()
        ConfigOpt.Initialize(Helper.cfgFileName)
        Dim oldLang As String = ConfigOpt.GetString("UILang")
        ' Kept so that the finally block can put back the thread's UI culture together with the
        ' stored language and SettingsDialog.UILang.
        Dim oldCulture = Threading.Thread.CurrentThread.CurrentUICulture
        Try
            RunSettings(Sub(dlg)
                            ' Item 1 is the general pane.
                            dlg.lvOptions.Items(1).Selected = True
                            CType(dlg.SettingPanel.Controls(0), UC_general).rbNl.Checked = True
                        End Sub)
            ' After Exit the ribbon labels are already in Dutch, read here without reopening
            ' anything.
            Assert.Equal("Zoeken en vervangen", AddInFixture.Ribbon.btnZoekVervang.Label)
            RunSettings(Sub(dlg)
                            dlg.lvOptions.Items(1).Selected = True
                            CType(dlg.SettingPanel.Controls(0), UC_general).rbEn.Checked = True
                        End Sub)
            Assert.Equal("Search and Replace", AddInFixture.Ribbon.btnZoekVervang.Label)
        Finally
            ConfigOpt.Initialize(Helper.cfgFileName)
            ConfigOpt.SetString("UILang", oldLang)
            ConfigOpt.Store()
            SettingsDialog.UILang = oldLang
            Threading.Thread.CurrentThread.CurrentUICulture = oldCulture
        End Try
    End Sub
End Class
