Option Strict Off

'Les contrôles de dessin : la planche 2D (Dessin) et les vues 3D (Vue).
Public Class DessinTests

    ''' <summary>
    ''' True if any pixel in the 3×3 square centred on Pt differs from the paper colour, which
    ''' absorbs a pixel of rounding; Pt must be at least one pixel inside the bitmap or GetPixel
    ''' throws.
    ''' </summary>
    Private Shared Function TracéPrès(ByVal B As Bitmap, ByVal Pt As Point) As Boolean
        For I As Integer = -1 To 1
            For J As Integer = -1 To 1
                If B.GetPixel(Pt.X + I, Pt.Y + J).ToArgb <> CouleurPapier.ToArgb Then Return True
            Next
        Next
        Return False
    End Function

    'Ce que l'écran montre d'un contrôle, une fois les messages en attente traités.
    Private Shared Function ÀLÉcran(ByVal C As Control) As Bitmap
        ' CopyFromScreen reads what was actually painted, unlike DrawToBitmap which repaints, so a
        ' stale image is caught; the control must be shown and uncovered.
        Application.DoEvents()
        ÀLÉcran = New Bitmap(C.Width, C.Height)
        Using G As Graphics = Graphics.FromImage(ÀLÉcran)
            G.CopyFromScreen(C.PointToScreen(Point.Empty), Point.Empty, C.Size)
        End Using
    End Function

    <Fact>
    Public Sub UneDroiteSeMontreDèsSonClicEtDisparaîtDèsQuElleEstEffacée()
        Dim P As Planche = NouvellePlanche()
        Bouton(P, "DROITE")
        Clic(P, -40, 20) : Clic(P, 40, 20)
        ' The line runs from x = -40 to 40 at y = 20, so its middle (0, 20) must be drawn right
        ' after the second click.
        Assert.True(TracéPrès(ÀLÉcran(P.Dessin1.PictureBox1), Pixel(P, 0, 20)))
        Outil(P.MnuAffichageEffacer)
        ' Clicking the line with the erase tool must clear it from the screen without any refresh
        ' from the test.
        Clic(P, 0, 20)
        Assert.False(TracéPrès(ÀLÉcran(P.Dessin1.PictureBox1), Pixel(P, 0, 20)))
    End Sub

    <Fact>
    Public Sub UneDroiteEffacéeDisparaîtAussitôtDesVues3D()
        Dim Q As QuatreVues = Espace3D()
        Ajouter(Segment(-40, 0, -40, 40, 0, 40))
        Outil(Q.MnuAffichageEffacer)
        'Loin des lignes de rappel que le clic trace.
        Dim Px As Point = Pixel(Q.VueF, New Coordonnées(-20, 0, -20))
        Assert.True(TracéPrès(ÀLÉcran(Q.VueF.PictureBox1), Px))
        Viser(Q.VueF, 20, 0, 20)
        ' Géométrie(1) is the segment, since the collection is 1-based.
        Assert.False(Géométrie(1).Visible)
        Assert.False(TracéPrès(ÀLÉcran(Q.VueF.PictureBox1), Px))
    End Sub

    <Fact>
    Public Sub UnePlancheDessineChaqueSorteDElément()
        Dim P As Planche = NouvellePlanche()
        Dim Tg As String = CStr(P.Tag)
        Dim Axe As New Droite(0, 1)
        Axe.Pt0 = PointEn(P, 0, 0)
        Axe.Pt1 = Replace(New Coordonnées(0, 0, P.Dessin1.Profondeur + 1), P.Dessin1.Matrice)
        Dim C As New Cercle(Axe, New Point3D(PointEn(P, 30, 0)))
        Dim Points As New Collection
        Points.Add(PointEn(P, -60, -40)) : Points.Add(PointEn(P, 0, -70)) : Points.Add(PointEn(P, 60, -40))
        Dim Crb As New CourbeLT(Points) With {.Visible = True}
        Dim Bzr As New Bézier(Points) With {.Visible = True}
        Dim D As New Droite(0, 1)
        D.Pt0 = PointEn(P, -80, 50) : D.Pt1 = PointEn(P, 80, 50)
        Dim Ct As New Cote With {.Type = 11, .PointA = New Point3D(-80, 50, 0), .PointB = New Point3D(80, 50, 0),
                                 .PointCote = New Point3D(0, 60, 0), .PointTexte = New Point3D(0, 60, 0),
                                 .Valeur = 160, .Format = "0", .Couleur = Color.Blue, .Visible = True, .Tag = Tg}
        Dim Contour As New Collection
        Contour.Add(New Point3D(-90, -90, 0)) : Contour.Add(New Point3D(-70, -90, 0)) : Contour.Add(New Point3D(-70, -70, 0))
        Dim Sym As New Symbole With {.Nom = "S", .Géométrie = New Collection, .Ecritures = New Collection, .Visible = True, .Tag = Tg}
        Sym.Géométrie.Add(D)
        ' Every kind is added before a single Refresh, so the drawing takes them all in in one
        ' pass.
        For Each E As Object In New Object() {New Point3D(PointEn(P, 10, 10)), D, C, Bzr, Crb, Ct,
                New Texte(New Coordonnées(50, 80, 0), "Plan", Color.Black, True, Tg, Police, 0),
                New Zone(Contour, Color.Green, True, 100, Tg), Sym}
            Géométrie.Add(E)
        Next
        P.Dessin1.Refresh()
        ' Each element of Géométrie must be in the drawing's Dans list, none skipped.
        Assert.Equal(Géométrie.Count, P.Dessin1.Dans.Count)
        Using B As New Bitmap(P.Dessin1.Width, P.Dessin1.Height)
            P.Dessin1.PictureBox1.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
            ' A point of the circle and one a third of the way along the curve must show as traced
            ' pixels.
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
        ' With H0 + dH = 100 and RapportGlobal = 2, a click at x = 300 gives H = 100: the pixel
        ' offset from the origin divided by the scale.
        Cliquer(P.Dessin1.PictureBox1, 300, 200)
        Dim D As Dessin = P.Dessin1
        Assert.Equal((300 - D.H0 - D.dH) / D.RapportGlobal, HV.X, 3)
        ' Déplace with the drawing's Matrice brings the 3D point back into sheet axes, where X and
        ' Y equal H and V and Z is the sheet's depth Profondeur.
        Dim F As Coordonnées = Déplace(Reçu, D.Matrice)
        Assert.Equal(CDbl(HV.X), F.X, 3)
        Assert.Equal(CDbl(HV.Y), F.Y, 3)
        Assert.Equal(D.Profondeur, F.Z, 6)
        ' Pixel must turn the received point back into the clicked pixel exactly.
        Assert.Equal(New Point(300, 200), Pixel(P, Reçu))
    End Sub

    <Fact>
    Public Sub LesVues3DDessinentCerclePlanEtSurfaces()
        Dim Q As QuatreVues = Espace3D()
        Dim S As New Surface(New Collection From {Segment(-40, 0, -40, 40, 0, -40), Segment(-40, 30, 40, 40, 30, 40)}) With {.Visible = True}
        S.Valider()
        Dim SB As New SurfaceBézier(New Collection From {Points(-50, -20, 60, 0, -20, 80, 50, -20, 60), Points(-50, 20, 70, 0, 20, 90, 50, 20, 70)}) With {.Visible = True}
        SB.Valider()
        ' The count is taken before anything is added, so the first element is compared with the
        ' empty view.
        Dim Avant As Integer = PixelsTracés(Q.VueF.PictureBox1, CouleurPapier)
        For Each E As Object In New Object() {New Cercle(Segment(0, 0, 0, 0, 1, 0), New Point3D(25, 0, 0)), New Plan(New Coordonnées(0, 0, 0), New Vecteur(0, 1, 0)), S, SB}
            Géométrie.Add(E)
            Q.Refresh()
            Dim Après As Integer = PixelsTracés(Q.VueF.PictureBox1, CouleurPapier)
            ' Each element must add painted pixels beyond the previous total; the message names
            ' the type that draws nothing.
            Assert.True(Après > Avant, E.GetType.Name & " n'est pas dessiné")
            Avant = Après
        Next
    End Sub

End Class
