Partial Module ModuleGéométrie

#Region "Structures"

    <Serializable()> Structure Coordonnées
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
        Public Sub New(ByVal abscisse As Double, ByVal Ordonnée As Double, ByVal Cote As Double)
            X = abscisse
            Y = Ordonnée
            Z = Cote
        End Sub
    End Structure
    <Serializable()> Partial Structure Point3D
        Dim Coor As Coordonnées
        Dim Couleur As System.Drawing.Color
        Dim Style As Single()
        Dim Visible As Boolean

        Dim Lien As Int64
    End Structure

#End Region '************************************************************

#Region "Intes----------------------------------------------------------"
    '                   =================================================
    Public Function IntersectCercleBézier(ByVal Crcl As Cercle, ByVal Bzr As Bézier, ByVal où As Coordonnées) As Coordonnées  ' Intersection du cercle et d'une courbe de bézier
        Dim Ecart As Double
        Dim prec As Double = 1000000
        Dim pintr, point As Coordonnées
        Dim drt As New Droite(0, 1)
        point = où
        Dim i As Integer
        ' Lieu is read as a 1-based collection, and each pass uses the segment from point i to
        ' point i+1.
        For i = 1 To Bzr.Lieu.Count - 1
            drt.Pt0 = CType(Bzr.Lieu.Item(i), Coordonnées)
            drt.Pt1 = CType(Bzr.Lieu.Item(i + 1), Coordonnées)
            pintr = IntersectDroiteCercle(drt, Crcl, où)
            Dim u As Double = drt.Upoint(pintr)
            ' Only crossings inside the current segment count, and the one nearest où is kept.
            ' With no crossing, où itself is returned.
            If u >= 0 And u <= 1 Then
                Ecart = DistPP(où, pintr)
                If Ecart < prec Then
                    prec = Ecart
                    point = pintr
                End If
            End If
        Next
        Return point
    End Function
    Public Function DroitePara(ByVal Drt As Droite, ByVal Pt As Point3D, Optional ByVal Distance As Double = 0) As Droite ' Recherche de la droite // à Droite et passant par le point Pt
        Dim coor1, coor2 As Coordonnées
        If Distance = 0 Then
            Dim Vect1 As New Vecteur(Drt.Pt0, Pt.Coor)
            Dim Vect2 As New Vecteur(Drt.Pt1, Pt.Coor)
            ' Adding the mean of both vectors moves the line so its midpoint lands on Pt. Example:
            ' Pt0 (0,0,0), Pt1 (2,0,0) and Pt (1,3,0) give the line from (0,3,0) to (2,3,0).
            coor1 = New Coordonnées(Drt.Pt0.X + (Vect1.X + Vect2.X) / 2, Drt.Pt0.Y + (Vect1.Y + Vect2.Y) / 2, Drt.Pt0.Z + (Vect1.Z + Vect2.Z) / 2)
            coor2 = New Coordonnées(Drt.Pt1.X + (Vect1.X + Vect2.X) / 2, Drt.Pt1.Y + (Vect1.Y + Vect2.Y) / 2, Drt.Pt1.Z + (Vect1.Z + Vect2.Z) / 2)
        Else
            Dim projection As New Point3D(Drt.Pt(Drt.Upoint(Pt.Coor)))
            ' Offset direction runs from Pt's foot on the line toward Pt, scaled to Distance.
            Dim Vect As New Vecteur(projection, Pt)
            Vect.Longueur = Distance
            coor1 = New Coordonnées(Drt.Pt0.X + Vect.X, Drt.Pt0.Y + Vect.Y, Drt.Pt0.Z + Vect.Z)
            coor2 = New Coordonnées(Drt.Pt1.X + Vect.X, Drt.Pt1.Y + Vect.Y, Drt.Pt1.Z + Vect.Z)
        End If
        Return New Droite(0, 1) With {.Pt0 = coor1, .Pt1 = coor2}
    End Function
    Public Function EditerPositionNumériqueSurCercle(ByVal Crcl As Cercle, ByRef Coor As Coordonnées, ByVal Feuille As Object) As DialogResult
        EditerPositionNumériqueSurCercle = DialogResult.Cancel
        Dim locAngle As Double = Crcl.Alpha(Coor)
        Dim Cercle As New Cercle(Crcl.Alpha0, locAngle)
        Cercle.Matrice = Crcl.Matrice
        Cercle.Vecteur = Crcl.Vecteur
        Cercle.Rayon = Crcl.Rayon
        Cercle.Visible = True
        Cercle.Valider(36)
        Feuille.Voir(Cercle)
        Feuille.Refresh()
        Dim édit As New EditeurAngle
        édit.Aide("Point pointage (3D)")
        édit.Text = "Position sur le cercle"
        édit.Nombre = Math.Abs(locAngle - Crcl.Alpha0)
        édit.BoutonAnnuler.Text = "Inverser"
        Dim sens As Integer = Math.Sign(locAngle - Crcl.Alpha0)
        If édit.ShowDialog = DialogResult.OK Then
            Coor = Crcl.PointAlpha(sens * édit.Nombre + Crcl.Alpha0)
        Else
            Cercle = New Cercle(Crcl.Alpha1, locAngle)
            Cercle.Matrice = Crcl.Matrice
            Cercle.Vecteur = Crcl.Vecteur
            Cercle.Rayon = Crcl.Rayon
            Cercle.Visible = True
            Cercle.Valider(36)
            ' Drops the last selected entry before the other reference arc is shown.
            EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
            Feuille.Voir(Cercle)
            édit.BoutonAnnuler.Text = "Annuler"
            édit.Nombre = Math.Abs(locAngle - Crcl.Alpha1)
            sens = Math.Sign(locAngle - Crcl.Alpha1)
            If édit.ShowDialog = DialogResult.OK Then
                Coor = Crcl.PointAlpha(sens * édit.Nombre + Crcl.Alpha1)
            Else
                EntitésSélectionnées = New Collection
                Feuille.Refresh()
                Exit Function
            End If
        End If
        édit.Dispose()
        EditerPositionNumériqueSurCercle = DialogResult.OK
    End Function
    Public Function EditerPositionNumériqueSurDroite(ByVal Drt As Droite, ByRef Coor As Coordonnées, ByVal Feuille As Object) As DialogResult
        EditerPositionNumériqueSurDroite = DialogResult.Cancel
        Dim NvlDrt As Droite
        Dim édit As New EditeurLongueur
        édit.Aide("Point pointage (3D)")
        ' The nearer end becomes the reference, and the typed length is measured from it.
        If DistPP(Coor, Drt.Origine.Coor) < DistPP(Coor, Drt.Extrémité.Coor) Then
            NvlDrt = New Droite(0, 1)
            NvlDrt.Pt0 = Drt.Origine.Coor
            NvlDrt.Pt1 = Coor
            Feuille.Voir(NvlDrt)
            édit.Text = "Position du point sur la droite"
            édit.Nombre = DistPP(Coor, Drt.Origine.Coor)
            édit.BoutonAnnuler.Text = "Inverser"
            If édit.ShowDialog = DialogResult.OK Then
                Dim L As Double = édit.Nombre
                ' The point moves L along the line. Example: ends (0,0,0) and (10,0,0) with L 4
                ' give (4,0,0). L is not clamped, so values above Longueur land past the far end.
                Coor.X = Drt.Origine.X + (Drt.Extrémité.X - Drt.Origine.X) * L / Drt.Longueur
                Coor.Y = Drt.Origine.Y + (Drt.Extrémité.Y - Drt.Origine.Y) * L / Drt.Longueur
                Coor.Z = Drt.Origine.Z + (Drt.Extrémité.Z - Drt.Origine.Z) * L / Drt.Longueur
            Else
                NvlDrt = New Droite(0, 1)
                NvlDrt.Pt0 = Drt.Extrémité.Coor
                NvlDrt.Pt1 = Coor
                EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
                Feuille.Voir(NvlDrt)
                édit.BoutonAnnuler.Text = "Annuler"
                édit.Nombre = DistPP(Coor, Drt.Extrémité.Coor)
                If édit.ShowDialog = DialogResult.OK Then
                    Dim L As Double = édit.Nombre
                    Coor.X = Drt.Extrémité.X + (Drt.Origine.X - Drt.Extrémité.X) * L / Drt.Longueur
                    Coor.Y = Drt.Extrémité.Y + (Drt.Origine.Y - Drt.Extrémité.Y) * L / Drt.Longueur
                    Coor.Z = Drt.Extrémité.Z + (Drt.Origine.Z - Drt.Extrémité.Z) * L / Drt.Longueur
                Else
                    EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
                    Feuille.Refresh()
                    Exit Function
                End If
            End If
        Else
            NvlDrt = New Droite(0, 1)
            NvlDrt.Pt0 = Drt.Extrémité.Coor
            NvlDrt.Pt1 = Coor
            Feuille.Voir(NvlDrt)
            édit.Text = "Position du point sur la droite"
            édit.Nombre = DistPP(Coor, Drt.Extrémité.Coor)
            édit.BoutonAnnuler.Text = "Inverser"
            If édit.ShowDialog = DialogResult.OK Then
                Dim L As Double = édit.Nombre
                Coor.X = Drt.Extrémité.X + (Drt.Origine.X - Drt.Extrémité.X) * L / Drt.Longueur
                Coor.Y = Drt.Extrémité.Y + (Drt.Origine.Y - Drt.Extrémité.Y) * L / Drt.Longueur
                Coor.Z = Drt.Extrémité.Z + (Drt.Origine.Z - Drt.Extrémité.Z) * L / Drt.Longueur
            Else
                NvlDrt = New Droite(0, 1)
                NvlDrt.Pt0 = Drt.Origine.Coor
                NvlDrt.Pt1 = Coor
                EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
                Feuille.Voir(NvlDrt)
                édit.BoutonAnnuler.Text = "Annuler"
                édit.Nombre = DistPP(Coor, Drt.Origine.Coor)
                If édit.ShowDialog = DialogResult.OK Then
                    Dim L As Double = édit.Nombre
                    Coor.X = Drt.Origine.X + (Drt.Extrémité.X - Drt.Origine.X) * L / Drt.Longueur
                    Coor.Y = Drt.Origine.Y + (Drt.Extrémité.Y - Drt.Origine.Y) * L / Drt.Longueur
                    Coor.Z = Drt.Origine.Z + (Drt.Extrémité.Z - Drt.Origine.Z) * L / Drt.Longueur
                Else
                    EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
                    Feuille.Refresh()
                    Exit Function
                End If
            End If
        End If
        édit.Dispose()
        EditerPositionNumériqueSurDroite = DialogResult.OK
    End Function
    Public Function DrtTang2Crcl(ByVal Point1 As Coordonnées, ByVal point2 As Coordonnées, ByVal Crcl1 As Cercle, ByVal Crcl2 As Cercle, ByVal Dess1 As Dessin) As Droite  ' Droite tangente commune aux 2 cercles
        ' Work is done in the drawing's frame from Dess1.Matrice. The result goes back through
        ' Démonter. Coordonnées is a structure, so overwriting these ByVal parameters leaves the
        ' caller's values unchanged.
        Point1 = Déplace(Point1, Dess1.Matrice, Nothing)
        point2 = Déplace(point2, Dess1.Matrice, Nothing)
        Crcl1 = CType(Monter(Crcl1, Dess1.Matrice, Nothing), Cercle)
        Crcl2 = CType(Monter(Crcl2, Dess1.Matrice, Nothing), Cercle)
        Dim Cercle1, Drt0 As New Droite(0, 1)
        Dim Ecart As Double
        Dim Vect1 As Vecteur
        Dim C0, Cb, c1, C2, C3 As Coordonnées
        Dim CTg1 As New Cercle(0, 2 * Math.PI)
        Ecart = DistPP(Crcl1.Centre.Coor, Crcl2.Centre.Coor)
        If Ecart + Crcl1.Rayon <= Crcl2.Rayon Or Ecart + Crcl2.Rayon <= Crcl1.Rayon Then Return Drt0 ' si un cercle est dans un autre cercle stop
        If Ecart < Crcl1.Rayon + Crcl2.Rayon Then ' si un cercle coupe un autre
            If Math.Abs(Crcl1.Rayon - Crcl2.Rayon) < 0.0001 Then   ' si les canons sont égaux centre de la tg commune au centre du canon2
                Cercle1.Pt0 = Crcl1.Centre.Coor
                Cercle1.Pt1 = Crcl2.Centre.Coor
                Cercle1.u0 = 0
                Cercle1.u1 = 1
                c1 = ProjectPtDrt(Point1, Cercle1)
                ' With equal radii the tangent runs parallel to the centre line, shifted by one
                ' radius toward Point1. Only X and Y are set, so the shift stays in the drawing
                ' plane.
                Vect1.X = Point1.X - c1.X
                Vect1.Y = Point1.Y - c1.Y
                Vect1.Longueur = Crcl1.Rayon
                Drt0.Pt0.X = Crcl1.Centre.X + Vect1.X
                Drt0.Pt0.Y = Crcl1.Centre.Y + Vect1.Y
                Drt0.Pt0.Z = Point1.Z
                Drt0.Pt1.X = Crcl2.Centre.X + Vect1.X
                Drt0.Pt1.Y = Crcl2.Centre.Y + Vect1.Y
                Drt0.Pt1.Z = Point1.Z
            Else
                Vect1 = New Vecteur(Crcl1.Centre, Crcl2.Centre)
                ' External homothety centre of the two circles, taken beyond Crcl2 along the
                ' centre line. Example: radii 3 and 1, centres 4 apart give length 1*4/2 = 2, so
                ' c1 is 2 past centre 2 and 6 from centre 1, and 6/2 matches 3/1.
                Vect1.Longueur = Crcl2.Rayon * Ecart / (Crcl1.Rayon - Crcl2.Rayon)
                c1.X = Crcl2.Centre.X + Vect1.X
                c1.Y = Crcl2.Centre.Y + Vect1.Y
                c1.Z = Crcl2.Centre.Z
                ' Circle on the diameter from c1 to centre 1. Its crossing with Crcl1 sees that
                ' diameter at a right angle, so C0 is where a line from c1 touches Crcl1.
                CTg1.Vecteur.X = (c1.X + Crcl1.Centre.X) / 2
                CTg1.Vecteur.Y = (c1.Y + Crcl1.Centre.Y) / 2
                CTg1.Vecteur.Z = Crcl2.Centre.Z
                CTg1.Rayon = DistPP(c1, CTg1.Centre.Coor)
                C0 = Intersect2Cercles(CTg1, Crcl1, Point1)
                Vect1 = New Vecteur(c1, C0)
                ' The homothety from c1 with ratio Rayon2/Rayon1 carries the tangent point on
                ' Crcl1 onto Crcl2. With radii 3 and 1, C2 lies a third of the way from c1 to C0.
                C2.X = c1.X + Vect1.X * Crcl2.Rayon / Crcl1.Rayon
                C2.Y = c1.Y + Vect1.Y * Crcl2.Rayon / Crcl1.Rayon
                C2.Z = Crcl2.Centre.Z
                Drt0.Pt0 = C0
                Drt0.Pt1 = C2
            End If
        Else ' si un cercle est à l'extérieur de l'autre 
            If Math.Abs(Crcl1.Rayon - Crcl2.Rayon) < 0.0001 Then   ' si les canons sont égaux centre de la tg commune entre les 2 centres des canons
                Cercle1.Pt0 = Crcl1.Centre.Coor
                Cercle1.Pt1 = Crcl2.Centre.Coor
                Cercle1.u0 = 0
                Cercle1.u1 = 1
                c1 = ProjectPtDrt(Point1, Cercle1)
                Vect1.X = Point1.X - c1.X
                Vect1.Y = Point1.Y - c1.Y
                Vect1.Longueur = Crcl1.Rayon
                C0.X = Crcl1.Centre.X + Vect1.X
                C0.Y = Crcl1.Centre.Y + Vect1.Y
                C0.Z = Crcl1.Centre.Z
                C2.X = Crcl2.Centre.X + Vect1.X
                C2.Y = Crcl2.Centre.Y + Vect1.Y
                C2.Z = Crcl2.Centre.Z
            Else
                Vect1 = New Vecteur(Crcl1.Centre, Crcl2.Centre)
                Vect1.Longueur = Crcl2.Rayon * Ecart / (Crcl1.Rayon - Crcl2.Rayon)
                c1.X = Crcl2.Centre.X + Vect1.X
                c1.Y = Crcl2.Centre.Y + Vect1.Y
                c1.Z = Crcl2.Centre.Z
                CTg1.Vecteur.X = (c1.X + Crcl1.Centre.X) / 2
                CTg1.Vecteur.Y = (c1.Y + Crcl1.Centre.Y) / 2
                CTg1.Vecteur.Z = Crcl1.Centre.Z
                CTg1.Rayon = DistPP(c1, CTg1.Centre.Coor)
                C0 = Intersect2Cercles(CTg1, Crcl1, Point1)
                Vect1 = New Vecteur(c1, C0)
                C2.X = c1.X + Vect1.X * Crcl2.Rayon / Crcl1.Rayon
                C2.Y = c1.Y + Vect1.Y * Crcl2.Rayon / Crcl1.Rayon
                C2.Z = Crcl2.Centre.Z
            End If
            Vect1 = New Vecteur(Crcl1.Centre, Crcl2.Centre)
            ' Internal homothety centre, between the centres at Rayon2*Ecart/(Rayon1+Rayon2) from
            ' centre 2. Example: radii 3 and 1, centres 8 apart give 2 from centre 2 and 6 from
            ' centre 1.
            Vect1.Longueur = Crcl2.Rayon * Ecart / (Crcl1.Rayon + Crcl2.Rayon)
            c1.X = Crcl2.Centre.X - Vect1.X
            c1.Y = Crcl2.Centre.Y - Vect1.Y
            c1.Z = Crcl2.Centre.Z
            CTg1.Vecteur.X = (c1.X + Crcl1.Centre.X) / 2
            CTg1.Vecteur.Y = (c1.Y + Crcl1.Centre.Y) / 2
            CTg1.Vecteur.Z = Crcl2.Centre.Z
            CTg1.Rayon = DistPP(c1, CTg1.Centre.Coor)
            C3 = Intersect2Cercles(CTg1, Crcl1, Point1)
            Vect1 = New Vecteur(c1, C3)
            ' The minus sign puts Cb on the far side of c1 from C3, as a crossing tangent needs.
            Cb.X = c1.X - Vect1.X * Crcl2.Rayon / Crcl1.Rayon
            Cb.Y = c1.Y - Vect1.Y * Crcl2.Rayon / Crcl1.Rayon
            Cb.Z = Crcl2.Centre.Z
            ' Separate circles give an outer and an inner tangent. The one whose ends lie nearer
            ' the two click points wins.
            If DistPP(Point1, C0) + DistPP(point2, C2) < DistPP(Point1, C3) + DistPP(point2, Cb) Then
                Drt0.Pt0 = C0
                Drt0.Pt1 = C2
            Else
                Drt0.Pt0 = C3
                Drt0.Pt1 = Cb
            End If
        End If
        Drt0 = CType(Démonter(Drt0, Dess1.Matrice, Nothing), Droite)
        Return Drt0
    End Function
    Public Function DrtTangCrcl(ByVal PTg As Coordonnées, ByVal Pcl As Coordonnées, ByVal Crcl As Cercle, ByVal Dess1 As Dessin) As Droite  ' Droite tangente commune au cercle passant par point tangent (immobile) et au point sur le cercle
        PTg = Déplace(PTg, Dess1.Matrice, Nothing)
        Pcl = Déplace(Pcl, Dess1.Matrice, Nothing)
        Crcl = CType(Monter(Crcl, Dess1.Matrice, Nothing), Cercle)
        Dim Vect1 As Vecteur
        Dim Drt0 As Droite
        Dim CTg1 As Cercle
        Vect1 = New Vecteur(PTg, Crcl.Centre.Coor)
        CTg1 = New Cercle(0, 2 * Math.PI)
        ' A point on or inside the circle has no tangent. The invisible line is returned without
        ' Démonter.
        If DistPP(PTg, Crcl.Centre.Coor) <= Crcl.Rayon Then
            Drt0 = New Droite(0, 1)
            Drt0.Visible = False
        Else
            ' Circle on the diameter from PTg to the centre. Its crossing with Crcl nearest Pcl is
            ' the tangent point.
            CTg1.Vecteur.X = PTg.X + Vect1.X / 2
            CTg1.Vecteur.Y = PTg.Y + Vect1.Y / 2
            CTg1.Vecteur.Z = Crcl.Centre.Z
            CTg1.Rayon = Vect1.Longueur / 2
            Drt0 = New Droite(0, 1)
            Drt0.Pt0 = Intersect2Cercles(CTg1, Crcl, Pcl)
            Drt0.Pt1 = PTg
            Drt0 = CType(Démonter(Drt0, Dess1.Matrice, Nothing), Droite)
        End If
        Return Drt0
    End Function
    Public Function CercleTangent2droites(ByVal Drt1 As Droite, ByVal Pcl1 As Coordonnées, ByVal Drt2 As Droite, ByVal Pcl2 As Coordonnées, ByVal Ray As Double, ByVal Ds1 As Dessin) As Cercle
        Drt1 = CType(Monter(Drt1, Ds1.Matrice, Nothing), Droite)
        Drt2 = CType(Monter(Drt2, Ds1.Matrice, Nothing), Droite)
        Pcl1 = Déplace(Pcl1, Ds1.Matrice, Nothing)
        Pcl2 = Déplace(Pcl2, Ds1.Matrice, Nothing)
        Dim Cercle1 As New Cercle(0, 2 * Math.PI)
        Dim CDrt1, Cdrt2 As New Droite(0, 1)
        Dim Projecteur, Projecteur1, Projecteur2 As Coordonnées
        Dim DroiteTg1, droiteTg2 As Vecteur
        ' Each line is shifted by Ray toward the click made near the other line. The centre
        ' therefore falls in the angle holding both clicks.
        Projecteur1 = ProjectPtDrt(Pcl2, Drt1)
        Projecteur2 = ProjectPtDrt(Pcl1, Drt2)
        droiteTg1 = New Vecteur(Projecteur1, Pcl2)
        droiteTg2 = New Vecteur(Projecteur2, Pcl1)
        droiteTg1.Longueur = Ray
        droiteTg2.Longueur = Ray
        CDrt1.Pt0.X = Drt1.Pt0.X + droiteTg1.X
        CDrt1.Pt0.Y = Drt1.Pt0.Y + droiteTg1.Y
        CDrt1.Pt1.X = Drt1.Pt1.X + droiteTg1.X
        CDrt1.Pt1.Y = Drt1.Pt1.Y + droiteTg1.Y
        CDrt1.u0 = 0
        CDrt1.u1 = 1
        Cdrt2.Pt0.X = Drt2.Pt0.X + droiteTg2.X
        Cdrt2.Pt0.Y = Drt2.Pt0.Y + droiteTg2.Y
        Cdrt2.Pt1.X = Drt2.Pt1.X + droiteTg2.X
        Cdrt2.Pt1.Y = Drt2.Pt1.Y + droiteTg2.Y
        Cdrt2.u0 = 0
        Cdrt2.u1 = 1
        ' The two shifted lines cross at the point lying Ray from both originals, which is the
        ' centre.
        Projecteur = Intersect2droites(CDrt1, Cdrt2, Pcl1)
        ' The radius is measured again from the centre to Drt1, so it equals Ray up to rounding.
        Cercle1.Rayon = DistPD(Projecteur, Drt1)
        Cercle1.Vecteur.X = Projecteur.X
        Cercle1.Vecteur.Y = Projecteur.Y
        Cercle1.Vecteur.Z = Ds1.Profondeur
        Cercle1 = CType(Démonter(Cercle1, Ds1.Matrice, Nothing), Cercle)
        Return Cercle1
    End Function
    Public Function Milieu(ByVal Coor1 As Coordonnées, ByVal Coor2 As Coordonnées) As Coordonnées   ' Position du milieu entre 2 point
        Milieu.X = (Coor1.X + Coor2.X) / 2
        Milieu.Y = (Coor1.Y + Coor2.Y) / 2
        Milieu.Z = (Coor1.Z + Coor2.Z) / 2
    End Function
    Public Function Bissectrice(ByVal drt1 As Droite, ByVal Où1 As Coordonnées, ByVal Drt2 As Droite, ByVal Où2 As Coordonnées) As Droite  ' Bissectrice entre 2 droites
        Dim drt As New Droite(0, 1)
        Dim d As Coordonnées = Intersect2droites(drt1, Drt2, Où1)
        ' Both vectors get the same length, so their sum is the diagonal of a rhombus and halves
        ' the angle that holds Où1 and Où2. Example: d at the origin, Où1 (2,0,0), Où2 (0,3,0)
        ' give lengths 5 and 5, so Pt1 is (5,5,0).
        Dim I1 As New Vecteur(d, Où1), ik1 As New Vecteur(d, Où2)
        I1.Longueur = I1.Longueur + ik1.Longueur
        ik1.Longueur = I1.Longueur
        drt.Pt0 = d
        drt.Pt1.X = d.X + I1.X + ik1.X
        drt.Pt1.Y = d.Y + I1.Y + ik1.Y
        drt.Pt1.Z = d.Z + I1.Z + ik1.Z
        Return drt
    End Function

#End Region '************************************************************

End Module
