' Settings panel whose button opens forms.showEL1 on Helper.AccentFile and whose check box mirrors
' SettingsDialog.IgnCorSpel. Its texts are read from the stringcol resources.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Public Class UC_accents

    Private Preload As Boolean = False

    Public Sub New()
        ' Dit aanroep is vereist voor de Windows Form Designer.
        InitializeComponent()

        ' Voeg eventuele initialisatie toe na de aanroep InitializeComponent().
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("ePUBTools.stringcol", GetType(UC_accents).Assembly)
        BtnAccent.Text = rm.GetString("BtnAccent")
        cbIgnCorSpel.Text = rm.GetString("cbIgnCorSpel")
        cbIgnCorSpel.Checked = SettingsDialog.IgnCorSpel

        ' Set only after the check box is loaded, so the CheckedChanged raised by that assignment
        ' does not write back.
        Preload = True
        ' Wired here because BtnAccent_Click has no Handles clause.
        AddHandler BtnAccent.Click, AddressOf BtnAccent_Click
    End Sub

    Private Sub Element_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cbIgnCorSpel.CheckedChanged
        If Preload Then
            SettingsDialog.IgnCorSpel = cbIgnCorSpel.Checked
        End If
    End Sub

    Private Sub BtnAccent_Click(ByVal sender As Object, ByVal e As EventArgs)
        forms.showEL1(Helper.AccentFile)
    End Sub

End Class
