Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D

Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; during finalization
        ' (disposing False) they may already have been collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form always releases its own handle and resources, whether or not disposing is
        ' True.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    Friend WithEvents MnuCourbeMiCô As System.Windows.Forms.MenuItem
#End Region

#Region "Avec Shift"
    Private Shift As Boolean = False
#End Region

#Region "Objets"
    ''' <summary>
    ''' These are Visual Basic Collection objects, so item indexes start at 1, not 0.
    ''' </summary>
    Private Sauf As New Collection
    Private Dans As New Collection
    Private Effacés As New Collection
    Private Hors As New Collection ' pour mémoriser ce qui ne peut plus changer d’état
#End Region

#Region "Entités"
    ''' <summary>
    ''' Names are separated by spaces, yet "Courbe de Bézier" and "Courbe MiCô" themselves contain
    ''' spaces.
    ''' </summary>
    Public Entités As String = _
        "Point Droite Courbe de Bézier Courbe MiCô Cercle Cote Texte Zone Symbole"
    Public Alignement As Byte = 0
#End Region

#Region "Apparence Planche"
    ''' <summary>
    ''' Color.Empty means "no colour set". It differs from every named colour, including Black and
    ''' Transparent, so test it with IsEmpty rather than comparing with a colour.
    ''' </summary>
    Public CouleurContour As Color = Color.Empty
    Public CouleurImposée As Color = Color.Empty
    Public Opacité As Integer = 85
#End Region
    Private GéométrieNouvelle As New Collection

End Class
