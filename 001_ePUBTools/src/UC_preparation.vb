Imports System.Resources

''' <summary>
''' Settings page for preparing the document; the two colours are stored by btnColor_Click rather
''' than by Element_Changed.
''' </summary>
Public Class UC_preparation
    Private Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_preparation).Assembly)

        ' The language names are the keys of Helper.LCID, filled by Ribbon1.LongProcess.
        cbDocLang.Items.AddRange(Helper.LCID.Keys.ToArray())
        cbLang.Checked = SettingsDialog.setLang
        cbDocLang.Text = SettingsDialog.docLang
        cbFrames.Checked = SettingsDialog.remFrames
        cbShapes.Checked = SettingsDialog.remShapes
        cbDblQuotes.Checked = SettingsDialog.DblQuot
        cbScene.Checked = SettingsDialog.SceneDet
        ' SceneDistance must lie between the control's Minimum and Maximum, or assigning Value
        ' throws.
        nudSceneDistance.Value = SettingsDialog.SceneDistance
        ' ScType True inserts the scene tag, False an empty line.
        If SettingsDialog.ScType Then
            rbTag.Checked = True
        Else
            rbLeeg.Checked = True
        End If
        cbColorCoding.Checked = SettingsDialog.Colorcoding
        ' PageColor is a WordKleuren key: "wdColorRed" gives WdColor.wdColorRed, which
        ' SystemKleuren turns into a Color; FillWordColors and FillSystemColors must have run, and
        ' an unknown name throws KeyNotFoundException.
        pbPageColor.BackColor = Helper.ConvertWdColorToSystemColor(Helper.WordKleuren(SettingsDialog.PageColor))
        pbBreakColor.BackColor = Helper.ConvertWdColorToSystemColor(Helper.WordKleuren(SettingsDialog.BreakColor))

        cbLang.Text = RM.GetString("cbLang")
        lblLang.Text = RM.GetString("lblLang")
        cbFrames.Text = RM.GetString("cbFrames")
        cbShapes.Text = RM.GetString("cbShapes")
        cbDblQuotes.Text = RM.GetString("cbDblQuotes")
        cbScene.Text = RM.GetString("cbScene")
        lblSceneDistance.Text = RM.GetString("SceneDistance")
        lblScene.Text = RM.GetString("lblScene")
        rbTag.Text = RM.GetString("rbTag")
        rbLeeg.Text = RM.GetString("rbLeeg")
        cbColorCoding.Text = RM.GetString("cbColorCoding")
        lblSelCol.Text = RM.GetString("lblSelCol")
        btnPageColor.Text = RM.GetString("btnPageColor")
        btnBreakColor.Text = RM.GetString("btnBreakColor")

        Preload = True
    End Sub

    Private Sub Element_Changed(sender As Object, e As EventArgs) Handles cbLang.CheckedChanged, cbDocLang.TextChanged, cbFrames.CheckedChanged, cbShapes.CheckedChanged, cbDblQuotes.CheckedChanged, cbScene.CheckedChanged, nudSceneDistance.ValueChanged, rbTag.CheckedChanged, rbLeeg.CheckedChanged, cbColorCoding.CheckedChanged
        If Preload Then
            SettingsDialog.setLang = cbLang.Checked
            SettingsDialog.docLang = cbDocLang.Text
            SettingsDialog.remFrames = cbFrames.Checked
            SettingsDialog.remShapes = cbShapes.Checked
            SettingsDialog.DblQuot = cbDblQuotes.Checked
            SettingsDialog.SceneDet = cbScene.Checked
            ' CInt rounds the Decimal Value to the nearest Integer.
            SettingsDialog.SceneDistance = CInt(nudSceneDistance.Value)
            ' rbLeeg is handled too, but ScType is read from rbTag alone; False means rbLeeg.
            SettingsDialog.ScType = rbTag.Checked
            SettingsDialog.Colorcoding = cbColorCoding.Checked
        End If
    End Sub

    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnPageColor.Click, btnBreakColor.Click
        Dim CC As New myCC1
        ' Kleur is read however the dialog was closed, so it must hold a WordKleuren key by then.
        CC.ShowDialog()
        ' Kleur is the button name of the chosen colour, such as "wdColorRed".
        If sender Is btnPageColor Then
            ' The setting and the preview box are updated together, since Element_Changed does not
            ' read the colours.
            SettingsDialog.PageColor = CC.Kleur
            pbPageColor.BackColor = Helper.ConvertWdColorToSystemColor(Helper.WordKleuren(CC.Kleur))
        Else
            SettingsDialog.BreakColor = CC.Kleur
            pbBreakColor.BackColor = Helper.ConvertWdColorToSystemColor(Helper.WordKleuren(CC.Kleur))
        End If
        ' Dispose comes only after Kleur has been read.
        CC.Dispose()
    End Sub
End Class
