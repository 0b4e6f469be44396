' A settings control that edits the shared symbol list in SettingsDialog.SymbolString through a
' text box, a reset button and a quote-mark checkbox. Each edit in the box is written straight
' back to SymbolString, and Preload keeps the handlers from writing while the constructor fills
' the controls.
Option Strict On
Imports Dordara.TorviZo

Imports System.ComponentModel
Imports System.Resources
Public Class UC_symbol
    Dim Preload As Boolean = False
    Dim RM As ResourceManager = _
        New ResourceManager("ePUBTools.stringcol", GetType(UC_symbol).Assembly)

    ''' <summary>
    ''' These eight characters also begin the default list, so the checkbox can take them out of the
    ''' list or put them in front.
    ''' </summary>
    Dim QuoteString As String = "‚‘’“”„«»"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.cbQouteMarks.Text = RM.GetString("cbQuoteMarks")
        Me.btnDefaults.Text = RM.GetString("btnDefaultSymbols")
        Me.tbSymbolList.Text = SettingsDialog.SymbolString
        Preload = True

    End Sub

    Private Sub btnDefaults_Click(sender As System.Object, e As System.EventArgs) Handles btnDefaults.Click
        SettingsDialog.SymbolString = "‚‘’“”„«»€–—…′″°ÀÁÂÃÄÅÈÉÊËÌÍÎÏÒÓÔÕÖØÙÚÛÜàáãäâåèéëêìíïîòóôõöùúüû"
        Me.tbSymbolList.Text = SettingsDialog.SymbolString

    End Sub

    Private Sub cbQouteMarks_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbQouteMarks.CheckedChanged
        If Preload Then
            Dim listSymbols As String = SettingsDialog.SymbolString

            listSymbols = listSymbols.RemoveAll(QuoteString.ToArray)
            Me.tbSymbolList.Text = listSymbols
            SettingsDialog.SymbolString = listSymbols

            If Me.cbQouteMarks.Checked = True Then
                SettingsDialog.SymbolString = QuoteString & listSymbols
                ' The list is capped at 90 characters: 8 quote marks in front of 85 others gives
                ' 93, and the last 3 are cut.
                If SettingsDialog.SymbolString.Length > 90 Then
                    SettingsDialog.SymbolString = SettingsDialog.SymbolString.Substring(0, 90)
                End If
                Me.tbSymbolList.Text = SettingsDialog.SymbolString
            End If
        End If

    End Sub

    Private Sub tbSymbolList_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbSymbolList.TextChanged
        If Preload Then
            SettingsDialog.SymbolString = Me.tbSymbolList.Text
        End If
    End Sub
End Class
