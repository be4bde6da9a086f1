''' <summary>
''' Dialog for editing an angle that is stored in radians but shown and typed in degrees. Nombre
''' writes the radian value and its formatted degree text, while user edits are converted back
''' through Numcara. The menu items change the display precision, and the current choice is
''' disabled. Enter closes with OK and Escape with Cancel, after which callers read Nombre.
''' </summary>
Public Class EditeurAngle
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Angle in radians, the exact value kept while the box shows rounded degrees.
    ''' </summary>
    Dim Valeur As Double
    Private Sub CelluleValeur_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cellule.KeyDown
        If e.KeyCode = Keys.Enter Then
            DialogResult = DialogResult.OK
            Close()
        End If
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub

    Private Sub MnuEntier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEntier.Click
        FormatNombre = "0.°"
        Cellule.Text = Format(Valeur * 180 / Math.PI, FormatNombre)
        MnuEntier.Enabled = False
        Mnu2décimales.Enabled = True
        Mnu3décimales.Enabled = True

    End Sub

    Private Sub Mnu2décimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu2décimales.Click
        ' Example: 0.5 radians is about 28.6479 degrees and is shown as "28.65°".
        FormatNombre = "0.##°"
        Cellule.Text = Format(Valeur * 180 / Math.PI, FormatNombre)
        MnuEntier.Enabled = True
        Mnu2décimales.Enabled = False
        Mnu3décimales.Enabled = True
    End Sub
    Private Sub Mnu3décimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu3décimales.Click
        FormatNombre = "0.###°"
        Cellule.Text = Format(Valeur * 180 / Math.PI, FormatNombre)
        MnuEntier.Enabled = True
        Mnu2décimales.Enabled = True
        Mnu3décimales.Enabled = False
    End Sub
    ''' <summary>
    ''' Without the Modified test, the rounded text written by Nombre would overwrite the exact
    ''' radian value.
    ''' </summary>
    Private Sub Cellule_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cellule.TextChanged
        'On utilise le test sur modification pour éviter de relancer le évènement si c'est Nombre qui met,
        'à jour le texte du Cellule
        If Cellule.Modified Then Valeur = Numcara(Cellule.Text) * Math.PI / 180
    End Sub
    ''' <summary>
    ''' Kept between calls, so Nombre formats with the last chosen precision, two decimals by
    ''' default.
    ''' </summary>
    Dim FormatNombre As String = "0.##°"
    Public Property Nombre() As Double
        Get
            Nombre = Valeur
        End Get
        Set(ByVal vNewValue As Double)
            Cellule.Text = Format(vNewValue * 180 / Math.PI, FormatNombre)
            Valeur = vNewValue
        End Set
    End Property

    Public Sub effacer()
        'Modif du 8/3/2002
        Cellule.Text = ""
    End Sub

    Private Sub EditeurAngle_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'Modif du 2/12/2001
        Cellule.Focus()
        ' Selecting all means the first keystroke replaces the old angle.
        Cellule.SelectAll()
    End Sub
    Private Sub EditeurAngle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'intégration de l'aide Contextuelle
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        'On initialise le Provider d'aide sur l'index des mots-clés
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)

    End Sub
    ''' <summary>
    ''' Sets the F1 keyword looked up in the keyword index chosen in Load.
    ''' </summary>
    Public Sub Aide(ByVal Cléf As String)
        'Fonction qui permet de prélancer le bon document d'aide
        HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub
End Class
