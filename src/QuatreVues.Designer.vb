Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QuatreVues))
        Me.VueF = New Vallevo.Vue()
        Me.VueG = New Vallevo.Vue()
        Me.VueD = New Vallevo.Vue()
        Me.VueP = New Vallevo.Vue()
        Me.MenuPoint = New System.Windows.Forms.ContextMenu()
        Me.MnuPointPointage = New System.Windows.Forms.MenuItem()
        Me.MnuCréationPointCoordonnées = New System.Windows.Forms.MenuItem()
        Me.MnuPointMilieu = New System.Windows.Forms.MenuItem()
        Me.MnuPointCentre = New System.Windows.Forms.MenuItem()
        Me.MnuPointExtrémité = New System.Windows.Forms.MenuItem()
        Me.MnuPointProjection = New System.Windows.Forms.MenuItem()
        Me.MnuPointIntersection = New System.Windows.Forms.MenuItem()
        Me.MnuPointDansPlan = New System.Windows.Forms.MenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BarreOutils = New System.Windows.Forms.ToolBar()
        Me.BoutonPoint = New System.Windows.Forms.ToolBarButton()
        Me.BoutonDroite = New System.Windows.Forms.ToolBarButton()
        Me.MenuDroite = New System.Windows.Forms.ContextMenu()
        Me.MnuCréationDroite2Points = New System.Windows.Forms.MenuItem()
        Me.MnuCréationDroiteParallèle = New System.Windows.Forms.MenuItem()
        Me.mnuCréationDroitePerpendiculaire = New System.Windows.Forms.MenuItem()
        Me.MnuCréationDroiteTangente = New System.Windows.Forms.MenuItem()
        Me.MnuCréationDroiteIntersection = New System.Windows.Forms.MenuItem()
        Me.BoutonCercle = New System.Windows.Forms.ToolBarButton()
        Me.MenuCercle = New System.Windows.Forms.ContextMenu()
        Me.MnuCréationCercleAxeRayon = New System.Windows.Forms.MenuItem()
        Me.MnuCréationCercle3Points = New System.Windows.Forms.MenuItem()
        Me.MnuCréationCercleConcentrique = New System.Windows.Forms.MenuItem()
        Me.BoutonCourbe = New System.Windows.Forms.ToolBarButton()
        Me.MenuCourbe = New System.Windows.Forms.ContextMenu()
        Me.MnuCourbeBézier = New System.Windows.Forms.MenuItem()
        Me.MnuCourbeLieu = New System.Windows.Forms.MenuItem()
        Me.MnuCourbeIsoU = New System.Windows.Forms.MenuItem()
        Me.MnuCourbeIsoV = New System.Windows.Forms.MenuItem()
        Me.MnuCourbeIntersection = New System.Windows.Forms.MenuItem()
        Me.MnuCourbeHélice = New System.Windows.Forms.MenuItem()
        Me.MnuCourbeContour = New System.Windows.Forms.MenuItem()
        Me.MnuCourbesGénératrices = New System.Windows.Forms.MenuItem()
        Me.BoutonSurface = New System.Windows.Forms.ToolBarButton()
        Me.MenuSurface = New System.Windows.Forms.ContextMenu()
        Me.MnuSurfaceBézier = New System.Windows.Forms.MenuItem()
        Me.MnuSurfaceLieux = New System.Windows.Forms.MenuItem()
        Me.MnuSurfaceTuyau = New System.Windows.Forms.MenuItem()
        Me.MnuSurfaceMoulure = New System.Windows.Forms.MenuItem()
        Me.MnuSurfaceRévolution = New System.Windows.Forms.MenuItem()
        Me.BoutonPlan = New System.Windows.Forms.ToolBarButton()
        Me.MenuPlan = New System.Windows.Forms.ContextMenu()
        Me.MnuCréationPlanDirection = New System.Windows.Forms.MenuItem()
        Me.MnuCréationPlan3points = New System.Windows.Forms.MenuItem()
        Me.MnuCréationPlanCercle = New System.Windows.Forms.MenuItem()
        Me.MnuCréationPlanParallèle = New System.Windows.Forms.MenuItem()
        Me.MnuCréationPlanPerpendiculaire = New System.Windows.Forms.MenuItem()
        Me.BoutonVue = New System.Windows.Forms.ToolBarButton()
        Me.MenuEffacer = New System.Windows.Forms.ContextMenu()
        Me.MnuEffacerTousTypes = New System.Windows.Forms.MenuItem()
        Me.MnuEffacerPoints = New System.Windows.Forms.MenuItem()
        Me.MnuEffacerDroites = New System.Windows.Forms.MenuItem()
        Me.MnuEffacerCercles = New System.Windows.Forms.MenuItem()
        Me.MnuEffacerCourbes = New System.Windows.Forms.MenuItem()
        Me.MnuEffacerSurfaces = New System.Windows.Forms.MenuItem()
        Me.MnuEffacerPlans = New System.Windows.Forms.MenuItem()
        Me.MenuModifCercle = New System.Windows.Forms.ContextMenu()
        Me.MnuModifCercleRepérage = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleCentre = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleRayon = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleOrigine = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleExtrémité = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleSens = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleOrientation = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleFermer = New System.Windows.Forms.MenuItem()
        Me.MnuModifCercleComplément = New System.Windows.Forms.MenuItem()
        Me.MenuPrincipal = New System.Windows.Forms.MainMenu(Me.components)
        Me.MnuFichier = New System.Windows.Forms.MenuItem()
        Me.MenuEdit = New System.Windows.Forms.MenuItem()
        Me.MnuCopier = New System.Windows.Forms.MenuItem()
        Me.MnuColler = New System.Windows.Forms.MenuItem()
        Me.MnuOptions = New System.Windows.Forms.MenuItem()
        Me.MnuAffichage = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageEffacer = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageRappeler = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageSupprimer = New System.Windows.Forms.MenuItem()
        Me.SéparateurAffichage = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageInfoBulle = New System.Windows.Forms.MenuItem()
        Me.DeusièmeSéparateur = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageRecadrer = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageInitialiser = New System.Windows.Forms.MenuItem()
        Me.MnuAffichageAutomatique = New System.Windows.Forms.MenuItem()
        Me.MnuDep = New System.Windows.Forms.MenuItem()
        Me.MnuDepTranslation = New System.Windows.Forms.MenuItem()
        Me.MnuDepRotation = New System.Windows.Forms.MenuItem()
        Me.MnuDepSymétrie = New System.Windows.Forms.MenuItem()
        Me.MnuDepBalancement = New System.Windows.Forms.MenuItem()
        Me.MnuDepHomothétie = New System.Windows.Forms.MenuItem()
        Me.SéparateurDep = New System.Windows.Forms.MenuItem()
        Me.MnuDepSuite = New System.Windows.Forms.MenuItem()
        Me.MnuDepActiver = New System.Windows.Forms.MenuItem()
        Me.MnuDepInverse = New System.Windows.Forms.MenuItem()
        Me.SéparateurCopie = New System.Windows.Forms.MenuItem()
        Me.MnuDepCopie = New System.Windows.Forms.MenuItem()
        Me.MnuEditer = New System.Windows.Forms.MenuItem()
        Me.MnuCommande = New System.Windows.Forms.MenuItem()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.MenuModifDroite = New System.Windows.Forms.ContextMenu()
        Me.MnuModifDroiteOrigine = New System.Windows.Forms.MenuItem()
        Me.MnuModifDroiteExtrémité = New System.Windows.Forms.MenuItem()
        Me.MnuModifDroiteSens = New System.Windows.Forms.MenuItem()
        Me.MnuModifDroiteLongueur = New System.Windows.Forms.MenuItem()
        Me.MenuModifCourbeMiCôSurf = New System.Windows.Forms.ContextMenu()
        Me.MnuModifCourbeMiCôSurfPoint = New System.Windows.Forms.MenuItem()
        Me.MnuModifCourbeMiCôSurfSens = New System.Windows.Forms.MenuItem()
        Me.MnuModifCourbeMiCôSurfSegmenter = New System.Windows.Forms.MenuItem()
        Me.MenuModifCourbeBézier = New System.Windows.Forms.ContextMenu()
        Me.MnuModifBézierRemplacer = New System.Windows.Forms.MenuItem()
        Me.MnuModifBézierSens = New System.Windows.Forms.MenuItem()
        Me.MenuVue = New System.Windows.Forms.ContextMenu()
        Me.MnuVuePerspective = New System.Windows.Forms.MenuItem()
        Me.SuspendLayout()
        '
        'VueF
        '
        Me.VueF.BackColor = System.Drawing.SystemColors.Control
        Me.VueF.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.VueF, "VueF")
        Me.VueF.Name = "VueF"
        Me.HelpProvider1.SetShowHelp(Me.VueF, CType(resources.GetObject("VueF.ShowHelp"), Boolean))
        '
        'VueG
        '
        Me.VueG.BackColor = System.Drawing.SystemColors.Control
        Me.VueG.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.VueG, "VueG")
        Me.VueG.Name = "VueG"
        Me.HelpProvider1.SetShowHelp(Me.VueG, CType(resources.GetObject("VueG.ShowHelp"), Boolean))
        '
        'VueD
        '
        Me.VueD.BackColor = System.Drawing.SystemColors.Control
        Me.VueD.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.VueD, "VueD")
        Me.VueD.Name = "VueD"
        Me.HelpProvider1.SetShowHelp(Me.VueD, CType(resources.GetObject("VueD.ShowHelp"), Boolean))
        '
        'VueP
        '
        Me.VueP.BackColor = System.Drawing.SystemColors.Control
        Me.VueP.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.VueP, "VueP")
        Me.VueP.Name = "VueP"
        Me.HelpProvider1.SetShowHelp(Me.VueP, CType(resources.GetObject("VueP.ShowHelp"), Boolean))
        '
        'MenuPoint
        '
        Me.MenuPoint.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuPointPointage, Me.MnuCréationPointCoordonnées, Me.MnuPointMilieu, Me.MnuPointCentre, Me.MnuPointExtrémité, Me.MnuPointProjection, Me.MnuPointIntersection, Me.MnuPointDansPlan})
        '
        'MnuPointPointage
        '
        Me.MnuPointPointage.Index = 0
        resources.ApplyResources(Me.MnuPointPointage, "MnuPointPointage")
        '
        'MnuCréationPointCoordonnées
        '
        Me.MnuCréationPointCoordonnées.Index = 1
        resources.ApplyResources(Me.MnuCréationPointCoordonnées, "MnuCréationPointCoordonnées")
        '
        'MnuPointMilieu
        '
        Me.MnuPointMilieu.Index = 2
        resources.ApplyResources(Me.MnuPointMilieu, "MnuPointMilieu")
        '
        'MnuPointCentre
        '
        Me.MnuPointCentre.Index = 3
        resources.ApplyResources(Me.MnuPointCentre, "MnuPointCentre")
        '
        'MnuPointExtrémité
        '
        Me.MnuPointExtrémité.Index = 4
        resources.ApplyResources(Me.MnuPointExtrémité, "MnuPointExtrémité")
        '
        'MnuPointProjection
        '
        Me.MnuPointProjection.Index = 5
        resources.ApplyResources(Me.MnuPointProjection, "MnuPointProjection")
        '
        'MnuPointIntersection
        '
        Me.MnuPointIntersection.Index = 6
        resources.ApplyResources(Me.MnuPointIntersection, "MnuPointIntersection")
        '
        'MnuPointDansPlan
        '
        Me.MnuPointDansPlan.Index = 7
        resources.ApplyResources(Me.MnuPointDansPlan, "MnuPointDansPlan")
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'BarreOutils
        '
        Me.BarreOutils.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.BoutonPoint, Me.BoutonDroite, Me.BoutonCercle, Me.BoutonCourbe, Me.BoutonSurface, Me.BoutonPlan, Me.BoutonVue})
        resources.ApplyResources(Me.BarreOutils, "BarreOutils")
        Me.HelpProvider1.SetHelpKeyword(Me.BarreOutils, resources.GetString("BarreOutils.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BarreOutils, CType(resources.GetObject("BarreOutils.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BarreOutils, resources.GetString("BarreOutils.HelpString"))
        Me.BarreOutils.Name = "BarreOutils"
        Me.HelpProvider1.SetShowHelp(Me.BarreOutils, CType(resources.GetObject("BarreOutils.ShowHelp"), Boolean))
        '
        'BoutonPoint
        '
        Me.BoutonPoint.DropDownMenu = Me.MenuPoint
        Me.BoutonPoint.Name = "BoutonPoint"
        Me.BoutonPoint.Tag = "POINT"
        resources.ApplyResources(Me.BoutonPoint, "BoutonPoint")
        '
        'BoutonDroite
        '
        Me.BoutonDroite.DropDownMenu = Me.MenuDroite
        Me.BoutonDroite.Name = "BoutonDroite"
        Me.BoutonDroite.Tag = "DROITE"
        resources.ApplyResources(Me.BoutonDroite, "BoutonDroite")
        '
        'MenuDroite
        '
        Me.MenuDroite.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCréationDroite2Points, Me.MnuCréationDroiteParallèle, Me.mnuCréationDroitePerpendiculaire, Me.MnuCréationDroiteTangente, Me.MnuCréationDroiteIntersection})
        '
        'MnuCréationDroite2Points
        '
        Me.MnuCréationDroite2Points.Index = 0
        resources.ApplyResources(Me.MnuCréationDroite2Points, "MnuCréationDroite2Points")
        '
        'MnuCréationDroiteParallèle
        '
        Me.MnuCréationDroiteParallèle.Index = 1
        resources.ApplyResources(Me.MnuCréationDroiteParallèle, "MnuCréationDroiteParallèle")
        '
        'mnuCréationDroitePerpendiculaire
        '
        Me.mnuCréationDroitePerpendiculaire.Index = 2
        resources.ApplyResources(Me.mnuCréationDroitePerpendiculaire, "mnuCréationDroitePerpendiculaire")
        '
        'MnuCréationDroiteTangente
        '
        Me.MnuCréationDroiteTangente.Index = 3
        resources.ApplyResources(Me.MnuCréationDroiteTangente, "MnuCréationDroiteTangente")
        '
        'MnuCréationDroiteIntersection
        '
        Me.MnuCréationDroiteIntersection.Index = 4
        resources.ApplyResources(Me.MnuCréationDroiteIntersection, "MnuCréationDroiteIntersection")
        '
        'BoutonCercle
        '
        Me.BoutonCercle.DropDownMenu = Me.MenuCercle
        Me.BoutonCercle.Name = "BoutonCercle"
        Me.BoutonCercle.Tag = "CERCLE"
        resources.ApplyResources(Me.BoutonCercle, "BoutonCercle")
        '
        'MenuCercle
        '
        Me.MenuCercle.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCréationCercleAxeRayon, Me.MnuCréationCercle3Points, Me.MnuCréationCercleConcentrique})
        '
        'MnuCréationCercleAxeRayon
        '
        Me.MnuCréationCercleAxeRayon.Index = 0
        resources.ApplyResources(Me.MnuCréationCercleAxeRayon, "MnuCréationCercleAxeRayon")
        '
        'MnuCréationCercle3Points
        '
        Me.MnuCréationCercle3Points.Index = 1
        resources.ApplyResources(Me.MnuCréationCercle3Points, "MnuCréationCercle3Points")
        '
        'MnuCréationCercleConcentrique
        '
        Me.MnuCréationCercleConcentrique.Index = 2
        resources.ApplyResources(Me.MnuCréationCercleConcentrique, "MnuCréationCercleConcentrique")
        '
        'BoutonCourbe
        '
        Me.BoutonCourbe.DropDownMenu = Me.MenuCourbe
        Me.BoutonCourbe.Name = "BoutonCourbe"
        Me.BoutonCourbe.Tag = "COURBE"
        resources.ApplyResources(Me.BoutonCourbe, "BoutonCourbe")
        '
        'MenuCourbe
        '
        Me.MenuCourbe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCourbeBézier, Me.MnuCourbeLieu, Me.MnuCourbeIsoU, Me.MnuCourbeIsoV, Me.MnuCourbeIntersection, Me.MnuCourbeHélice, Me.MnuCourbeContour, Me.MnuCourbesGénératrices})
        '
        'MnuCourbeBézier
        '
        Me.MnuCourbeBézier.Index = 0
        resources.ApplyResources(Me.MnuCourbeBézier, "MnuCourbeBézier")
        '
        'MnuCourbeLieu
        '
        Me.MnuCourbeLieu.Index = 1
        resources.ApplyResources(Me.MnuCourbeLieu, "MnuCourbeLieu")
        '
        'MnuCourbeIsoU
        '
        Me.MnuCourbeIsoU.Index = 2
        resources.ApplyResources(Me.MnuCourbeIsoU, "MnuCourbeIsoU")
        '
        'MnuCourbeIsoV
        '
        Me.MnuCourbeIsoV.Index = 3
        resources.ApplyResources(Me.MnuCourbeIsoV, "MnuCourbeIsoV")
        '
        'MnuCourbeIntersection
        '
        Me.MnuCourbeIntersection.Index = 4
        resources.ApplyResources(Me.MnuCourbeIntersection, "MnuCourbeIntersection")
        '
        'MnuCourbeHélice
        '
        Me.MnuCourbeHélice.Index = 5
        resources.ApplyResources(Me.MnuCourbeHélice, "MnuCourbeHélice")
        '
        'MnuCourbeContour
        '
        Me.MnuCourbeContour.Index = 6
        resources.ApplyResources(Me.MnuCourbeContour, "MnuCourbeContour")
        '
        'MnuCourbesGénératrices
        '
        Me.MnuCourbesGénératrices.Index = 7
        resources.ApplyResources(Me.MnuCourbesGénératrices, "MnuCourbesGénératrices")
        '
        'BoutonSurface
        '
        Me.BoutonSurface.DropDownMenu = Me.MenuSurface
        Me.BoutonSurface.Name = "BoutonSurface"
        Me.BoutonSurface.Tag = "SURFACE"
        resources.ApplyResources(Me.BoutonSurface, "BoutonSurface")
        '
        'MenuSurface
        '
        Me.MenuSurface.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuSurfaceBézier, Me.MnuSurfaceLieux, Me.MnuSurfaceTuyau, Me.MnuSurfaceMoulure, Me.MnuSurfaceRévolution})
        '
        'MnuSurfaceBézier
        '
        Me.MnuSurfaceBézier.Index = 0
        resources.ApplyResources(Me.MnuSurfaceBézier, "MnuSurfaceBézier")
        '
        'MnuSurfaceLieux
        '
        Me.MnuSurfaceLieux.Index = 1
        resources.ApplyResources(Me.MnuSurfaceLieux, "MnuSurfaceLieux")
        '
        'MnuSurfaceTuyau
        '
        Me.MnuSurfaceTuyau.Index = 2
        resources.ApplyResources(Me.MnuSurfaceTuyau, "MnuSurfaceTuyau")
        '
        'MnuSurfaceMoulure
        '
        Me.MnuSurfaceMoulure.Index = 3
        resources.ApplyResources(Me.MnuSurfaceMoulure, "MnuSurfaceMoulure")
        '
        'MnuSurfaceRévolution
        '
        Me.MnuSurfaceRévolution.Index = 4
        resources.ApplyResources(Me.MnuSurfaceRévolution, "MnuSurfaceRévolution")
        '
        'BoutonPlan
        '
        Me.BoutonPlan.DropDownMenu = Me.MenuPlan
        Me.BoutonPlan.Name = "BoutonPlan"
        Me.BoutonPlan.Tag = "PLAN"
        resources.ApplyResources(Me.BoutonPlan, "BoutonPlan")
        '
        'MenuPlan
        '
        Me.MenuPlan.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCréationPlanDirection, Me.MnuCréationPlan3points, Me.MnuCréationPlanCercle, Me.MnuCréationPlanParallèle, Me.MnuCréationPlanPerpendiculaire})
        '
        'MnuCréationPlanDirection
        '
        Me.MnuCréationPlanDirection.Index = 0
        resources.ApplyResources(Me.MnuCréationPlanDirection, "MnuCréationPlanDirection")
        '
        'MnuCréationPlan3points
        '
        Me.MnuCréationPlan3points.Index = 1
        resources.ApplyResources(Me.MnuCréationPlan3points, "MnuCréationPlan3points")
        '
        'MnuCréationPlanCercle
        '
        Me.MnuCréationPlanCercle.Index = 2
        resources.ApplyResources(Me.MnuCréationPlanCercle, "MnuCréationPlanCercle")
        '
        'MnuCréationPlanParallèle
        '
        Me.MnuCréationPlanParallèle.Index = 3
        resources.ApplyResources(Me.MnuCréationPlanParallèle, "MnuCréationPlanParallèle")
        '
        'MnuCréationPlanPerpendiculaire
        '
        Me.MnuCréationPlanPerpendiculaire.Index = 4
        resources.ApplyResources(Me.MnuCréationPlanPerpendiculaire, "MnuCréationPlanPerpendiculaire")
        '
        'BoutonVue
        '
        Me.BoutonVue.DropDownMenu = Me.MenuVue
        Me.BoutonVue.Name = "BoutonVue"
        Me.BoutonVue.Tag = "VUE"
        resources.ApplyResources(Me.BoutonVue, "BoutonVue")
        '
        'MenuEffacer
        '
        Me.MenuEffacer.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuEffacerTousTypes, Me.MnuEffacerPoints, Me.MnuEffacerDroites, Me.MnuEffacerCercles, Me.MnuEffacerCourbes, Me.MnuEffacerSurfaces, Me.MnuEffacerPlans})
        '
        'MnuEffacerTousTypes
        '
        Me.MnuEffacerTousTypes.Index = 0
        resources.ApplyResources(Me.MnuEffacerTousTypes, "MnuEffacerTousTypes")
        '
        'MnuEffacerPoints
        '
        Me.MnuEffacerPoints.Index = 1
        resources.ApplyResources(Me.MnuEffacerPoints, "MnuEffacerPoints")
        '
        'MnuEffacerDroites
        '
        Me.MnuEffacerDroites.Index = 2
        resources.ApplyResources(Me.MnuEffacerDroites, "MnuEffacerDroites")
        '
        'MnuEffacerCercles
        '
        Me.MnuEffacerCercles.Index = 3
        resources.ApplyResources(Me.MnuEffacerCercles, "MnuEffacerCercles")
        '
        'MnuEffacerCourbes
        '
        Me.MnuEffacerCourbes.Index = 4
        resources.ApplyResources(Me.MnuEffacerCourbes, "MnuEffacerCourbes")
        '
        'MnuEffacerSurfaces
        '
        Me.MnuEffacerSurfaces.Index = 5
        resources.ApplyResources(Me.MnuEffacerSurfaces, "MnuEffacerSurfaces")
        '
        'MnuEffacerPlans
        '
        Me.MnuEffacerPlans.Index = 6
        resources.ApplyResources(Me.MnuEffacerPlans, "MnuEffacerPlans")
        '
        'MenuModifCercle
        '
        Me.MenuModifCercle.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuModifCercleRepérage, Me.MnuModifCercleCentre, Me.MnuModifCercleRayon, Me.MnuModifCercleOrigine, Me.MnuModifCercleExtrémité, Me.MnuModifCercleSens, Me.MnuModifCercleOrientation, Me.MnuModifCercleFermer, Me.MnuModifCercleComplément})
        '
        'MnuModifCercleRepérage
        '
        Me.MnuModifCercleRepérage.Index = 0
        resources.ApplyResources(Me.MnuModifCercleRepérage, "MnuModifCercleRepérage")
        '
        'MnuModifCercleCentre
        '
        Me.MnuModifCercleCentre.Index = 1
        resources.ApplyResources(Me.MnuModifCercleCentre, "MnuModifCercleCentre")
        '
        'MnuModifCercleRayon
        '
        Me.MnuModifCercleRayon.Index = 2
        resources.ApplyResources(Me.MnuModifCercleRayon, "MnuModifCercleRayon")
        '
        'MnuModifCercleOrigine
        '
        Me.MnuModifCercleOrigine.Index = 3
        resources.ApplyResources(Me.MnuModifCercleOrigine, "MnuModifCercleOrigine")
        '
        'MnuModifCercleExtrémité
        '
        Me.MnuModifCercleExtrémité.Index = 4
        resources.ApplyResources(Me.MnuModifCercleExtrémité, "MnuModifCercleExtrémité")
        '
        'MnuModifCercleSens
        '
        Me.MnuModifCercleSens.Index = 5
        resources.ApplyResources(Me.MnuModifCercleSens, "MnuModifCercleSens")
        '
        'MnuModifCercleOrientation
        '
        Me.MnuModifCercleOrientation.Index = 6
        resources.ApplyResources(Me.MnuModifCercleOrientation, "MnuModifCercleOrientation")
        '
        'MnuModifCercleFermer
        '
        Me.MnuModifCercleFermer.Index = 7
        resources.ApplyResources(Me.MnuModifCercleFermer, "MnuModifCercleFermer")
        '
        'MnuModifCercleComplément
        '
        Me.MnuModifCercleComplément.Index = 8
        resources.ApplyResources(Me.MnuModifCercleComplément, "MnuModifCercleComplément")
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFichier, Me.MenuEdit, Me.MnuOptions, Me.MnuAffichage, Me.MnuDep, Me.MnuEditer, Me.MnuCommande})
        '
        'MnuFichier
        '
        Me.MnuFichier.Index = 0
        Me.MnuFichier.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        resources.ApplyResources(Me.MnuFichier, "MnuFichier")
        '
        'MenuEdit
        '
        Me.MenuEdit.Index = 1
        Me.MenuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCopier, Me.MnuColler})
        resources.ApplyResources(Me.MenuEdit, "MenuEdit")
        '
        'MnuCopier
        '
        Me.MnuCopier.Index = 0
        resources.ApplyResources(Me.MnuCopier, "MnuCopier")
        '
        'MnuColler
        '
        Me.MnuColler.Index = 1
        resources.ApplyResources(Me.MnuColler, "MnuColler")
        '
        'MnuOptions
        '
        Me.MnuOptions.Index = 2
        resources.ApplyResources(Me.MnuOptions, "MnuOptions")
        '
        'MnuAffichage
        '
        Me.MnuAffichage.Index = 3
        Me.MnuAffichage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuAffichageEffacer, Me.MnuAffichageRappeler, Me.MnuAffichageSupprimer, Me.SéparateurAffichage, Me.MnuAffichageInfoBulle, Me.DeusièmeSéparateur, Me.MnuAffichageRecadrer, Me.MnuAffichageInitialiser, Me.MnuAffichageAutomatique})
        resources.ApplyResources(Me.MnuAffichage, "MnuAffichage")
        '
        'MnuAffichageEffacer
        '
        Me.MnuAffichageEffacer.Index = 0
        resources.ApplyResources(Me.MnuAffichageEffacer, "MnuAffichageEffacer")
        '
        'MnuAffichageRappeler
        '
        Me.MnuAffichageRappeler.Index = 1
        resources.ApplyResources(Me.MnuAffichageRappeler, "MnuAffichageRappeler")
        '
        'MnuAffichageSupprimer
        '
        Me.MnuAffichageSupprimer.Index = 2
        resources.ApplyResources(Me.MnuAffichageSupprimer, "MnuAffichageSupprimer")
        '
        'SéparateurAffichage
        '
        Me.SéparateurAffichage.Index = 3
        resources.ApplyResources(Me.SéparateurAffichage, "SéparateurAffichage")
        '
        'MnuAffichageInfoBulle
        '
        Me.MnuAffichageInfoBulle.Checked = True
        Me.MnuAffichageInfoBulle.Index = 4
        resources.ApplyResources(Me.MnuAffichageInfoBulle, "MnuAffichageInfoBulle")
        '
        'DeusièmeSéparateur
        '
        Me.DeusièmeSéparateur.Index = 5
        resources.ApplyResources(Me.DeusièmeSéparateur, "DeusièmeSéparateur")
        '
        'MnuAffichageRecadrer
        '
        Me.MnuAffichageRecadrer.Index = 6
        resources.ApplyResources(Me.MnuAffichageRecadrer, "MnuAffichageRecadrer")
        '
        'MnuAffichageInitialiser
        '
        Me.MnuAffichageInitialiser.Index = 7
        resources.ApplyResources(Me.MnuAffichageInitialiser, "MnuAffichageInitialiser")
        '
        'MnuAffichageAutomatique
        '
        Me.MnuAffichageAutomatique.Index = 8
        resources.ApplyResources(Me.MnuAffichageAutomatique, "MnuAffichageAutomatique")
        '
        'MnuDep
        '
        Me.MnuDep.Index = 4
        Me.MnuDep.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuDepTranslation, Me.MnuDepRotation, Me.MnuDepSymétrie, Me.MnuDepBalancement, Me.MnuDepHomothétie, Me.SéparateurDep, Me.MnuDepSuite, Me.MnuDepActiver, Me.MnuDepInverse, Me.SéparateurCopie, Me.MnuDepCopie})
        resources.ApplyResources(Me.MnuDep, "MnuDep")
        '
        'MnuDepTranslation
        '
        Me.MnuDepTranslation.Index = 0
        resources.ApplyResources(Me.MnuDepTranslation, "MnuDepTranslation")
        '
        'MnuDepRotation
        '
        Me.MnuDepRotation.Index = 1
        resources.ApplyResources(Me.MnuDepRotation, "MnuDepRotation")
        '
        'MnuDepSymétrie
        '
        Me.MnuDepSymétrie.Index = 2
        resources.ApplyResources(Me.MnuDepSymétrie, "MnuDepSymétrie")
        '
        'MnuDepBalancement
        '
        Me.MnuDepBalancement.Index = 3
        resources.ApplyResources(Me.MnuDepBalancement, "MnuDepBalancement")
        '
        'MnuDepHomothétie
        '
        Me.MnuDepHomothétie.Index = 4
        resources.ApplyResources(Me.MnuDepHomothétie, "MnuDepHomothétie")
        '
        'SéparateurDep
        '
        Me.SéparateurDep.Index = 5
        resources.ApplyResources(Me.SéparateurDep, "SéparateurDep")
        '
        'MnuDepSuite
        '
        Me.MnuDepSuite.Index = 6
        resources.ApplyResources(Me.MnuDepSuite, "MnuDepSuite")
        '
        'MnuDepActiver
        '
        Me.MnuDepActiver.Index = 7
        resources.ApplyResources(Me.MnuDepActiver, "MnuDepActiver")
        '
        'MnuDepInverse
        '
        Me.MnuDepInverse.Index = 8
        resources.ApplyResources(Me.MnuDepInverse, "MnuDepInverse")
        '
        'SéparateurCopie
        '
        Me.SéparateurCopie.Index = 9
        resources.ApplyResources(Me.SéparateurCopie, "SéparateurCopie")
        '
        'MnuDepCopie
        '
        Me.MnuDepCopie.Index = 10
        resources.ApplyResources(Me.MnuDepCopie, "MnuDepCopie")
        '
        'MnuEditer
        '
        Me.MnuEditer.Index = 5
        resources.ApplyResources(Me.MnuEditer, "MnuEditer")
        '
        'MnuCommande
        '
        Me.MnuCommande.Index = 6
        Me.MnuCommande.Text = "Avancé"
        '
        'MenuModifDroite
        '
        Me.MenuModifDroite.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuModifDroiteOrigine, Me.MnuModifDroiteExtrémité, Me.MnuModifDroiteSens, Me.MnuModifDroiteLongueur})
        '
        'MnuModifDroiteOrigine
        '
        Me.MnuModifDroiteOrigine.Index = 0
        resources.ApplyResources(Me.MnuModifDroiteOrigine, "MnuModifDroiteOrigine")
        '
        'MnuModifDroiteExtrémité
        '
        Me.MnuModifDroiteExtrémité.Index = 1
        resources.ApplyResources(Me.MnuModifDroiteExtrémité, "MnuModifDroiteExtrémité")
        '
        'MnuModifDroiteSens
        '
        Me.MnuModifDroiteSens.Index = 2
        resources.ApplyResources(Me.MnuModifDroiteSens, "MnuModifDroiteSens")
        '
        'MnuModifDroiteLongueur
        '
        Me.MnuModifDroiteLongueur.Index = 3
        resources.ApplyResources(Me.MnuModifDroiteLongueur, "MnuModifDroiteLongueur")
        '
        'MenuModifCourbeMiCôSurf
        '
        Me.MenuModifCourbeMiCôSurf.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuModifCourbeMiCôSurfPoint, Me.MnuModifCourbeMiCôSurfSens, Me.MnuModifCourbeMiCôSurfSegmenter})
        '
        'MnuModifCourbeMiCôSurfPoint
        '
        Me.MnuModifCourbeMiCôSurfPoint.Index = 0
        resources.ApplyResources(Me.MnuModifCourbeMiCôSurfPoint, "MnuModifCourbeMiCôSurfPoint")
        '
        'MnuModifCourbeMiCôSurfSens
        '
        Me.MnuModifCourbeMiCôSurfSens.Index = 1
        resources.ApplyResources(Me.MnuModifCourbeMiCôSurfSens, "MnuModifCourbeMiCôSurfSens")
        '
        'MnuModifCourbeMiCôSurfSegmenter
        '
        Me.MnuModifCourbeMiCôSurfSegmenter.Index = 2
        resources.ApplyResources(Me.MnuModifCourbeMiCôSurfSegmenter, "MnuModifCourbeMiCôSurfSegmenter")
        '
        'MenuModifCourbeBézier
        '
        Me.MenuModifCourbeBézier.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuModifBézierRemplacer, Me.MnuModifBézierSens})
        '
        'MnuModifBézierRemplacer
        '
        Me.MnuModifBézierRemplacer.Index = 0
        resources.ApplyResources(Me.MnuModifBézierRemplacer, "MnuModifBézierRemplacer")
        '
        'MnuModifBézierSens
        '
        Me.MnuModifBézierSens.Index = 1
        resources.ApplyResources(Me.MnuModifBézierSens, "MnuModifBézierSens")
        '
        'MenuVue
        '
        Me.MenuVue.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuVuePerspective})
        '
        'MnuVuePerspective
        '
        Me.MnuVuePerspective.Index = 0
        resources.ApplyResources(Me.MnuVuePerspective, "MnuVuePerspective")
        '
        'QuatreVues
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BarreOutils)
        Me.Controls.Add(Me.VueP)
        Me.Controls.Add(Me.VueD)
        Me.Controls.Add(Me.VueG)
        Me.Controls.Add(Me.VueF)
        Me.KeyPreview = True
        Me.Menu = Me.MenuPrincipal
        Me.Name = "QuatreVues"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Tag = "3D"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
