Imports System.Resources

''' <summary>
''' Settings page for how equations are stored, with the same Preload guard against constructor-time
''' events as the other pages.
''' </summary>
Public Class UC_equation
    Private Preload As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim RM As New ResourceManager("ePUBTools.stringcol", GetType(UC_equation).Assembly)

        ' StoreEquationsMethod holds the name of the chosen radio button (equations.vb reads it).
        Select Case SettingsDialog.StoreEquationsMethod
            Case "rbSVG"
                rbSVG.Checked = True
            Case "rbBoth"
                rbBoth.Checked = True
            ' Any other value, an empty one included, checks rbMML.
            Case Else
                rbMML.Checked = True
        End Select
        cbChooseFolder.Checked = SettingsDialog.ChooseEqFolder

        gbStoreEquation.Text = RM.GetString("gbStoreEquation")
        rbMML.Text = RM.GetString("rbMML")
        rbSVG.Text = RM.GetString("rbSVG")
        rbBoth.Text = RM.GetString("rbBoth")
        cbChooseFolder.Text = RM.GetString("cbChooseFolder")

        Preload = True
    End Sub

    Private Sub Element_Changed(sender As Object, e As EventArgs) Handles rbMML.CheckedChanged, rbSVG.CheckedChanged, rbBoth.CheckedChanged, cbChooseFolder.CheckedChanged
        If Preload Then
            ' Each control of gbStoreEquation is cast to RadioButton, so the group box must hold
            ' only radio buttons and cbChooseFolder must lie outside it.
            For Each rb As RadioButton In gbStoreEquation.Controls
                ' The stored value is the button's Name, such as rbSVG, which the Select Case in
                ' the constructor matches.
                If rb.Checked Then SettingsDialog.StoreEquationsMethod = rb.Name
            Next
            SettingsDialog.ChooseEqFolder = cbChooseFolder.Checked
        End If
    End Sub
End Class
