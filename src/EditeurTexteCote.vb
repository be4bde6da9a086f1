' Edits the text of a dimension label in a dialog. Two buttons insert special characters into
' TextBox1: one goes before the text and one goes after it. Validating can append "absolu" and
' closes the dialog with OK, and the Enter key takes the same path. Cancel closes the dialog
' without any changes. F1 help opens the Vallevo.chm keyword index.
Option Strict On
Public Class EditeurTexteCote
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Private Sub EditeurTexteCote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The help file is looked up in the folder given by ModuleGlobal.ChmPath.
        HelpProvider1.HelpNamespace = ModuleGlobal.ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
        ' The captions use the same character codes that the click handlers insert, so each button
        ' shows what it will add.
        BoutonPhi.Text = Chr(216)
        BoutonPLusMoins.Text = Chr(177)
    End Sub

    Private Sub BoutonPhi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonPhi.Click
        ' The character is put in front, separated by a space, and the caret then moves to the end
        ' so typing continues after the existing text.
        TextBox1.Text = Chr(216) & " " & TextBox1.Text
        TextBox1.Focus()
        TextBox1.SelectionStart = TextBox1.Text.Length
    End Sub

    Private Sub BoutonPLusMoins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonPLusMoins.Click
        ' The character is added at the end, preceded by a space, for example "12" becomes "12 "
        ' followed by the character.
        TextBox1.Text = TextBox1.Text & " " & Chr(177)
        TextBox1.Focus()
        TextBox1.SelectionStart = TextBox1.Text.Length
    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BoutonValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonValider.Click
        ' "absolu" is added with no separating space, so "12" becomes "12absolu". This happens
        ' before the dialog closes with OK.
        If Absolu.Checked Then TextBox1.Text = TextBox1.Text & "absolu"   ' on rajoute "absolu" à la chaine
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub EditeurTexteCote_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter goes through BoutonValider so that the Absolu check applies exactly as for a mouse
        ' click.
        If e.KeyCode = Windows.Forms.Keys.Enter Then BoutonValider.PerformClick()
    End Sub
End Class
