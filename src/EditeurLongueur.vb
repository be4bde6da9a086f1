' Edits a length in a dialog: Valeur holds the number, while Cellule shows it divided by Unité and
' formatted with FormatNombre. Typing updates Valeur through Cellule_TextChanged, and the caller
' sets and reads it through Nombre. The menu items change the displayed precision. Enter closes
' the dialog with OK and Escape with Cancel.
Option Strict On

Public Class EditeurLongueur

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ' ========================
    '   Déclaration de classe
    ' ========================

    Private Sub CelluleValeur_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cellule.KeyDown
        ' Both keys close the form, and the caller tells them apart by DialogResult.
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub MnuEntier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEntier.Click
        ' "0." shows no decimals. The clicked item is disabled so that only the other precisions
        ' can be chosen.
        FormatNombre = "0."
        Cellule.Text = Format(Valeur / Unité, FormatNombre)
        MnuEntier.Enabled = False
        Mnu2décimales.Enabled = True
        Mnu3décimales.Enabled = True
    End Sub

    Private Sub Mnu2décimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu2décimales.Click
        FormatNombre = "0.##"
        Cellule.Text = Format(Valeur / Unité, FormatNombre)
        MnuEntier.Enabled = True
        Mnu2décimales.Enabled = False
        Mnu3décimales.Enabled = True
    End Sub

    Private Sub Mnu3décimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu3décimales.Click
        FormatNombre = "0.###"
        Cellule.Text = Format(Valeur / Unité, FormatNombre)
        MnuEntier.Enabled = True
        Mnu2décimales.Enabled = True
        Mnu3décimales.Enabled = False
    End Sub

    Private Sub Cellule_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cellule.TextChanged
        ' Modified is false after Text is set in code, so reformatting from the menus or from
        ' Nombre does not overwrite Valeur with the rounded text.
        If Cellule.Modified Then
            Valeur = Numcara(Cellule.Text) * Unité
        End If
    End Sub

    Private FormatNombre As String = "0.##"

    Private Valeur As Double
    Public Property Nombre() As Double
        Get
            Return Valeur
        End Get
        Set(ByVal value As Double)
            ' For example, 2 with Unité 1 and "0.##" shows "2", because optional decimals are
            ' dropped.
            Cellule.Text = Format(value / Unité, FormatNombre)
            Valeur = value
        End Set
    End Property

    Public Sub Effacer()
        Cellule.Text = ""
        Valeur = 0
    End Sub

    Private Sub EditeurLongueur_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Cellule.Focus()
        ' Selecting all the text lets typing replace the old number.
        Cellule.SelectAll()
    End Sub

    Public Sub Aide(ByVal Cléf As String)
        HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub

    Private Sub EditeurLongueur_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Fichier d'aide
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        ' Help opens the index of the help file at the keyword that Aide sets.
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)

    End Sub

End Class
