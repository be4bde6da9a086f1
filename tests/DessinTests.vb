Option Strict Off

'Les contrôles de dessin : la planche 2D (Dessin) et les vues 3D (Vue).
Public Class DessinTests

    Private Shared Function NouvellePlanche() As Planche
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Application.DoEvents()
        Return Filles(Of Planche)(Fm)(0)
    End Function

    'Le point de l'espace qui est en (H, V) sur la planche.
    Private Shared Function Espace(ByVal P As Planche, ByVal H As Double, ByVal V As Double) As Coordonnées
        Return Replace(New Coordonnées(H, V, P.Dessin1.Profondeur), P.Dessin1.Matrice)
    End Function

    'Le pixel où la planche dessine un point de l'espace.
    Private Shared Function Pixel(ByVal P As Planche, ByVal C As Coordonnées) As Point
        Dim D As Dessin = P.Dessin1
        Dim F As Coordonnées = Déplace(C, D.Matrice)
        Return New Point(CInt(F.X * D.RapportGlobal + D.H0 + D.dH), CInt(D.V0 - (F.Y * D.RapportGlobal + D.dV)))
    End Function

    Private Shared Function TracéPrès(ByVal B As Bitmap, ByVal Pt As Point) As Boolean
        For I As Integer = -1 To 1
            For J As Integer = -1 To 1
                If B.GetPixel(Pt.X + I, Pt.Y + J).ToArgb <> CouleurPapier.ToArgb Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub UnePlancheDessineChaqueSorteDElément()
        Dim P As Planche = NouvellePlanche()
        Dim Tg As String = CStr(P.Tag)
        Dim Axe As New Droite(0, 1)
        Axe.Pt0 = Espace(P, 0, 0)
        Axe.Pt1 = Replace(New Coordonnées(0, 0, P.Dessin1.Profondeur + 1), P.Dessin1.Matrice)
        Dim C As New Cercle(Axe, New Point3D(Espace(P, 30, 0)))
        Dim Points As New Collection
        Points.Add(Espace(P, -60, -40)) : Points.Add(Espace(P, 0, -70)) : Points.Add(Espace(P, 60, -40))
        Dim Crb As New CourbeLT(Points) With {.Visible = True}
        Dim Bzr As New Bézier(Points) With {.Visible = True}
        Dim D As New Droite(0, 1)
        D.Pt0 = Espace(P, -80, 50) : D.Pt1 = Espace(P, 80, 50)
        Dim Ct As New Cote With {.Type = 11, .PointA = New Point3D(-80, 50, 0), .PointB = New Point3D(80, 50, 0),
                                 .PointCote = New Point3D(0, 60, 0), .PointTexte = New Point3D(0, 60, 0),
                                 .Valeur = 160, .Format = "0", .Couleur = Color.Blue, .Visible = True, .Tag = Tg}
        Dim Contour As New Collection
        Contour.Add(New Point3D(-90, -90, 0)) : Contour.Add(New Point3D(-70, -90, 0)) : Contour.Add(New Point3D(-70, -70, 0))
        Dim Sym As New Symbole With {.Nom = "S", .Géométrie = New Collection, .Ecritures = New Collection, .Visible = True, .Tag = Tg}
        Sym.Géométrie.Add(D)
        For Each E As Object In New Object() {New Point3D(Espace(P, 10, 10)), D, C, Bzr, Crb, Ct,
                New Texte(New Coordonnées(50, 80, 0), "Plan", Color.Black, True, Tg, Police, 0),
                New Zone(Contour, Color.Green, True, 100, Tg), Sym}
            Géométrie.Add(E)
        Next
        P.Dessin1.Refresh()
        Assert.Equal(Géométrie.Count, P.Dessin1.Dans.Count)
        Using B As New Bitmap(P.Dessin1.Width, P.Dessin1.Height)
            P.Dessin1.PictureBox1.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
            Assert.True(TracéPrès(B, Pixel(P, C.Points(10))))
            Assert.True(TracéPrès(B, Pixel(P, Crb.Points(Crb.Points.Count \ 3))))
        End Using
    End Sub

    <Fact>
    Public Sub UnClicDonneLePointDeLEspaceDuPixel()
        Dim P As Planche = NouvellePlanche()
        Dim Reçu As Coordonnées, HV As PointF
        AddHandler P.Dessin1.Cliqué, Sub(X, Y, Z, H, V)
                                         Reçu = New Coordonnées(X, Y, Z)
                                         HV = New PointF(H, V)
                                     End Sub
        Cliquer(P.Dessin1.PictureBox1, 300, 200)
        Dim D As Dessin = P.Dessin1
        Assert.Equal((300 - D.H0 - D.dH) / D.RapportGlobal, HV.X, 3)
        Dim F As Coordonnées = Déplace(Reçu, D.Matrice)
        Assert.Equal(CDbl(HV.X), F.X, 3)
        Assert.Equal(CDbl(HV.Y), F.Y, 3)
        Assert.Equal(D.Profondeur, F.Z, 6)
        Assert.Equal(New Point(300, 200), Pixel(P, Reçu))
    End Sub

    <Fact>
    Public Sub LesVues3DDessinentCerclePlanEtSurfaces()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreEspace3D.PerformClick()
        Application.DoEvents()
        Dim Q As QuatreVues = Filles(Of QuatreVues)(Fm)(0)
        Dim Axe As New Droite(0, 1)
        Axe.Pt1 = New Coordonnées(0, 1, 0)
        Dim G1 As New Droite(0, 1), G2 As New Droite(0, 1)
        G1.Pt0 = New Coordonnées(-40, 0, -40) : G1.Pt1 = New Coordonnées(40, 0, -40)
        G2.Pt0 = New Coordonnées(-40, 30, 40) : G2.Pt1 = New Coordonnées(40, 30, 40)
        Dim Gén As New Collection
        Gén.Add(G1) : Gén.Add(G2)
        Dim S As New Surface(Gén) With {.Visible = True}
        S.Valider()
        Dim R1 As New Collection, R2 As New Collection
        R1.Add(New Coordonnées(-50, -20, 60)) : R1.Add(New Coordonnées(0, -20, 80)) : R1.Add(New Coordonnées(50, -20, 60))
        R2.Add(New Coordonnées(-50, 20, 70)) : R2.Add(New Coordonnées(0, 20, 90)) : R2.Add(New Coordonnées(50, 20, 70))
        Dim Rs As New Collection
        Rs.Add(R1) : Rs.Add(R2)
        Dim SB As New SurfaceBézier(Rs) With {.Visible = True}
        SB.Valider()
        Dim Avant As Integer = PixelsTracés(Q.VueF.PictureBox1, CouleurPapier)
        For Each E As Object In New Object() {New Cercle(Axe, New Point3D(25, 0, 0)), New Plan(New Coordonnées(0, 0, 0), New Vecteur(0, 1, 0)), S, SB}
            Géométrie.Add(E)
            Q.Refresh()
            Dim Après As Integer = PixelsTracés(Q.VueF.PictureBox1, CouleurPapier)
            Assert.True(Après > Avant, E.GetType.Name & " n'est pas dessiné")
            Avant = Après
        Next
    End Sub

End Class
