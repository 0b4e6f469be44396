Imports System.Resources

''' <summary>
''' Settings page for the UI language; a choice here only changes SettingsDialog.UILang.
''' </summary>
Public Class UC_general
    Private Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_general).Assembly)

        ' UILang holds "default" or a culture name such as "en" or "nl".
        Select Case SettingsDialog.UILang
            Case "en"
                rbEn.Checked = True
            Case "nl"
                rbNl.Checked = True
            ' "default" and any unknown value check rbDefault.
            Case Else
                rbDefault.Checked = True
        End Select

        gbUILanguage.Text = RM.GetString("gbUILanguage")
        rbDefault.Text = RM.GetString("rbDefault")
        rbEn.Text = RM.GetString("rbEn")
        rbNl.Text = RM.GetString("rbNl")
        ' Shows the culture the current thread uses now, not the one chosen on this page.
        lblActive.Text = RM.GetString("Active") & ": " & Threading.Thread.CurrentThread.CurrentUICulture.NativeName
        lblUIRestart.Text = RM.GetString("lblUIRestart")

        Preload = True
    End Sub

    Private Sub Element_Changed(sender As Object, e As EventArgs) Handles rbDefault.CheckedChanged, rbEn.CheckedChanged, rbNl.CheckedChanged
        ' Switching raises CheckedChanged on both the old and the new button; each call writes the
        ' same value, taken from the checked one.
        If Preload Then
            If rbEn.Checked Then
                SettingsDialog.UILang = "en"
            ElseIf rbNl.Checked Then
                SettingsDialog.UILang = "nl"
            Else
                SettingsDialog.UILang = "default"
            End If
        End If
    End Sub
End Class
