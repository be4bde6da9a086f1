Option Strict Off

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'Le module de géométrie tel que le programme l'appelle.
Public Class GeometrieTests

    ''' <summary>
    ''' Projection matrix shared by the tests below. The expected values show that Déplace treats a
    ''' point as a row vector multiplied by this matrix. For example, (1,2,3) gives 1·(1,0,0) +
    ''' 2·(0,0,-1) + 3·(0,1,0) = (1,3,-2).
    ''' </summary>
    Private Shared ReadOnly VueFace(,) As Double = {{1, 0, 0}, {0, 0, -1}, {0, 1, 0}}

    ''' <summary>
    ''' Because it is a class member, this overload takes precedence inside this class over the
    ''' module's Egal. It demands each coordinate equal to 9 decimals, not the module's pixel-sized
    ''' distance tolerance.
    ''' </summary>
    Private Shared Sub Egal(ByVal Attendu As Coordonnées, ByVal Obtenu As Coordonnées)
        Assert.Equal(Attendu.X, Obtenu.X, 9)
        Assert.Equal(Attendu.Y, Obtenu.Y, 9)
        Assert.Equal(Attendu.Z, Obtenu.Z, 9)
    End Sub

    <Fact>
    Public Sub DéplaceEtReplaceSurLaVueDeFace()
        Egal(New Coordonnées(1, 3, -2), Déplace(New Coordonnées(1, 2, 3), VueFace))
        ' Replace undoes Déplace. With a vector, Déplace adds it after the matrix, so (1,3,-2) +
        ' (10,20,30) = (11,23,28), and Replace takes it back to (1,2,3).
        Egal(New Coordonnées(1, 2, 3), Replace(New Coordonnées(1, 3, -2), VueFace))
        Dim V As New Vecteur(10, 20, 30)
        Egal(New Coordonnées(11, 23, 28), Déplace(New Coordonnées(1, 2, 3), VueFace, V))
        Egal(New Coordonnées(1, 2, 3), Replace(New Coordonnées(11, 23, 28), VueFace, V))
    End Sub

    <Fact>
    Public Sub UneRotationTourneDansLeSensDirect()
        ' The axis runs parallel to Z through x = 1. Turning (2,0,0), which is 1 from the axis, by
        ' a quarter turn in the direct sense seen from +Z lands on (1,1,0).
        Dim Axe As New Droite(0, 1)
        Axe.Pt0 = New Coordonnées(1, 0, 0)
        Axe.Pt1 = New Coordonnées(1, 0, 1)
        Dim Dep As New Déplacement(Axe, Math.PI / 2)
        Egal(New Coordonnées(1, 1, 0), Déplace(New Coordonnées(2, 0, 0), Dep.Matrice, Dep.Vecteur))
        Axe.Pt0 = New Coordonnées(0, 0, 0)
        Axe.Pt1 = New Coordonnées(1, 1, 1)
        ' A third of a turn about the (1,1,1) diagonal permutes the axes, so (1,0,0) must go to
        ' (0,1,0).
        Dep = New Déplacement(Axe, 2 * Math.PI / 3)
        Egal(New Coordonnées(0, 1, 0), Déplace(New Coordonnées(1, 0, 0), Dep.Matrice, Dep.Vecteur))
    End Sub

    <Fact>
    Public Sub MonterUnCercleDonneLesPointsDéplacés()
        Dim Axe As New Droite(0, 1)
        Axe.Pt1 = New Coordonnées(0, 0, 1)
        Dim C As New Cercle(Axe, New Point3D(5, 0, 0))
        Dim Original As Coordonnées = C.PointAlpha(0)
        Dim M As Cercle = Monter(C, VueFace)
        ' The raised circle's points must be the original's points moved by VueFace. The next line
        ' also pins the moved first point in absolute terms.
        Egal(Déplace(Original, VueFace), M.PointAlpha(0))
        Egal(New Coordonnées(0, 0, -5), M.PointAlpha(0))
        ' The loop samples every ninth point of the 1-based Collection rather than all of them.
        For i As Integer = 1 To C.Points.Count Step 9
            Egal(Déplace(C.Points(i), VueFace), M.Points(i))
        Next
        'L'original garde ses points.
        Egal(Original, C.Points(1))
    End Sub

    <Fact>
    Public Sub UnCercleDAxeNégatifEstValide()
        Dim Axe As New Droite(0, 1)
        Axe.Pt1 = New Coordonnées(-1, 0, 0)
        ' The axis points toward -X, and the radius comes from the distance of (0,3,0). Every
        ' generated point must lie 3 from the origin.
        Dim C As New Cercle(Axe, New Point3D(0, 3, 0))
        Assert.Equal(3, C.Rayon, 9)
        For Each P As Coordonnées In C.Points
            Assert.Equal(3, DistPP(P, New Coordonnées(0, 0, 0)), 6)
        Next
    End Sub

    <Fact>
    Public Sub DistDDDesDroitesParallèlesRendLaSentinelle()
        Dim D1 As New Droite(0, 1), D2 As New Droite(0, 1), I As Coordonnées
        D1.Pt1 = New Coordonnées(2, 0, 0)
        D2.Pt0 = New Coordonnées(0, 1, 0)
        D2.Pt1 = New Coordonnées(2, 1, 0)
        Assert.Equal(1000000, DistDD(D1, D2, False, I))
        D2.Pt0 = New Coordonnées(1, -1, 1)
        D2.Pt1 = New Coordonnées(1, 1, 1)
        Assert.Equal(1, DistDD(D1, D2, False, I), 9)
        Egal(New Coordonnées(1, 0, 0), I)
    End Sub

    <Fact>
    Public Sub UnCercleEtUneCourbeNeSeCoupentQuOùIlsSeCroisent()
        Dim Axe As New Droite(0, 1)
        Axe.Pt1 = New Coordonnées(0, 0, 1)
        Dim C As New Cercle(Axe, New Point3D(5, 0, 0))
        Dim Crb As New CourbeLT
        Crb.Points = New Collection From {New Coordonnées(-10, 6, 0), New Coordonnées(10, 6, 0)}
        'La courbe passe à côté du cercle : le point visé revient, pas le point le plus proche du centre.
        Egal(New Coordonnées(3, 7, 0), IntersectCercleCourbeLT(C, Crb, New Coordonnées(3, 7, 0)))
        'Le segment ne coupe le cercle qu'une fois, loin du point visé.
        Crb.Points = New Collection From {New Coordonnées(0, 0, 0), New Coordonnées(10, 0, 0)}
        ' The aim (-6,0,0) is nearest to (-5,0,0), but that point is off the segment. The only
        ' crossing, (5,0,0), is returned.
        Egal(New Coordonnées(5, 0, 0), IntersectCercleCourbeLT(C, Crb, New Coordonnées(-6, 0, 0)))
    End Sub

    <Fact>
    Public Sub UneBézierBornéeSArrêteÀU1()
        Dim B As New Bézier(0, 0.5)
        B.Réseau.Add(New Coordonnées(0, 0, 0))
        B.Réseau.Add(New Coordonnées(10, 10, 0))
        B.Réseau.Add(New Coordonnées(20, 0, 0))
        ' Lieu is read only after Valider.
        B.Valider()
        ' The last point of Lieu is the quadratic Bézier at u = 0.5: 0.25·(0,0,0) + 0.5·(10,10,0)
        ' + 0.25·(20,0,0) = (10,5,0).
        Egal(New Coordonnées(10, 5, 0), B.Lieu(B.Lieu.Count))
    End Sub

End Class
