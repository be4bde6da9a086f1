Option Strict Off

'Les outils de création de l'espace 3D (points, droites, cercles, plans, courbes, surfaces), par des clics dans les vues.
'Vue de face (VueF) : X en largeur, Z en hauteur ; vue de dessus (VueD) : X et Y.
Public Class Espace3DCreationTests

    Private ReadOnly Q As QuatreVues

    'L'espace 3D ouvert comme le fait le programme.
    Public Sub New()
        Q = Espace3D()
    End Sub

#Region "Issue 10 : points, droites, cercles, plans"

    <Fact>
    Public Sub UnPointSePlaceDansDeuxVuesOuSeTape()
        Outil(Q.MnuPointPointage)
        'La vue de face donne X et Z : les lignes de rappel montrent où cliquer pour Y.
        Viser(Q.VueF, 10, 0, 30)
        Assert.Equal(0, Géométrie.Count)
        Assert.IsType(Of Rappel)(EntitésSélectionnées(EntitésSélectionnées.Count))
        Viser(Q.VueD, 10, 20, 0)
        Egal(New Coordonnées(10, 20, 30), Assert.IsType(Of Point3D)(Assert.Single(Géométrie)).Coor)
        'Avec Shift, l'éditeur de point s'ouvre, garni des axes déjà donnés par l'autre vue.
        Dim Offert As Coordonnées
        AuxDialogues(Sub(F As Form)
                         Dim E As EditeurPoint = F
                         Offert = New Coordonnées(E.ValX, E.valY, E.valZ)
                         E.ValX = 1 : E.valY = 2 : E.valZ = 3
                         F.DialogResult = DialogResult.OK
                     End Sub)
        Viser(Q.VueF, 10, 0, 30)
        Touche(Q, Keys.ShiftKey Or Keys.Shift)
        Transmettre(Q.VueD, 40, 50, 0)
        Egal(New Coordonnées(10, 50, 30), Offert)
        Egal(New Coordonnées(1, 2, 3), Dernier().Coor, 0)
        'Tapé par le menu Coordonnées ; Annuler n'ajoute rien.
        AuxDialogues(Sub(F As Form)
                         Dim E As EditeurPoint = F
                         E.ValX = 4 : E.valY = 5 : E.valZ = 6
                         F.DialogResult = DialogResult.OK
                     End Sub)
        Q.MnuCréationPointCoordonnées.PerformClick()
        Egal(New Coordonnées(4, 5, 6), Dernier().Coor, 0)
        AuxDialogues(Fermer(DialogResult.Cancel))
        Q.MnuCréationPointCoordonnées.PerformClick()
        Assert.Equal(3, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub MilieuCentreExtrémitéEtProjection()
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Ajouter(CercleZ(-50, -50, 20))
        Ajouter(New Point3D(20, 30, 10))
        Outil(Q.MnuPointMilieu)
        Viser(Q.VueD, 30, 0, 0)
        Egal(New Coordonnées(20, 0, 0), Dernier().Coor, 0)
        Outil(Q.MnuPointCentre)
        Viser(Q.VueD, -30, -50, 0)
        Egal(New Coordonnées(-50, -50, 0), Dernier().Coor, 0)
        Outil(Q.MnuPointExtrémité)
        Viser(Q.VueD, 35, 0, 0)
        Egal(New Coordonnées(40, 0, 0), Dernier().Coor, 0)
        'Projection : le point, puis la droite.
        Outil(Q.MnuPointProjection)
        Viser(Q.VueD, 20, 30, 0)
        Viser(Q.VueD, 10, 0, 0)
        Egal(New Coordonnées(20, 0, 0), Dernier().Coor)
        Assert.Equal(7, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub IntersectionsEtPointDansUnPlan()
        Ajouter(New Plan(New Coordonnées(0, 0, 10), New Vecteur(0, 0, 1)))
        Ajouter(Segment(0, 0, 0, 0, 0, 40))
        Ajouter(Segment(-20, 0, 20, 20, 0, 20))
        Ajouter(New CourbeLT(Points(-20, -15, 0, 0, -15, 30, 20, -15, 0)))
        'Droite × plan, puis droite × droite, cliquées dans la vue de face.
        Outil(Q.MnuPointIntersection)
        Viser(Q.VueF, 20, 0, 10)
        Viser(Q.VueF, 0, 0, 30)
        Egal(New Coordonnées(0, 0, 10), Dernier().Coor)
        Outil(Q.MnuPointIntersection)
        Viser(Q.VueF, 0, 0, 35)
        Viser(Q.VueF, 15, 0, 20)
        Egal(New Coordonnées(0, 0, 20), Dernier().Coor)
        'Courbe × plan : l'arche coupe le plan deux fois ; la coupure vue la plus proche du clic est prise.
        Outil(Q.MnuPointIntersection)
        Viser(Q.VueF, 25, 0, 10)
        Viser(Q.VueD, 15, -15, 0)
        Dim P As Point3D = Dernier()
        Assert.True(P.X > 5)
        Egal(New Coordonnées(P.X, -15, 10), P.Coor, 0.000001)
        'Dans un plan : le plan, puis le point vu de dessus prend la hauteur du plan.
        Outil(Q.MnuPointDansPlan)
        Viser(Q.VueF, 20, 0, 10)
        Viser(Q.VueD, 5, -7, 0)
        Egal(New Coordonnées(5, -7, 10), Dernier().Coor)
        Assert.Equal(8, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub DroitesParDeuxPointsParallèleEtPerpendiculaire()
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Ajouter(New Point3D(-40, 40, 20))
        Ajouter(New Point3D(-20, 60, 20))
        Outil(Q.MnuCréationDroite2Points)
        Viser(Q.VueD, -40, 40, 0)
        Viser(Q.VueD, -20, 60, 0)
        Dim D As Droite = Dernier()
        Egal(New Coordonnées(-40, 40, 20), D.Pt0, 0)
        Egal(New Coordonnées(-20, 60, 20), D.Pt1, 0)
        'Parallèle : la droite, puis le point, milieu de la parallèle.
        Outil(Q.MnuCréationDroiteParallèle)
        Viser(Q.VueD, 30, 0, 0)
        Viser(Q.VueD, -40, 40, 0)
        D = Dernier()
        Egal(New Coordonnées(-40, 40, 20), D.Milieu, 0)
        Assert.Equal(0, D.Pt1.Y - D.Pt0.Y, 6)
        Assert.Equal(0, D.Pt1.Z - D.Pt0.Z, 6)
        'Perpendiculaire : du point à son pied sur la droite.
        Outil(Q.mnuCréationDroitePerpendiculaire)
        Viser(Q.VueD, 30, 0, 0)
        Viser(Q.VueD, -20, 60, 0)
        D = Dernier()
        Egal(New Coordonnées(-20, 60, 20), D.Pt0, 0)
        Egal(New Coordonnées(-20, 0, 0), D.Pt1, 0)
        Assert.Equal(6, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub DroiteTangenteEtIntersectionDeDeuxPlans()
        Ajouter(CercleZ(50, 50, 20))
        Ajouter(New Plan(New Coordonnées(0, 0, 40), New Vecteur(0, 0, 1)))
        Ajouter(New Plan(New Coordonnées(-70, 0, 0), New Vecteur(1, 0, 0)))
        'Tangente au cercle là où il est cliqué : parallèle à Y en (70, 50, 0).
        Outil(Q.MnuCréationDroiteTangente)
        Viser(Q.VueD, 70, 50, 0)
        Dim D As Droite = Dernier()
        Egal(New Coordonnées(70, 50, 0), D.Milieu)
        Assert.True(Math.Abs(D.Pt1.Y - D.Pt0.Y) > 10 * Math.Abs(D.Pt1.X - D.Pt0.X))
        'Intersection des plans z = 40 et x = -70 : la droite x = -70, z = 40.
        Outil(Q.MnuCréationDroiteIntersection)
        Viser(Q.VueF, 20, 0, 40)
        Viser(Q.VueF, -70, 0, -20)
        D = Dernier()
        Egal(New Coordonnées(-70, D.Pt0.Y, 40), D.Pt0)
        Egal(New Coordonnées(-70, D.Pt1.Y, 40), D.Pt1)
        Assert.NotEqual(D.Pt0.Y, D.Pt1.Y)
        Assert.Equal(5, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub CerclesParAxeEtPointEtParTroisPoints()
        Ajouter(Segment(0, 0, 0, 0, 0, 40))
        Ajouter(New Point3D(25, 0, 10))
        Ajouter(New Point3D(60, 0, 0))
        Ajouter(New Point3D(80, 20, 0))
        Ajouter(New Point3D(100, 0, 0))
        Outil(Q.MnuCréationCercleAxeRayon)
        Viser(Q.VueF, 0, 0, 30)
        Viser(Q.VueF, 25, 0, 10)
        Dim C As Cercle = Dernier()
        Egal(New Coordonnées(0, 0, 10), C.Centre.Coor, 0.000001)
        Assert.Equal(25, C.Rayon, 6)
        Outil(Q.MnuCréationCercle3Points)
        Viser(Q.VueD, 60, 0, 0)
        Viser(Q.VueD, 80, 20, 0)
        Viser(Q.VueD, 100, 0, 0)
        C = Dernier()
        Egal(New Coordonnées(80, 0, 0), C.Centre.Coor, 0.000001)
        Assert.Equal(20, C.Rayon, 6)
        'Trois points alignés (le deuxième pris au centre du cercle) : un message, pas de cercle.
        Assert.Equal({"ATTENTION"}, Titres(Sub()
                                               Viser(Q.VueD, 60, 0, 0)
                                               Viser(Q.VueD, 80, 0, 0)
                                               Viser(Q.VueD, 100, 0, 0)
                                           End Sub, DialogResult.OK))
        Assert.Equal(7, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub PlansParPointEtDroiteTroisPointsEtCercle()
        Ajouter(Segment(0, 0, 0, 0, 0, 40))
        Ajouter(New Point3D(50, 50, 20))
        Ajouter(New Point3D(-60, -60, 5))
        Ajouter(New Point3D(-20, -60, 5))
        Ajouter(New Point3D(-60, -20, 5))
        Ajouter(New Cercle(Segment(50, -50, 0, 50, -40, 0), New Point3D(70, -50, 0)))
        'Orientation et point : la droite donne la normale.
        Outil(Q.MnuCréationPlanDirection)
        Viser(Q.VueF, 0, 0, 30)
        Viser(Q.VueD, 50, 50, 0)
        Plan(Dernier(), New Vecteur(0, 0, 1), New Coordonnées(50, 50, 20))
        Outil(Q.MnuCréationPlan3points)
        Viser(Q.VueD, -60, -60, 0)
        Viser(Q.VueD, -20, -60, 0)
        Viser(Q.VueD, -60, -20, 0)
        Plan(Dernier(), New Vecteur(0, 0, 1), New Coordonnées(0, 0, 5))
        'Le plan du cercle, vu par la tranche de dessus.
        Outil(Q.MnuCréationPlanCercle)
        Viser(Q.VueD, 40, -50, 0)
        Plan(Dernier(), New Vecteur(0, 1, 0), New Coordonnées(50, -50, 0))
        Assert.Equal(9, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub PlansParallèleEtPerpendiculaire()
        Ajouter(Segment(0, 0, 0, 0, 0, 40))
        Ajouter(New Point3D(50, 50, 20))
        Ajouter(New Plan(New Coordonnées(0, 0, -40), New Vecteur(0, 0, 1)))
        Outil(Q.MnuCréationPlanParallèle)
        Viser(Q.VueF, 20, 0, -40)
        Viser(Q.VueD, 50, 50, 0)
        Plan(Dernier(), New Vecteur(0, 0, 1), New Coordonnées(50, 50, 20))
        'Perpendiculaire à la droite, là où elle est cliquée.
        Outil(Q.MnuCréationPlanPerpendiculaire)
        Viser(Q.VueF, 0, 0, 30)
        Plan(Dernier(), New Vecteur(0, 0, 1), New Coordonnées(0, 0, 30), 1.5 / Echelle)
        Assert.Equal(5, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub UnClicSurRienOuSurUnAutreGenreNAjouteRien()
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Ajouter(New Point3D(-50, 50, 0))
        Outil(Q.MnuPointMilieu)
        Viser(Q.VueD, 80, 80, 0)
        For Each Article As MenuItem In {Q.MnuPointCentre, Q.MnuCréationPlanCercle, Q.MnuCréationDroiteTangente, Q.MnuCréationDroiteIntersection, Q.MnuPointProjection}
            Outil(Article)
            Viser(Q.VueD, 20, 0, 0)
        Next
        'Un tuyau, une hélice, un carreau, un contour ne prennent pas un point.
        For Each Article As MenuItem In {Q.MnuSurfaceTuyau, Q.MnuCourbeHélice, Q.MnuSurfaceBézier, Q.MnuCourbeContour, Q.MnuCourbeIntersection}
            Outil(Article)
            Viser(Q.VueD, -50, 50, 0)
            Touche(Q, Keys.Enter)
        Next
        'Un plan parallèle veut un plan d'abord : la droite puis le point n'en font pas.
        Outil(Q.MnuCréationPlanParallèle)
        Viser(Q.VueD, 20, 0, 0)
        Viser(Q.VueD, -50, 50, 0)
        Assert.Equal(2, Géométrie.Count)
    End Sub

#End Region

#Region "Issue 11 : courbes et surfaces"

    <Fact>
    Public Sub CourbesDeBézierEtLTParDesPointsPlacésDansLesVues()
        Outil(Q.MnuCourbeBézier)
        Placer(-60, 10, 0) : Placer(0, 10, 60) : Placer(60, 10, 0)
        Assert.Equal(0, Géométrie.Count)
        Touche(Q, Keys.Enter)
        Dim B As Bézier = Assert.Single(Géométrie)
        Assert.True(B.Visible)
        Assert.Equal(3, B.Réseau.Count)
        Egal(New Coordonnées(0, 10, 60), B.Réseau(2))
        Outil(Q.MnuCourbeLieu)
        Placer(-60, -40, -30) : Placer(0, -40, -10) : Placer(60, -40, -30)
        Touche(Q, Keys.Enter)
        Dim C As CourbeLT = Dernier()
        Assert.True(C.Visible)
        Assert.Equal(3, C.Lieu.Count)
        Egal(New Coordonnées(60, -40, -30), C.Lieu(3))
        'Echap abandonne la courbe en cours.
        Outil(Q.MnuCourbeBézier)
        Placer(-60, 70, 0) : Placer(60, 70, 0)
        Touche(Q, Keys.Escape)
        Touche(Q, Keys.Enter)
        Assert.Equal(2, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub UneHéliceDePasEtDeSpiresDonnés()
        Ajouter(Segment(0, 0, 0, 0, 0, 40))
        Ajouter(New Point3D(20, 0, 0))
        Outil(Q.MnuCourbeHélice)
        Viser(Q.VueF, 0, 0, 30)
        AuxDialogues(Taper(Of EditeurLongueur)(10), Taper(Of EditeurValeur)(2))
        Viser(Q.VueD, 20, 0, 0)
        Dim H As CourbeLT = Dernier()
        Assert.Equal(3, Géométrie.Count)
        Egal(New Coordonnées(20, 0, 0), H.Lieu(1), 0)
        Egal(New Coordonnées(0, 20, 2.5), H.Lieu(4), 0.000001)
        Egal(New Coordonnées(20, 0, 20), H.Lieu(H.Lieu.Count), 0.000001)
    End Sub

    <Fact>
    Public Sub CarreauDeBézierEtSurfaceLTDepuisDesCourbes()
        For Each Y As Double In {-40, 0, 40}
            Ajouter(New Bézier(Points(-90, Y, 0, -50, Y, 30, -10, Y, 0)))
            Ajouter(New CourbeLT(Points(10, Y, 0, 50, Y, 30, 90, Y, 0)))
        Next
        Outil(Q.MnuSurfaceBézier)
        For Each Y As Double In {-40, 0, 40}
            Viser(Q.VueD, -70, Y, 0)
        Next
        Touche(Q, Keys.Enter)
        Dim SB As SurfaceBézier = Dernier()
        Assert.True(SB.Visible)
        Assert.Equal(3, SB.Réseaux.Count)
        Outil(Q.MnuSurfaceLieux)
        For Each Y As Double In {-40, 0, 40}
            Viser(Q.VueD, 70, Y, 0)
        Next
        Touche(Q, Keys.Enter)
        Dim S As Surface = Dernier()
        Assert.True(S.Visible)
        Assert.Equal(3, S.Génératrices.Count)
        Egal(New Coordonnées(10, -40, 0), S.Trame(0, 0), 0.000001)
        'Les courbes de construction sont effacées, pas supprimées.
        Assert.Equal(8, Géométrie.Count)
        For I As Integer = 1 To 6
            Assert.False(Géométrie(I).Visible)
        Next
    End Sub

    <Fact>
    Public Sub TuyauRévolutionEtMoulure()
        Ajouter(Segment(-80, 0, 0, -80, 0, 60))
        Ajouter(New CourbeLT(Points(0, 0, 0, 20, 0, 20, 40, 0, 0)))
        Ajouter(Segment(60, -60, 0, 60, -60, 40))
        'Tuyau : la courbe et le diamètre, un cercle à chaque point de la courbe, de même axe qu'elle.
        Outil(Q.MnuSurfaceTuyau)
        AuxDialogues(Taper(Of EditeurLongueur)(10))
        Viser(Q.VueF, 20, 0, 20)
        Dim S As Surface = Dernier()
        Assert.True(S.Visible)
        Assert.Equal(3, S.Génératrices.Count)
        Dim Section As Cercle = S.Génératrices(2)
        Assert.Equal(5, Section.Rayon, 6)
        Egal(New Coordonnées(20, 0, 20), Section.Centre.Coor, 0.000001)
        Egal(New Coordonnées(1, 0, 0), New Coordonnées(Section.Matrice(2, 0), Section.Matrice(2, 1), Section.Matrice(2, 2)), 0.000001)
        'Révolution : l'axe, puis la courbe qui tourne autour.
        Outil(Q.MnuSurfaceRévolution)
        Viser(Q.VueF, 60, 0, 20)
        Viser(Q.VueF, 20, 0, 20)
        S = Dernier()
        Assert.Equal(13, S.Génératrices.Count)
        Egal(New Coordonnées(100, -120, 20), CType(S.Génératrices(7), CourbeLT).Lieu(2), 0.000001)
        'Moulure : le chemin, puis le profil porté à chacun de ses points.
        Outil(Q.MnuSurfaceMoulure)
        Viser(Q.VueF, -80, 0, 30)
        Viser(Q.VueF, 20, 0, 20)
        S = Dernier()
        Assert.Equal(2, S.Génératrices.Count)
        Egal(New Coordonnées(20, 0, 80), CType(S.Génératrices(2), CourbeLT).Lieu(2), 0.000001)
        Assert.Equal(6, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub ContourGénératricesEtIsosDUneSurface()
        Dim S As New Surface(New Collection)
        For Each Y As Double In {-40, 0, 40}
            S.Génératrices.Add(New CourbeLT(Points(-40, Y, 0, 0, Y, 30, 40, Y, 0)))
        Next
        S.Valider()
        Ajouter(S)
        Outil(Q.MnuCourbeContour)
        Viser(Q.VueD, -40, 0, 0)
        Assert.Equal(5, Géométrie.Count)
        Egal(New Coordonnées(-40, 40, 0), Dernier().Lieu(1), 0)
        Outil(Q.MnuCourbesGénératrices)
        Viser(Q.VueD, -40, 0, 0)
        Assert.Equal(8, Géométrie.Count)
        'Iso U et iso V : la valeur du paramètre est demandée.
        Outil(Q.MnuCourbeIsoU)
        AuxDialogues(Taper(Of EditeurValeur)(0.5))
        Viser(Q.VueD, -40, 0, 0)
        Dim C As CourbeLT = Dernier()
        Egal(New Coordonnées(0, -40, 30), C.Lieu(1), 1)
        Outil(Q.MnuCourbeIsoV)
        AuxDialogues(Taper(Of EditeurValeur)(0))
        Viser(Q.VueD, -40, 0, 0)
        C = Dernier()
        Egal(New Coordonnées(-40, -40, 0), C.Lieu(1), 1)
        Assert.Equal(10, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub SectionPlaneDeChaqueSurface()
        Dim SB As New SurfaceBézier(New Collection)
        Dim S As New Surface(New Collection)
        For Each Y As Double In {-40, 0, 40}
            SB.Réseaux.Add(Points(-90, Y, 0, -50, Y, 40, -10, Y, 0))
            S.Génératrices.Add(New CourbeLT(Points(10, Y, 0, 50, Y, 30, 90, Y, 0)))
        Next
        SB.Valider()
        S.Valider()
        Ajouter(SB)
        Ajouter(S)
        Ajouter(New Plan(New Coordonnées(0, 0, 10), New Vecteur(0, 0, 1)))
        'Le plan puis la surface : chaque arche coupée de part et d'autre donne deux courbes de z = 10.
        For Each X As Double In {-70, 70}
            Outil(Q.MnuCourbeIntersection)
            Viser(Q.VueF, 20, 0, 10)
            Viser(Q.VueD, X, 40, 0)
            For I As Integer = Géométrie.Count - 1 To Géométrie.Count
                Dim C As CourbeLT = Géométrie(I)
                Assert.True(C.Visible)
                For Each P As Coordonnées In C.Lieu
                    Assert.Equal(10, P.Z, 6)
                Next
            Next
        Next
        Assert.Equal(7, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub CommandeChangeLesIsosDUnCarreau()
        Dim SB As New SurfaceBézier(New Collection)
        For Each Y As Double In {-40, 0, 40}
            SB.Réseaux.Add(Points(-40, Y, 0, 0, Y, 30, 40, Y, 0))
        Next
        SB.Valider()
        Ajouter(SB)
        Dim Nv As Integer = UBound(SB.Trame, 2)
        Q.MnuCommande.PerformClick()
        AuxDialogues(Saisie("nU"), Saisie("5"))
        Viser(Q.VueD, -40, 0, 0)
        SB = Assert.Single(Géométrie)
        Assert.Equal(5, UBound(SB.Trame, 1))
        Assert.Equal(Nv, UBound(SB.Trame, 2))
    End Sub

#End Region

#Region "Plan copié, point par ses coordonnées"

    <Fact>
    Public Sub UnPlanCopiéSeColleDansUnAutreProjet()
        Fmère.Racine = "Premier"
        Ajouter(New Plan(New Coordonnées(0, 0, 10), New Vecteur(0, 0, 1)))
        Outil(Q.MnuCopier)
        Viser(Q.VueF, 20, 0, 10)
        'Le menu Edition du nouveau projet lit le presse-papiers, puis le plan y est collé.
        Outil(Espace3D().MnuColler)
        Plan(Assert.Single(Géométrie), New Vecteur(0, 0, 1), New Coordonnées(0, 0, 10))
    End Sub

    <Fact>
    Public Sub CoordonnéesEnregistreLeZMontré()
        'X et Y tapés, Z laissé tel qu'il est montré.
        Dim Montré As Double
        AuxDialogues(Sub(F As Form)
                         Dim E As EditeurPoint = F
                         Montré = Numcara(E.CaseZ.Text) * Unité
                         E.CaseX.Modified = True : E.CaseX.Text = "8"
                         E.CaseY.Modified = True : E.CaseY.Text = "9"
                         E.BoutonValider.PerformClick()
                     End Sub)
        Outil(Q.MnuCréationPointCoordonnées)
        Egal(New Coordonnées(8 * Unité, 9 * Unité, Montré), Dernier().Coor, 0)
    End Sub

#End Region

#Region "Aides"

    'Le clic tel que la vue le transmet à la fenêtre (son évènement Cliquée) : son MouseDown relit la touche Shift du clavier réel, qu'un test ne tient pas.
    Private Sub Transmettre(ByVal V As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim Abonnés As [Delegate] = GetType(Vue).GetField("CliquéeEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(V)
        Abonnés.DynamicInvoke(X, Y, Z)
    End Sub

    'Un point placé de face (X, Z) puis de dessus (Y).
    Private Sub Placer(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Viser(Q.VueF, X, Y, Z)
        Viser(Q.VueD, X, Y, Z)
    End Sub

    'Un plan de cette normale (au signe près) passant par ce point.
    Private Sub Plan(ByVal Pln As Plan, ByVal Normale As Vecteur, ByVal Point As Coordonnées, Optional ByVal Précision As Double = 0.000001)
        Dim Signe As Double = Math.Sign(Pln.a * Normale.X + Pln.b * Normale.Y + Pln.c * Normale.Z)
        Egal(New Coordonnées(Normale.X, Normale.Y, Normale.Z), New Coordonnées(Signe * Pln.a, Signe * Pln.b, Signe * Pln.c), 0.000001)
        Assert.True(Math.Abs(Pln.a * Point.X + Pln.b * Point.Y + Pln.c * Point.Z - Pln.D) <= Précision)
    End Sub

#End Region

End Class
