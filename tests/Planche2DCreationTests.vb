Option Strict Off

'Les outils de création de la planche 2D (points, droites, cercles, courbes), par des clics sur la planche.
Public Class Planche2DCreationTests

    'Un point de la planche, déjà dessiné.
    Private Shared Sub Pointé(ByVal P As Planche, ByVal H As Double, ByVal V As Double)
        Géométrie.Add(New Point3D(PointEn(P, H, V)))
    End Sub

    <Fact>
    Public Sub UnPointParClicOuParCoordonnées()
        Dim P As Planche = NouvellePlanche()
        Outil(P.MnuPointPointage)
        Clic(P, 20, 10)
        Dim Premier As Point3D = Dernier(Of Point3D)()
        EstEn(P, 20, 10, Premier.Coor)
        'Un point déjà là n'attire pas un clic voisin : le nouveau point reste sous le clic.
        Clic(P, 20 + 3 / P.Dessin1.RapportGlobal, 10)
        Assert.Equal(2, Géométrie.Count)
        Assert.True(DistPP(Premier.Coor, Dernier(Of Point3D).Coor) > 2 / P.Dessin1.RapportGlobal)

        'Le menu ouvre l'éditeur aussitôt ; un clic le rouvre sur sa position, et Annuler n'ajoute rien.
        AuxDialogues(Sub(F As Form)
                         CType(F, EditeurHV).PositionHorizontale = 30
                         CType(F, EditeurHV).PositionVerticale = -15
                         F.DialogResult = DialogResult.OK
                     End Sub,
                     Fermer(DialogResult.Cancel))
        Outil(P.MnuCréationPointCoordonnées)
        EstEn(P, 30, -15, Dernier(Of Point3D).Coor)
        Clic(P, 50, 50)
        Assert.Equal(3, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub UnPointAuMilieuAuCentreALExtrémitéOuProjeté()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, -40, 0, 40, 0)
        Rond(P, 0, 50, 20)
        Pointé(P, 10, -30)
        Outil(P.MnuPointMilieu)
        Clic(P, 25, 0)
        EstEn(P, 0, 0, Dernier(Of Point3D).Coor)
        Outil(P.MnuPointCentre)
        Clic(P, 20, 50)
        EstEn(P, 0, 50, Dernier(Of Point3D).Coor)
        Outil(P.MnuPointExtrémité)
        Clic(P, 30, 0)
        EstEn(P, 40, 0, Dernier(Of Point3D).Coor)
        'Le point d'abord, puis la droite sur laquelle il est projeté.
        Outil(P.MnuPointProjection)
        Clic(P, 10, -30)
        Assert.Equal(6, Géométrie.Count)
        Clic(P, -30, 0)
        EstEn(P, 10, 0, Dernier(Of Point3D).Coor)
        Assert.Equal(7, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub UnElémentDAutreSorteOuUnClicDansLeVideNAjouteRien()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, -40, 0, 40, 0)
        Rond(P, 0, 50, 20)
        Outil(P.MnuPointMilieu)
        Clic(P, 20, 50)
        Outil(P.MnuPointCentre)
        Clic(P, 10, 0)
        Clic(P, 80, -60)
        Outil(P.MnuDroiteParallèle)
        Clic(P, 20, 50)
        Clic(P, 60, 60)
        Outil(P.MnuCercleConcentrique)
        Clic(P, 10, 0)
        Clic(P, 60, 60)
        Outil(P.MnuDroiteMédiatrice)
        Clic(P, 80, -60)
        Outil(P.MnuCourbeParallèle)
        Clic(P, 80, -60)
        Clic(P, 60, 60)
        Assert.Equal(2, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub DesDroitesParDeuxPointsParallèlePerpendiculaireEtMédiatrice()
        Dim P As Planche = NouvellePlanche()
        Outil(P.MnuDroite2Points)
        Clic(P, -40, 0)
        Assert.Equal(0, Géométrie.Count)
        Clic(P, 40, 0)
        Dim L As Droite = Dernier(Of Droite)()
        EstEn(P, -40, 0, L.Pt0)
        EstEn(P, 40, 0, L.Pt1)

        'La parallèle est centrée sur le point de passage ; la perpendiculaire joint le point à son pied.
        Outil(P.MnuDroiteParallèle)
        Clic(P, 10, 0)
        Clic(P, 0, 30)
        EstEn(P, -40, 30, Dernier(Of Droite).Pt0)
        EstEn(P, 40, 30, Dernier(Of Droite).Pt1)
        Outil(P.MnuDroitePerpendiculaire)
        Clic(P, -20, 0)
        Clic(P, 20, -30)
        EstEn(P, 20, -30, Dernier(Of Droite).Pt0)
        EstEn(P, 20, 0, Dernier(Of Droite).Pt1)
        Outil(P.MnuDroiteMédiatrice)
        Clic(P, -30, 0)
        Dim M As Droite = Dernier(Of Droite)()
        Assert.Equal(0, DistPP(L.Milieu, M.Milieu), 0.000001)
        Assert.Equal(L.Longueur, M.Longueur, 0.001)
        Assert.Equal(0, ProdScal(New Vecteur(L.Pt0, L.Pt1), New Vecteur(M.Pt0, M.Pt1)), 0.001)
        Assert.Equal(4, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub UneParallèleADistanceTapéeAvecShift()
        Dim P As Planche = NouvellePlanche()
        Dim L As Droite = Ligne(P, -40, 0, 40, 0)
        AuxDialogues(Taper(Of EditeurLongueur)(12))
        Outil(P.MnuDroiteParallèle)
        Clic(P, 10, 0)
        Touche(P, Keys.Shift Or Keys.ShiftKey)
        Clic(P, 0, -50)
        Dim D As Droite = Dernier(Of Droite)()
        EstEn(P, -40, -12, D.Pt0)
        EstEn(P, 40, -12, D.Pt1)
    End Sub

    <Fact>
    Public Sub UneBissectriceEtDesTangentes()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, -80, 0, 0, 0)
        Ligne(P, -80, -80, -80, 0)
        'Les deux clics sont dans l'angle droit : la bissectrice part du sommet vers eux, à 45°.
        Outil(P.MnuDroiteBissectrice)
        Clic(P, -40, 0)
        Clic(P, -80, -40)
        Dim B As Droite = Dernier(Of Droite)()
        EstEn(P, -80, 0, B.Pt0)
        Dim F As Coordonnées = Déplace(B.Pt1, P.Dessin1.Matrice)
        Assert.Equal(F.X + 80, -F.Y, 0.001)
        Assert.True(F.X > -80)

        Dim C1 As Cercle = Rond(P, 0, 50, 15)
        Dim C2 As Cercle = Rond(P, 60, 50, 15)
        Pointé(P, 20, -40)
        'Deux cercles : la tangente commune du côté des clics.
        Outil(P.MnuDroiteTangente)
        Clic(P, 0, 65)
        Clic(P, 60, 65)
        Dim T As Droite = Dernier(Of Droite)()
        EstEn(P, 0, 65, T.Pt0)
        EstEn(P, 60, 65, T.Pt1)
        'Un point puis un cercle : la tangente par le point, touchant le cercle du côté du clic.
        Clic(P, 20, -40)
        Clic(P, 15, 50)
        T = Dernier(Of Droite)()
        Assert.Equal(15, DistPD(C1.Centre.Coor, T), 0.001)
        EstEn(P, 20, -40, T.Pt1)
        Assert.True(Déplace(T.Pt0, P.Dessin1.Matrice).X > 0)
        'Le même cercle deux fois : la tangente au point cliqué.
        Clic(P, 45, 50)
        Clic(P, 45, 50)
        T = Dernier(Of Droite)()
        Assert.Equal(15, DistPD(C2.Centre.Coor, T), 0.001)
        Assert.Equal(9, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub DesCerclesParCentreEtPointCentreEtRayonConcentriqueEtTroisPoints()
        Dim P As Planche = NouvellePlanche()
        Outil(P.MnuCercleCentrePoint)
        Clic(P, 0, 0)
        Clic(P, 30, 0)
        Dim C As Cercle = Dernier(Of Cercle)()
        EstEn(P, 0, 0, C.Centre.Coor)
        Assert.Equal(30, C.Rayon, 2 / P.Dessin1.RapportGlobal)

        AuxDialogues(Taper(Of EditeurLongueur)(15))
        Outil(P.MnuCercleCentreRayon)
        Clic(P, 80, 40)
        C = Dernier(Of Cercle)()
        EstEn(P, 80, 40, C.Centre.Coor)
        Assert.Equal(15, C.Rayon)

        Outil(P.MnuCercleConcentrique)
        Clic(P, 95, 40)
        Clic(P, 80, 75)
        C = Dernier(Of Cercle)()
        EstEn(P, 80, 40, C.Centre.Coor)
        Assert.Equal(35, C.Rayon, 2 / P.Dessin1.RapportGlobal)

        Outil(P.MnuCercle3Points)
        Clic(P, -80, -60)
        Clic(P, -40, -60)
        Clic(P, -60, -40)
        C = Dernier(Of Cercle)()
        EstEn(P, -60, -60, C.Centre.Coor)
        Assert.True(C.Visible)
        Assert.Equal(4, Géométrie.Count)
        'Trois points alignés : le programme le dit et n'ajoute rien.
        Assert.Single(Titres(Sub()
                                 Clic(P, -80, 80)
                                 Clic(P, -60, 80)
                                 Clic(P, -40, 80)
                             End Sub, DialogResult.OK))
        Assert.Equal(4, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub DesCerclesTangentsATroisDroitesEtADeuxEléments()
        Dim P As Planche = NouvellePlanche()
        'Le triangle rectangle (0,0) (60,0) (0,80) : son cercle inscrit a pour centre (20,20) et rayon 20.
        Ligne(P, -100, 0, 80, 0)
        Ligne(P, 0, -20, 0, 100)
        Ligne(P, 75, -20, -15, 100)
        Outil(P.MnuCercleTangent3droites)
        Assert.Equal("Cercle tangent 3 Droites", Mode)
        Clic(P, 30, 0)
        Clic(P, 0, 40)
        Clic(P, 30, 40)
        Dim C As Cercle = Dernier(Of Cercle)()
        EstEn(P, 20, 20, C.Centre.Coor)
        Assert.Equal(20, C.Rayon, 0.001)

        'Deux droites et un rayon : le cercle dans l'angle des clics.
        AuxDialogues(Taper(Of EditeurLongueur)(5))
        Outil(P.MnuCercleTangent)
        Clic(P, -10, 0)
        Clic(P, 0, -10)
        C = Dernier(Of Cercle)()
        EstEn(P, -5, -5, C.Centre.Coor)
        Assert.Equal(5, C.Rayon, 0.001)
        'Une droite et un cercle : le cercle de rayon 10 touche les deux.
        Dim Rd As Cercle = Rond(P, -60, 30, 15)
        AuxDialogues(Taper(Of EditeurLongueur)(10))
        Clic(P, -60, 0)
        Clic(P, -60, 15)
        C = Dernier(Of Cercle)()
        Assert.Equal(10, C.Rayon, 0.001)
        Assert.Equal(25, DistPP(C.Centre.Coor, Rd.Centre.Coor), 0.001)
        Assert.Equal(10, Déplace(C.Centre.Coor, P.Dessin1.Matrice).Y, 0.001)
        'Un point, pris pour centre, puis la droite qui donne le rayon.
        Pointé(P, 50, -60)
        Clic(P, 50, -60)
        Clic(P, 40, 0)
        C = Dernier(Of Cercle)()
        EstEn(P, 50, -60, C.Centre.Coor)
        Assert.Equal(60, C.Rayon, 0.001)
        Assert.Equal(9, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub DesCourbesParPointsFiniesParEntréeEtUneCourbeParallèle()
        Dim P As Planche = NouvellePlanche()
        Outil(P.MnuCourbeBézier)
        Clic(P, -60, -40) : Clic(P, -30, 20) : Clic(P, 0, -40)
        Assert.Equal(0, Géométrie.Count)
        Touche(P, Keys.Enter)
        Dim B As Bézier = Dernier(Of Bézier)()
        Assert.Equal(3, B.Réseau.Count)
        Assert.True(B.Visible)
        EstEn(P, -30, 20, B.Réseau(2))

        Outil(P.MnuCourbeJaltaRio)
        Clic(P, 20, 0) : Clic(P, 50, 40) : Clic(P, 80, 0)
        Touche(P, Keys.Enter)
        Dim Crb As CourbeLT = Dernier(Of CourbeLT)()
        Assert.Equal(3, Crb.Lieu.Count)
        Assert.True(Crb.Visible)
        EstEn(P, 50, 40, Crb.Lieu(2))
        Assert.Equal(2, Géométrie.Count)
        'La courbe suivante repart de rien.
        Clic(P, 20, -60) : Clic(P, 80, -60)
        Touche(P, Keys.Enter)
        Assert.Equal(2, Dernier(Of CourbeLT).Lieu.Count)

        'La parallèle : la courbe, puis le côté ; la distance vient de l'éditeur.
        AuxDialogues(Taper(Of EditeurLongueur)(6))
        Outil(P.MnuCourbeParallèle)
        Clic(P, 50, 40)
        Clic(P, 50, 20)
        Dim Par As CourbeLT = Dernier(Of CourbeLT)()
        Assert.True(Par.Visible)
        For Each Pt As Coordonnées In Par.Lieu
            Assert.Equal(6, DistPtElément(Pt, Crb), 0.3)
        Next
        Assert.True(DistPtElément(PointEn(P, 50, 20), Par) < DistPtElément(PointEn(P, 50, 60), Par))
        Assert.Equal(4, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub AucunCercleTangentDUnRayonTropPetit()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, 30, -50, 30, 50)
        Rond(P, -40, -20, 20)
        AuxDialogues(Taper(Of EditeurLongueur)(10), Fermer(DialogResult.OK))
        Outil(P.MnuCercleTangent)
        Clic(P, 30, 0)
        Clic(P, -20, -20)
        Assert.Equal(2, Géométrie.Count)
    End Sub

End Class
