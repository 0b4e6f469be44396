''' <summary>
''' Settings panel whose two check boxes load EmbedImage and LinkImage from SettingsDialog, take
''' captions from the ePUBTools.stringcol resources, and write both values back on every check
''' change; a Preload flag, set only after the constructor fills the boxes, keeps those first
''' assignments from being written back.
''' </summary>
Public Class UC_checkimage

    Dim Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim rmStr As New Resources.ResourceManager("ePUBTools.stringcol", _
                                                       GetType(UC_checkimage).Assembly)

        cbEmbedImage.Checked = SettingsDialog.EmbedImage
        cbLinkImage.Checked = SettingsDialog.LinkImage

        cbEmbedImage.Text = rmStr.GetString("EmbedImage")
        cbLinkImage.Text = rmStr.GetString("LinkImage")

        Preload = True

    End Sub


    Private Sub Element_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
       cbEmbedImage.CheckedChanged, cbLinkImage.CheckedChanged

        If Preload = True Then
            SettingsDialog.EmbedImage = cbEmbedImage.Checked
            SettingsDialog.LinkImage = cbLinkImage.Checked
        End If
    End Sub

End Class
