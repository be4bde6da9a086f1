' A dialog for editing a point's horizontal and vertical coordinates. Values are held in base
' units and shown divided by Unité in the current display format. Text the user types is parsed
' back and multiplied by Unité. Copy and paste move the point through the shared PointCopié,
' passing it through this form's Matrice in each direction. Enter closes the dialog with OK and
' Escape closes it with Cancel, so the caller reads PositionHorizontale, PositionVerticale and
' Profondeur once it returns.
Option Strict On
Option Explicit On 

Imports Vallevo.ModuleGlobal
Imports Vallevo.ModuleGéométrie

Public Class EditeurHV
    Inherits System.Windows.Forms.Form

    Public Echelle As Double                                     ' echelle de l'affichage
    ''' <summary>
    ''' Used by copy and paste to convert between this form's coordinates and the shared copied
    ''' point.
    ''' </summary>
    Public Matrice(,) As Double                             ' matrice = coordonnées du point dans le système utilisateur de départ
    Public Profondeur As Double                                 ' profondeur du point

    Private ValeurHrt As Double                     ' valeur de l'abscisse
    Private ValeurVrt As Double                     ' valeur de l'ordonnée
    Private FormatHrtVrt As String = "0.##"      ' format d'affichage des deux axes

#Region " Propriétés "

    ''' <summary>
    ''' Setting the TextBox text from code leaves Modified false, so Horizontale_TextChanged does
    ''' not parse it back into ValeurHrt.
    ''' </summary>
    Public Property PositionHorizontale() As Double
        Get
            Return ValeurHrt
        End Get
        Set(ByVal Valeur As Double)
            ValeurHrt = Valeur
            ' For example, 2500 with Unité = 1000 and format "0.##" shows "2.5".
            Horizontale.Text = Format(ValeurHrt / Unité, FormatHrtVrt)
        End Set
    End Property


    Public Property PositionVerticale() As Double
        Get
            Return ValeurVrt
        End Get
        Set(ByVal Valeur As Double)
            ValeurVrt = Valeur
            Verticale.Text = Format(ValeurVrt / Unité, FormatHrtVrt)
        End Set
    End Property

#End Region

#Region " Click Editer  "

    Private Sub MnuEditer_Select(ByVal sender As Object, ByVal e As EventArgs) Handles MnuEditer.Select
        ' An all-zero copied point counts as empty, so a point copied at the origin can never be
        ' pasted.
        If PointCopié.X = 0 And PointCopié.Y = 0 And PointCopié.Z = 0 Then
            ' le presse papier est vide
            MnuColler.Enabled = False
        Else
            ' le presse papier contient des coordonnées
            MnuColler.Enabled = True
        End If
    End Sub

    Private Sub MnuCopier_Click _
    (ByVal sender As System.Object, ByVal e As EventArgs) Handles MnuCopier.Click
        Dim Pnt As Coordonnées
        Pnt = New Coordonnées(ValeurHrt, ValeurVrt, Profondeur)
        ' Paste applies Déplace with the pasting form's Matrice, so this form and the pasting one
        ' can use different frames.
        PointCopié = ModuleGéométrie.Replace(Pnt, Matrice, Nothing)
    End Sub

    Private Sub MnuColler_Click _
    (ByVal sender As System.Object, ByVal e As EventArgs) Handles MnuColler.Click
        Dim Pnt As Coordonnées
        Pnt = Déplace(PointCopié, Matrice, Nothing)
        ValeurHrt = Pnt.X
        ValeurVrt = Pnt.Y
        ' Paste also overwrites Profondeur, which the form does not display.
        Profondeur = Pnt.Z
        Horizontale.Text = Format(ValeurHrt / Unité, FormatHrtVrt)
        Verticale.Text = Format(ValeurVrt / Unité, FormatHrtVrt)
        ' The copied point is replaced with a default Coordonnées, so each copy can be pasted once
        ' if that default is all zeros.
        PointCopié = New Coordonnées
    End Sub

#End Region

#Region " Clavier frappe de touches  "

    ' permettre la validation du formulaire avec la touche Entrée
    Private Sub EditeurHV_KeyDown _
    (ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            DialogResult = DialogResult.OK
            Me.Close()
        End If
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

#End Region

#Region " Mises à jour suite à modification "

    Private Sub Horizontale_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles Horizontale.TextChanged
        ' Only typing sets Modified, so text set by code never rewrites the stored value and loses
        ' no precision to rounding.
        If Horizontale.Modified = True Then
            ValeurHrt = Numcara(Horizontale.Text) * Unité
        End If
    End Sub

    Private Sub Verticale_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles Verticale.TextChanged
        If Verticale.Modified = True Then
            ValeurVrt = Numcara(Verticale.Text) * Unité
        End If
    End Sub

#End Region

#Region " Affichage avec ou sans décimales  "

    Private Sub MnuEntiers_Click( _
    ByVal sender As System.Object, ByVal e As EventArgs) Handles MnuEntiers.Click
        ' Only the display is rounded. ValeurHrt and ValeurVrt keep full precision.
        FormatHrtVrt = "0."
        MnuEntiers.Enabled = False
        MnuDécimales.Enabled = True
        Horizontale.Text = Format(ValeurHrt / Unité, FormatHrtVrt)
        Verticale.Text = Format(ValeurVrt / Unité, FormatHrtVrt)
    End Sub

    Private Sub MnuDécimales_Click( _
    ByVal sender As System.Object, ByVal e As EventArgs) Handles MnuDécimales.Click
        FormatHrtVrt = "0.##"
        MnuEntiers.Enabled = True
        MnuDécimales.Enabled = False
        Horizontale.Text = Format(ValeurHrt / Unité, FormatHrtVrt)
        Verticale.Text = Format(ValeurVrt / Unité, FormatHrtVrt)
    End Sub

#End Region

#Region " Echelle  "

    ''' <summary>
    ''' Multiplies the stored values by Echelle to give real sizes in millimetres. The title shows
    ''' the inverse, so Echelle = 0.01 gives "ECHELLE: 1/100".
    ''' </summary>
    Private Sub MenuItem5_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' calculs des valeurs réelles de H et V
        MsgBox _
            ("H = " & Format((ValeurHrt) * Echelle, FormatHrtVrt) & " mm" & Chr(13) & _
            "V = " & Format((ValeurVrt) * Echelle, FormatHrtVrt) & " mm", _
            MsgBoxStyle.Information, "ECHELLE: 1/" & CStr(Math.Round(1 / Echelle)))
    End Sub

#End Region

#Region " Aide  "

    Private Sub EditeurHV_Load _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The help file is looked up in the ChmPath folder and opens at its keyword index.
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
    End Sub

    ''' <summary>
    ''' Sets the keyword that F1 searches for on this form.
    ''' </summary>
    Public Sub Aide(ByVal Cléf As String)
        HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub

    Private Sub MnuAide_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles MnuAide.Click
        Help.ShowHelp(Me, ChmPath & "\Vallevo.chm", HelpNavigator.KeywordIndex, "Coordonnées horizontale et verticale")
    End Sub

#End Region

End Class
