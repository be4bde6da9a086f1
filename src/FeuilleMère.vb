' Partial form class that keeps three public string fields (Fichier, DernierChemin, and Racine,
' which starts as "Nouveau") and declares the main menu, context menu, help provider and menu
' items as WithEvents fields. The constructor runs the base Form constructor and then
' InitializeComponent. Dispose frees the components container before handing off to the base Form.
Imports System.ComponentModel

Partial Public Class FeuilleMère
    Inherits System.Windows.Forms.Form
    Public Fichier As String
    Public DernierChemin As String
    ''' <summary>
    ''' Racine starts as "Nouveau", while Fichier and DernierChemin start as Nothing because they
    ''' have no initializer.
    ''' </summary>
    Public Racine As String = "Nouveau"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On the finalizer path the components
        ' container is left alone, since managed objects may already have been finalized.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form is disposed on both paths, whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these items with Handles clauses, and assigning a new
    ''' instance to a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents MenuPrincipal As System.Windows.Forms.MainMenu
    Friend WithEvents MnuFichier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuQuitter As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAide As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModEmploi As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFenêtres As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierNouveau As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierOuvrir As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierEnregistrer As System.Windows.Forms.MenuItem
    Friend WithEvents Séparateur1 As System.Windows.Forms.MenuItem
    Friend WithEvents Séparateur2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierDernier As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MnuFichierRécent1 to MnuFichierRécent8 are eight separate fields rather than an array, so
    ''' each is reached by its own name.
    ''' </summary>
    Friend WithEvents MnuFichierRécent1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent2 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent3 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent4 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent5 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent6 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent7 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécent8 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFenêtreEspace3D As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFenêtreNouveauDessin2D As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichierRécents As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerListe As System.Windows.Forms.MenuItem
    Friend WithEvents MenuContextuel As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOCIA As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MnuGuide As System.Windows.Forms.MenuItem
    Friend WithEvents MnuNorme As System.Windows.Forms.MenuItem
    Friend WithEvents MnuOptions As System.Windows.Forms.MenuItem
End Class
