' Declares the designer side of a Windows Forms window that hosts four Vallevo.Vue controls
' together with a main menu, several context menus, a toolbar, a tooltip and a help provider, plus
' a few private fields that the rest of the partial class shares. The constructor builds the Form
' base first and then calls InitializeComponent, and Dispose releases the designer's component
' container before handing off to the base. Every control is declared WithEvents, so methods
' elsewhere in the class can bind to its events through Handles clauses. Importing System.Math
' lets geometry code call Sin, Cos, Sqrt or PI without qualifying them.
Imports System.Math
Imports ModuleGéométrie
Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form
#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' Each WithEvents field below stays Nothing until it is assigned, so any code that reads the
    ''' views, menus or toolbar must run after InitializeComponent, not before it.
    ''' </summary>
    Public Sub New()
        ' The Form base has to exist before its Controls and Menu properties can receive the
        ' designer's components.
        MyBase.New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()

    End Sub

    'La méthode substituée libère les ressources
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is True the call comes from Dispose(), so managed objects can be
        ' released. On the finalizer path it is False, and other managed objects may already be
        ' finalized, so they are left alone.
        If disposing Then
            ' The components container is never assigned in this part of the class and may still
            ' be Nothing, and calling Dispose on Nothing would throw a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is set, so the Form's own window handle is
        ' always released.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The four views are separate Vallevo.Vue instances. Because each is WithEvents, assigning
    ''' another Vue to one of these fields detaches its handlers from the old object and attaches
    ''' them to the new one.
    ''' </summary>
    Friend WithEvents VueF As Vallevo.Vue
    Friend WithEvents VueG As Vallevo.Vue
    Friend WithEvents VueD As Vallevo.Vue
    Friend WithEvents VueP As Vallevo.Vue
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each ContextMenu declared here is followed by its own MenuItem fields, and an item belongs
    ''' to whichever menu it is added to at initialization, not to the field order.
    ''' </summary>
    Friend WithEvents MenuPoint As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuPointMilieu As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPointCentre As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPointExtrémité As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPointIntersection As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPointDansPlan As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCourbe As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuCourbeBézier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbeLieu As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbeIsoU As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbeIsoV As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbeIntersection As System.Windows.Forms.MenuItem
    Friend WithEvents MenuSurface As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuSurfaceBézier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSurfaceLieux As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDroite As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuCréationDroite2Points As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationDroiteParallèle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCréationDroitePerpendiculaire As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationDroiteTangente As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEffacer As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuEffacerTousTypes As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerPoints As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerDroites As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerCercles As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerCourbes As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerSurfaces As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEffacerPlans As System.Windows.Forms.MenuItem
    Friend WithEvents MenuCercle As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuCréationCercleAxeRayon As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationCercle3Points As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSurfaceTuyau As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSurfaceMoulure As System.Windows.Forms.MenuItem
    Friend WithEvents MenuModifCercle As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuModifCercleCentre As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleRayon As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleSens As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleOrientation As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MenuPrincipal is the only MainMenu among these fields, and the menus from MnuOptions onward
    ''' are its candidates. The ContextMenu fields only appear when they are shown explicitly or
    ''' attached to a control.
    ''' </summary>
    Friend WithEvents MenuPrincipal As System.Windows.Forms.MainMenu
    Friend WithEvents MnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MnuPointPointage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationPointCoordonnées As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleRepérage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleFermer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleOrigine As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleExtrémité As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCercleComplément As System.Windows.Forms.MenuItem
    Friend WithEvents MenuPlan As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuCréationPlanDirection As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationPlan3points As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationPlanCercle As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationPlanParallèle As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationDroiteIntersection As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A HelpProvider adds help properties to other controls, so it has no visible presence of its
    ''' own.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MnuPointProjection As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationCercleConcentrique As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbeHélice As System.Windows.Forms.MenuItem
    Friend WithEvents MnuSurfaceRévolution As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCréationPlanPerpendiculaire As System.Windows.Forms.MenuItem
    Friend WithEvents MenuModifDroite As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuModifDroiteOrigine As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifDroiteExtrémité As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifDroiteLongueur As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifDroiteSens As System.Windows.Forms.MenuItem
    Friend WithEvents MenuModifCourbeMiCôSurf As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuModifCourbeMiCôSurfSens As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCourbeMiCôSurfPoint As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifCourbeMiCôSurfSegmenter As System.Windows.Forms.MenuItem
    Friend WithEvents MenuModifCourbeBézier As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuModifBézierRemplacer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuModifBézierSens As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The toolbar raises a single ButtonClick event for all its buttons, so a handler tells
    ''' BoutonPoint through BoutonVue apart by the Button in the event arguments.
    ''' </summary>
    Friend WithEvents BarreOutils As System.Windows.Forms.ToolBar
    Friend WithEvents BoutonPoint As System.Windows.Forms.ToolBarButton
    Friend WithEvents BoutonDroite As System.Windows.Forms.ToolBarButton
    Friend WithEvents BoutonCercle As System.Windows.Forms.ToolBarButton
    Friend WithEvents BoutonCourbe As System.Windows.Forms.ToolBarButton
    Friend WithEvents BoutonSurface As System.Windows.Forms.ToolBarButton
    Friend WithEvents BoutonPlan As System.Windows.Forms.ToolBarButton
    Friend WithEvents BoutonVue As System.Windows.Forms.ToolBarButton
    Friend WithEvents MnuVuePerspective As System.Windows.Forms.MenuItem
    Friend WithEvents MenuVue As System.Windows.Forms.ContextMenu
    Friend WithEvents MnuAffichage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageEffacer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageRappeler As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageSupprimer As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Separators are ordinary MenuItem objects, so this one is declared WithEvents like the
    ''' commands even though it carries no action.
    ''' </summary>
    Friend WithEvents SéparateurAffichage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageInfoBulle As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDep As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepTranslation As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepRotation As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepSymétrie As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepBalancement As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepHomothétie As System.Windows.Forms.MenuItem
    Friend WithEvents SéparateurDep As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepSuite As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepActiver As System.Windows.Forms.MenuItem
    Friend WithEvents SéparateurCopie As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepCopie As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDepInverse As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEditer As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCommande As System.Windows.Forms.MenuItem
    Friend WithEvents MnuFichier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCopier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuColler As System.Windows.Forms.MenuItem
    Friend WithEvents DeusièmeSéparateur As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageInitialiser As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbeContour As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCourbesGénératrices As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageRecadrer As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MnuAffichageAutomatique As System.Windows.Forms.MenuItem

#End Region

#Region "MiCôSystème"

    ''' <summary>
    ''' A class-level Dim is Private, so Entités, Rep, Où, Sauf, Construction and LignRapL can only
    ''' be reached from inside this class. Entités starts as Nothing until something assigns it.
    ''' </summary>
    Dim Entités As String
    ''' <summary>
    ''' Rep starts at 0 for each new form.
    ''' </summary>
    Dim Rep As Integer
    Dim Où As Coordonnées
    ''' <summary>
    ''' Both collections are created with the form instance, so they are never Nothing. They are
    ''' Microsoft.VisualBasic.Collection objects, which index from 1 and accept optional string
    ''' keys, and adding a key that is already present raises an error.
    ''' </summary>
    Dim Sauf As New Collection, Construction As New Collection
    ''' <summary>
    ''' Shift is the only Public state field here, so code outside the form can read or set it. It
    ''' starts as False.
    ''' </summary>
    Public Shift As Boolean
    ''' <summary>
    ''' The explicit Nothing matches the default for a reference field, so LignRapL must be tested
    ''' before use until something assigns a Rappel to it.
    ''' </summary>
    Dim LignRapL As Rappel = Nothing
    ''' <summary>
    ''' Plane pictogram: a closed 60 by 60 square at z = 0 in the plane's own frame, filled in Load.
    ''' Vue.DessinePlan and Repère build the same square from their own corners.
    ''' </summary>
    Public Picto As Collection

#End Region

    End Class
