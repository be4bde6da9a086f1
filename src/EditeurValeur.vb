' Asks for a single number in a dialog. The Nombre setter shows the value in Cellule, formatted
' with FormatNombre, and keeps the exact value in Valeur. A user edit is parsed by Numcara back
' into Valeur. The menu items change only the number of decimals shown, and each one disables
' itself while enabling the other two. Enter closes the dialog with OK and Escape closes it with
' Cancel, after which the caller reads Nombre.
Option Strict On
Public Class EditeurValeur
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Valeur holds the full-precision number returned by Nombre, while Cellule may show a rounded
    ''' copy of it.
    ''' </summary>
    Dim Valeur, ValeurCopiée As Double

    ''' <summary>
    ''' Each "#" is an optional digit, so 2.5 shows as "2.5" and 2.456 shows as "2.46".
    ''' </summary>
    Dim FormatNombre As String = "0.##"

    Private Sub CelluleValeur_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Cellule.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        If e.KeyCode = Windows.Forms.Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub MnuEntier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEntier.Click
        Dim X As Double
        ' Valeur is saved and then restored, so rounding the display does not change the stored
        ' number. For example, 3.456 shows as "3" under "0." but Nombre still returns 3.456.
        X = Valeur
        FormatNombre = "0."
        Cellule.Text = Format(Valeur, FormatNombre)
        Valeur = X
        MnuEntier.Enabled = False : Mnu2décimales.Enabled = True : Mnu3décimales.Enabled = True
    End Sub

    Private Sub Mnu2décimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu2décimales.Click
        Dim X As Double
        X = Valeur
        FormatNombre = "0.##"
        Cellule.Text = Format(Valeur, FormatNombre)
        Valeur = X
        MnuEntier.Enabled = True : Mnu2décimales.Enabled = False : Mnu3décimales.Enabled = True
    End Sub

    Private Sub Mnu3décimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu3décimales.Click
        Dim X As Double
        X = Valeur
        FormatNombre = "0.###"
        Cellule.Text = Format(Valeur, FormatNombre)
        Valeur = X
        MnuEntier.Enabled = True : Mnu2décimales.Enabled = True : Mnu3décimales.Enabled = False
    End Sub

    Private Sub Cellule_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cellule.TextChanged
        ' Modified is true only for edits typed by the user. Text set by code, as in Nombre or the
        ' menu handlers, therefore never re-parses rounded text into Valeur.
        If Cellule.Modified Then
            Valeur = Numcara(Cellule.Text)
        End If
    End Sub

    Property Nombre() As Double
        Get
            Return Valeur
        End Get
        Set(ByVal Value As Double)
            ' The text is written first, so Valeur ends up holding the exact value passed in.
            Cellule.Text = Format(Value, FormatNombre)
            Valeur = Value
        End Set
    End Property

    Sub effacer()
        ' Only the display is cleared, and Valeur keeps its previous number.
        Cellule.Text = ""
    End Sub

    Private Sub EditeurValeur_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Cellule.Focus()
        ' Selecting all the text lets the first keystroke replace the shown value.
        Cellule.SelectAll()
    End Sub

    Public Sub Aide(ByVal Cléf As String)
        ' Sets the keyword that F1 looks up in the index for this form.
        HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub

    Private Sub EditeurValeur_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider1.HelpNamespace = ModuleGlobal.ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)

    End Sub
End Class
