' Provides the geometry of the drawing: point structures, constructions that intersect, offset,
' bisect and join lines, circles and Bézier curves, two dialogs for typing a position, and the
' vector and 3×3 matrix algebra for changes of frame. Points are row vectors, so Déplace maps C to
' C.M + V, Replace and Démonter undo that with the inverse matrix, and Monter applies Déplace to
' every point of an element. DrtTang2Crcl, DrtTangCrcl and CercleTangent2droites first raise their
' inputs into a drawing's frame with Monter or Déplace, build there, then bring the result back
' with Démonter. The two editors change the shared EntitésSélectionnées collection and draw
' previews on a late-bound sheet object.
Partial Module ModuleGéométrie

#Region "Structures"

    ''' <summary>
    ''' Plain triple of doubles used both as a position and as an offset; Serializable so elements
    ''' holding it can be stored with binary serialization.
    ''' </summary>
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
        ''' <summary>
        ''' Monter and Déplace move only this field, so colour, style, visibility and link are
        ''' carried unchanged.
        ''' </summary>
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
        ' Only a crossing nearer than 1000000 to où can replace it, so a farther crossing is never
        ' kept.
        Dim prec As Double = 1000000
        Dim pintr, point As Coordonnées
        ' drt is reused as the current chord of the curve's sampled polyline.
        Dim drt As New Droite(0, 1)
        point = où
        Dim i As Integer
        ' Lieu is read as a 1-based Collection, so pairs (i, i+1) cover every chord; with fewer
        ' than two entries the loop does not run and où is returned.
        For i = 1 To Bzr.Lieu.Count - 1
            drt.Pt0 = CType(Bzr.Lieu.Item(i), Coordonnées)
            drt.Pt1 = CType(Bzr.Lieu.Item(i + 1), Coordonnées)
            ' Both crossings are tried, the one nearest each end of the segment. Only crossings on
            ' the circle and inside the current segment count, and the one nearest où is kept.
            ' With no crossing, où itself is returned.
            For Each Bout As Coordonnées In {drt.Pt0, drt.Pt1}
                pintr = IntersectDroiteCercle(drt, Crcl, Bout)
                Dim u As Double = drt.Upoint(pintr)
                ' The radial tolerance is relative to the radius: with Rayon 10000 a crossing must
                ' lie within 0.01 of the circle to count.
                If u >= 0 And u <= 1 And Math.Abs(DistPP(pintr, Crcl.Centre.Coor) - Crcl.Rayon) <= Crcl.Rayon * 0.000001 Then
                    Ecart = DistPP(où, pintr)
                    If Ecart < prec Then
                        prec = Ecart
                        point = pintr
                    End If
                End If
            Next
        Next
        Return point
    End Function
    ''' <summary>
    ''' With Distance 0 the segment is shifted by the mean of the vectors from Pt0 and Pt1 to Pt,
    ''' which is the vector from its midpoint to Pt, so the new midpoint is Pt. Example: segment
    ''' (0,0)-(4,0) and Pt (2,3) give vectors (2,3) and (-2,3), mean (0,3), result (0,3)-(4,3).
    ''' </summary>
    Public Function DroitePara(ByVal Drt As Droite, ByVal Pt As Point3D, Optional ByVal Distance As Double = 0) As Droite ' Recherche de la droite // à Droite et passant par le point Pt
        Dim coor1, coor2 As Coordonnées
        If Distance = 0 Then
            Dim Vect1 As New Vecteur(Drt.Pt0, Pt.Coor)
            Dim Vect2 As New Vecteur(Drt.Pt1, Pt.Coor)
            coor1 = New Coordonnées(Drt.Pt0.X + (Vect1.X + Vect2.X) / 2, Drt.Pt0.Y + (Vect1.Y + Vect2.Y) / 2, Drt.Pt0.Z + (Vect1.Z + Vect2.Z) / 2)
            coor2 = New Coordonnées(Drt.Pt1.X + (Vect1.X + Vect2.X) / 2, Drt.Pt1.Y + (Vect1.Y + Vect2.Y) / 2, Drt.Pt1.Z + (Vect1.Z + Vect2.Z) / 2)
        Else
            Dim projection As New Point3D(Drt.Pt(Drt.Upoint(Pt.Coor)))
            Dim Vect As New Vecteur(projection, Pt)
            ' Only the length of Vect changes; both ends are shifted by the same vector, so the
            ' result keeps the direction and length of Drt.
            Vect.Longueur = Distance
            coor1 = New Coordonnées(Drt.Pt0.X + Vect.X, Drt.Pt0.Y + Vect.Y, Drt.Pt0.Z + Vect.Z)
            coor2 = New Coordonnées(Drt.Pt1.X + Vect.X, Drt.Pt1.Y + Vect.Y, Drt.Pt1.Z + Vect.Z)
        End If
        Return New Droite(0, 1) With {.Pt0 = coor1, .Pt1 = coor2}
    End Function
    ''' <summary>
    ''' The position is retyped as an angle, measured from Alpha0 first; the cancel button,
    ''' relabelled Inverser, retries from Alpha1, and a second cancel returns Cancel. Coor is
    ''' written only on OK.
    ''' </summary>
    Public Function EditerPositionNumériqueSurCercle(ByVal Crcl As Cercle, ByRef Coor As Coordonnées, ByVal Feuille As Object) As DialogResult
        EditerPositionNumériqueSurCercle = DialogResult.Cancel
        ' locAngle is the angle of Coor on Crcl; the preview circle is built from Alpha0 and
        ' locAngle and copies the frame, centre and radius of Crcl.
        Dim locAngle As Double = Crcl.Alpha(Coor)
        Dim Cercle As New Cercle(Crcl.Alpha0, locAngle)
        Cercle.Matrice = Crcl.Matrice
        Cercle.Vecteur = Crcl.Vecteur
        Cercle.Rayon = Crcl.Rayon
        Cercle.Visible = True
        Cercle.Valider(36)
        ' Feuille is typed Object, so Voir and Refresh are bound at run time and the sheet passed
        ' in must expose both.
        Feuille.Voir(Cercle)
        Feuille.Refresh()
        Dim édit As New EditeurAngle
        édit.Aide("Point pointage (3D)")
        édit.Text = "Position sur le cercle"
        édit.Nombre = Math.Abs(locAngle - Crcl.Alpha0)
        édit.BoutonAnnuler.Text = "Inverser"
        ' The dialog edits only the absolute angle, and sens restores the side. Example: Alpha0 =
        ' 1 and locAngle = 0.5 give Nombre 0.5 and sens -1, so typing 0.2 puts Coor at angle 0.8.
        ' When locAngle equals Alpha0, sens is 0 and any typed value gives Alpha0.
        Dim sens As Integer = Math.Sign(locAngle - Crcl.Alpha0)
        If édit.ShowDialog = DialogResult.OK Then
            Coor = Crcl.PointAlpha(sens * édit.Nombre + Crcl.Alpha0)
        Else
            ' Second try: the preview is rebuilt from Alpha1, and the last entry of
            ' EntitésSélectionnées is removed before it is shown.
            Cercle = New Cercle(Crcl.Alpha1, locAngle)
            Cercle.Matrice = Crcl.Matrice
            Cercle.Vecteur = Crcl.Vecteur
            Cercle.Rayon = Crcl.Rayon
            Cercle.Visible = True
            Cercle.Valider(36)
            EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
            Feuille.Voir(Cercle)
            édit.BoutonAnnuler.Text = "Annuler"
            édit.Nombre = Math.Abs(locAngle - Crcl.Alpha1)
            sens = Math.Sign(locAngle - Crcl.Alpha1)
            If édit.ShowDialog = DialogResult.OK Then
                Coor = Crcl.PointAlpha(sens * édit.Nombre + Crcl.Alpha1)
            Else
                ' Cancelling both dialogs empties the selection by replacing it with a new
                ' Collection, whereas the straight-line editor removes only its last entry.
                EntitésSélectionnées = New Collection
                Feuille.Refresh()
                édit.Dispose()
                Exit Function
            End If
        End If
        édit.Dispose()
        EditerPositionNumériqueSurCercle = DialogResult.OK
    End Function
    ''' <summary>
    ''' The position is entered as a distance, first from the end nearer to Coor and then, after
    ''' Inverser, from the other end. The new point is End + (Other − End)·L/Longueur, so it stays
    ''' on the carrier line even when L exceeds the length. Example: Origine (0,0,0), Extrémité
    ''' (10,0,0) and L 4 from Extrémité give X = 10 + (0 − 10)·4/10 = 6.
    ''' </summary>
    Public Function EditerPositionNumériqueSurDroite(ByVal Drt As Droite, ByRef Coor As Coordonnées, ByVal Feuille As Object) As DialogResult
        EditerPositionNumériqueSurDroite = DialogResult.Cancel
        Dim NvlDrt As Droite
        Dim édit As New EditeurLongueur
        édit.Aide("Point pointage (3D)")
        ' Equal distances fall to the branch that starts from Extrémité.
        If DistPP(Coor, Drt.Origine.Coor) < DistPP(Coor, Drt.Extrémité.Coor) Then
            NvlDrt = New Droite(0, 1)
            NvlDrt.Pt0 = Drt.Origine.Coor
            NvlDrt.Pt1 = Coor
            ' NvlDrt previews the segment from the chosen end to Coor.
            Feuille.Voir(NvlDrt)
            édit.Text = "Position du point sur la droite"
            édit.Nombre = DistPP(Coor, Drt.Origine.Coor)
            édit.BoutonAnnuler.Text = "Inverser"
            If édit.ShowDialog = DialogResult.OK Then
                Dim L As Double = édit.Nombre
                Coor.X = Drt.Origine.X + (Drt.Extrémité.X - Drt.Origine.X) * L / Drt.Longueur
                Coor.Y = Drt.Origine.Y + (Drt.Extrémité.Y - Drt.Origine.Y) * L / Drt.Longueur
                Coor.Z = Drt.Origine.Z + (Drt.Extrémité.Z - Drt.Origine.Z) * L / Drt.Longueur
            Else
                NvlDrt = New Droite(0, 1)
                NvlDrt.Pt0 = Drt.Extrémité.Coor
                NvlDrt.Pt1 = Coor
                ' The last entry of EntitésSélectionnées is removed before the second preview is
                ' drawn.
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
                    ' Cancel on the second try removes one more entry and returns Cancel with Coor
                    ' unchanged.
                    EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
                    Feuille.Refresh()
                    édit.Dispose()
                    Exit Function
                End If
            End If
        Else
            ' Same two tries as above with the roles of Origine and Extrémité swapped.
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
                    édit.Dispose()
                    Exit Function
                End If
            End If
        End If
        édit.Dispose()
        EditerPositionNumériqueSurDroite = DialogResult.OK
    End Function
    ''' <summary>
    ''' Builds a segment tangent to both circles between its two touching points, choosing among
    ''' candidate tangents by nearness to Point1 and point2. Inputs are raised into the frame of
    ''' Dess1.Matrice with Nothing as translation and the result is lowered back; the early return
    ''' for nested circles skips that lowering.
    ''' </summary>
    Public Function DrtTang2Crcl(ByVal Point1 As Coordonnées, ByVal point2 As Coordonnées, ByVal Crcl1 As Cercle, ByVal Crcl2 As Cercle, ByVal Dess1 As Dessin) As Droite  ' Droite tangente commune aux 2 cercles
        Point1 = Déplace(Point1, Dess1.Matrice, Nothing)
        point2 = Déplace(point2, Dess1.Matrice, Nothing)
        Crcl1 = CType(Monter(Crcl1, Dess1.Matrice, Nothing), Cercle)
        Crcl2 = CType(Monter(Crcl2, Dess1.Matrice, Nothing), Cercle)
        Dim LigneCentres, Drt0 As New Droite(0, 1)
        Dim Ecart As Double
        Dim Vect1 As Vecteur
        Dim C0, Cb, c1, C2, C3 As Coordonnées
        Dim CTg1 As New Cercle(0, 2 * Math.PI)
        ' Example: radii 5 and 2 with centres 2 apart give 2 + 2 <= 5, the nested case, and Drt0
        ' is returned as built.
        Ecart = DistPP(Crcl1.Centre.Coor, Crcl2.Centre.Coor)
        If Ecart + Crcl1.Rayon <= Crcl2.Rayon Or Ecart + Crcl2.Rayon <= Crcl1.Rayon Then Return Drt0 ' si un cercle est dans un autre cercle stop
        If Ecart < Crcl1.Rayon + Crcl2.Rayon Then ' si un cercle coupe un autre
            If Math.Abs(Crcl1.Rayon - Crcl2.Rayon) < 0.0001 Then   ' si les canons sont égaux centre de la tg commune au centre du canon2
                LigneCentres.Pt0 = Crcl1.Centre.Coor
                LigneCentres.Pt1 = Crcl2.Centre.Coor
                LigneCentres.u0 = 0
                LigneCentres.u1 = 1
                ' With equal radii the tangent is parallel to the centre line, offset by the
                ' radius toward Point1: Vect1 runs from the projection of Point1 on that line to
                ' Point1 and is rescaled to Rayon.
                c1 = ProjectPtDrt(Point1, LigneCentres)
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
                ' With unequal radii c1 lies on the centre line beyond Crcl2, at
                ' Rayon2·Ecart/(Rayon1 − Rayon2) from its centre: the external centre of
                ' similitude. Example: radii 3 and 1 with centres 4 apart give 1·4/2 = 2, so c1 is
                ' 6 from Crcl1's centre, and 6/3 = 2/1.
                Vect1 = New Vecteur(Crcl1.Centre, Crcl2.Centre)
                Vect1.Longueur = Crcl2.Rayon * Ecart / (Crcl1.Rayon - Crcl2.Rayon)
                c1.X = Crcl2.Centre.X + Vect1.X
                c1.Y = Crcl2.Centre.Y + Vect1.Y
                c1.Z = Crcl2.Centre.Z
                ' CTg1 has the segment from c1 to Crcl1's centre as diameter, so where it crosses
                ' Crcl1 the radius is perpendicular to the line from c1, which is the tangent
                ' point; Point1 is passed as the reference point.
                CTg1.Vecteur.X = (c1.X + Crcl1.Centre.X) / 2
                CTg1.Vecteur.Y = (c1.Y + Crcl1.Centre.Y) / 2
                CTg1.Vecteur.Z = Crcl2.Centre.Z
                CTg1.Rayon = DistPP(c1, CTg1.Centre.Coor)
                C0 = Intersect2Cercles(CTg1, Crcl1, Point1)
                Vect1 = New Vecteur(c1, C0)
                ' The matching tangent point on Crcl2 is c1 + (C0 − c1)·Rayon2/Rayon1, by the same
                ' similitude.
                C2.X = c1.X + Vect1.X * Crcl2.Rayon / Crcl1.Rayon
                C2.Y = c1.Y + Vect1.Y * Crcl2.Rayon / Crcl1.Rayon
                C2.Z = Crcl2.Centre.Z
                Drt0.Pt0 = C0
                Drt0.Pt1 = C2
            End If
        Else ' si un cercle est à l'extérieur de l'autre 
            If Math.Abs(Crcl1.Rayon - Crcl2.Rayon) < 0.0001 Then   ' si les canons sont égaux centre de la tg commune entre les 2 centres des canons
                LigneCentres.Pt0 = Crcl1.Centre.Coor
                LigneCentres.Pt1 = Crcl2.Centre.Coor
                LigneCentres.u0 = 0
                LigneCentres.u1 = 1
                c1 = ProjectPtDrt(Point1, LigneCentres)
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
            ' Separate circles also have inner tangents: c1 now lies between the centres,
            ' Rayon2·Ecart/(Rayon1 + Rayon2) back from Crcl2. Example: radii 3 and 1 with centres
            ' 8 apart give 1·8/4 = 2, so c1 is 6 from Crcl1's centre, and 6/3 = 2/1.
            Vect1 = New Vecteur(Crcl1.Centre, Crcl2.Centre)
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
            Cb.X = c1.X - Vect1.X * Crcl2.Rayon / Crcl1.Rayon
            Cb.Y = c1.Y - Vect1.Y * Crcl2.Rayon / Crcl1.Rayon
            Cb.Z = Crcl2.Centre.Z
            ' The outer pair (C0, C2) or the inner pair (C3, Cb) is kept, whichever has the
            ' smaller summed distance to Point1 and point2.
            If DistPP(Point1, C0) + DistPP(point2, C2) < DistPP(Point1, C3) + DistPP(point2, Cb) Then
                Drt0.Pt0 = C0
                Drt0.Pt1 = C2
            Else
                Drt0.Pt0 = C3
                Drt0.Pt1 = Cb
            End If
        End If
        ' Démonter inverts Dess1.Matrice, undoing the Monter and Déplace calls at the start.
        Drt0 = CType(Démonter(Drt0, Dess1.Matrice, Nothing), Droite)
        Return Drt0
    End Function
    ''' <summary>
    ''' Returns the segment from PTg to a point where a tangent from PTg touches Crcl, with Pcl as
    ''' reference. A PTg on or inside the circle gives a hidden default segment that is not lowered
    ''' back.
    ''' </summary>
    Public Function DrtTangCrcl(ByVal PTg As Coordonnées, ByVal Pcl As Coordonnées, ByVal Crcl As Cercle, ByVal Dess1 As Dessin) As Droite  ' Droite tangente commune au cercle passant par point tangent (immobile) et au point sur le cercle
        PTg = Déplace(PTg, Dess1.Matrice, Nothing)
        Pcl = Déplace(Pcl, Dess1.Matrice, Nothing)
        Crcl = CType(Monter(Crcl, Dess1.Matrice, Nothing), Cercle)
        Dim Vect1 As Vecteur
        Dim Drt0 As Droite
        Dim CTg1 As Cercle
        Vect1 = New Vecteur(PTg, Crcl.Centre.Coor)
        CTg1 = New Cercle(0, 2 * Math.PI)
        If DistPP(PTg, Crcl.Centre.Coor) <= Crcl.Rayon Then
            Drt0 = New Droite(0, 1)
            Drt0.Visible = False
        Else
            ' CTg1 has the segment from PTg to the centre as diameter, so its crossings with Crcl
            ' are where radius and tangent meet at right angles. Example: PTg 5 from the centre of
            ' a radius-3 circle gives CTg1 radius 2.5 and a tangent of length 4.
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
    ''' <summary>
    ''' Each line is offset by Ray toward the point picked on the other line, and the crossing of
    ''' the two offset lines is the centre, so the picked points choose which of the four corners
    ''' holds the circle.
    ''' </summary>
    Public Function CercleTangent2droites(ByVal Drt1 As Droite, ByVal Pcl1 As Coordonnées, ByVal Drt2 As Droite, ByVal Pcl2 As Coordonnées, ByVal Ray As Double, ByVal Ds1 As Dessin) As Cercle
        Drt1 = CType(Monter(Drt1, Ds1.Matrice, Nothing), Droite)
        Drt2 = CType(Monter(Drt2, Ds1.Matrice, Nothing), Droite)
        Pcl1 = Déplace(Pcl1, Ds1.Matrice, Nothing)
        Pcl2 = Déplace(Pcl2, Ds1.Matrice, Nothing)
        Dim Cercle1 As New Cercle(0, 2 * Math.PI)
        Dim CDrt1, Cdrt2 As New Droite(0, 1)
        Dim Centre, Projecteur1, Projecteur2 As Coordonnées
        Dim Décalage1, Décalage2 As Vecteur
        ' Example: Drt1 on the X axis, Drt2 on the Y axis, Pcl1 (5,0), Pcl2 (0,5) and Ray 2 give
        ' offset lines y = 2 and x = 2, so the centre is (2,2).
        Projecteur1 = ProjectPtDrt(Pcl2, Drt1)
        Projecteur2 = ProjectPtDrt(Pcl1, Drt2)
        Décalage1 = New Vecteur(Projecteur1, Pcl2)
        Décalage2 = New Vecteur(Projecteur2, Pcl1)
        Décalage1.Longueur = Ray
        Décalage2.Longueur = Ray
        CDrt1.Pt0.X = Drt1.Pt0.X + Décalage1.X
        CDrt1.Pt0.Y = Drt1.Pt0.Y + Décalage1.Y
        CDrt1.Pt1.X = Drt1.Pt1.X + Décalage1.X
        CDrt1.Pt1.Y = Drt1.Pt1.Y + Décalage1.Y
        CDrt1.u0 = 0
        CDrt1.u1 = 1
        Cdrt2.Pt0.X = Drt2.Pt0.X + Décalage2.X
        Cdrt2.Pt0.Y = Drt2.Pt0.Y + Décalage2.Y
        Cdrt2.Pt1.X = Drt2.Pt1.X + Décalage2.X
        Cdrt2.Pt1.Y = Drt2.Pt1.Y + Décalage2.Y
        Cdrt2.u0 = 0
        Cdrt2.u1 = 1
        Centre = Intersect2droites(CDrt1, Cdrt2, Pcl1)
        ' The radius is measured again as the centre's distance to Drt1 instead of being copied
        ' from Ray, and the depth of the centre comes from Ds1.Profondeur.
        Cercle1.Rayon = DistPD(Centre, Drt1)
        Cercle1.Vecteur.X = Centre.X
        Cercle1.Vecteur.Y = Centre.Y
        Cercle1.Vecteur.Z = Ds1.Profondeur
        Cercle1 = CType(Démonter(Cercle1, Ds1.Matrice, Nothing), Cercle)
        Return Cercle1
    End Function
    Public Function Milieu(ByVal Coor1 As Coordonnées, ByVal Coor2 As Coordonnées) As Coordonnées   ' Position du milieu entre 2 point
        Milieu.X = (Coor1.X + Coor2.X) / 2
        Milieu.Y = (Coor1.Y + Coor2.Y) / 2
        Milieu.Z = (Coor1.Z + Coor2.Z) / 2
    End Function
    ''' <summary>
    ''' Both vectors from the crossing d toward the picked points get one common length, so their
    ''' sum runs along the bisector of the angle holding Où1 and Où2. Example: d at the origin, Où1
    ''' (3,0) and Où2 (0,4) both become length 7, so Pt1 is (7,7).
    ''' </summary>
    Public Function Bissectrice(ByVal drt1 As Droite, ByVal Où1 As Coordonnées, ByVal Drt2 As Droite, ByVal Où2 As Coordonnées) As Droite  ' Bissectrice entre 2 droites
        Dim drt As New Droite(0, 1)
        Dim d As Coordonnées = Intersect2droites(drt1, Drt2, Où1)
        Dim V1 As New Vecteur(d, Où1), V2 As New Vecteur(d, Où2)
        V1.Longueur = V1.Longueur + V2.Longueur
        V2.Longueur = V1.Longueur
        drt.Pt0 = d
        drt.Pt1.X = d.X + V1.X + V2.X
        drt.Pt1.Y = d.Y + V1.Y + V2.Y
        drt.Pt1.Z = d.Z + V1.Z + V2.Z
        Return drt
    End Function

#End Region '************************************************************

#Region "Calcul vectoriel et changements de repère"

    Public Const Deux_Pi As Double = 2 * Math.PI
    'Repères des axes dessinés dans les vues, en pixels (non multipliés par l'échelle)
    Public ReadOnly AxeX As New Coordonnées(40, 0, 0)
    Public ReadOnly AxeY As New Coordonnées(0, 40, 0)
    Public ReadOnly AxeZ As New Coordonnées(0, 0, 40)

    ''' <summary>
    ''' For n of 1 or less the loop does not run and 1 is returned; Fact(5) gives 120.
    ''' </summary>
    Public Function Fact(ByVal n As Short) As Double ' Factorielle n! (Double : 21 points de contrôle dépassent un Long)
        Fact = 1
        For i As Short = 2 To n
            Fact *= i
        Next
    End Function

    Public Function ProdScal(ByVal A As Vecteur, ByVal B As Vecteur) As Double ' Produit scalaire
        Return A.X * B.X + A.Y * B.Y + A.Z * B.Z
    End Function

    ''' <summary>
    ''' Right-handed: (1,0,0) × (0,1,0) gives (0,0,1).
    ''' </summary>
    Public Function ProdVect(ByVal A As Vecteur, ByVal B As Vecteur) As Vecteur ' Produit vectoriel A x B
        Return New Vecteur(A.Y * B.Z - A.Z * B.Y, A.Z * B.X - A.X * B.Z, A.X * B.Y - A.Y * B.X)
    End Function

    ''' <summary>
    ''' Sums go into the local P before assignment, so R may be the same array as A or B without
    ''' corrupting the result.
    ''' </summary>
    Public Sub ProdMat(ByRef R(,) As Double, ByVal A(,) As Double, ByVal B(,) As Double) ' R = A.B, dans une nouvelle matrice
        Dim P(2, 2) As Double
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                For k As Integer = 0 To 2
                    P(i, j) += A(i, k) * B(k, j)
                Next
            Next
        Next
        R = P
    End Sub

    ''' <summary>
    ''' Cyclic indices (i+1, i+2 mod 3) give each cofactor with its sign already included, and
    ''' writing to P(j, i) transposes. A zero determinant makes every entry infinite or NaN.
    ''' </summary>
    Public Sub Inverse(ByVal A(,) As Double, ByRef N(,) As Double) ' N = A^-1 (comatrice transposée sur le déterminant)
        Dim Dt As Double = Déterminant(A)
        Dim P(2, 2) As Double
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                P(j, i) = (A((i + 1) Mod 3, (j + 1) Mod 3) * A((i + 2) Mod 3, (j + 2) Mod 3) _
                         - A((i + 1) Mod 3, (j + 2) Mod 3) * A((i + 2) Mod 3, (j + 1) Mod 3)) / Dt
            Next
        Next
        N = P
    End Sub

    Public Function DistPP(ByVal A As Coordonnées, ByVal B As Coordonnées) As Double ' Distance de deux points
        Return Math.Sqrt((B.X - A.X) ^ 2 + (B.Y - A.Y) ^ 2 + (B.Z - A.Z) ^ 2)
    End Function

    ''' <summary>
    ''' Distance is |AP × AB| / |AB|. Example: line (0,0)-(2,0) and P (1,3) give a cross product of
    ''' length 6, so 6 / 2 = 3.
    ''' </summary>
    Public Function DistPD(ByVal P As Coordonnées, ByVal D As Droite) As Double ' Distance d'un point à la droite infinie
        Dim Vd As New Vecteur(D.Pt0, D.Pt1)
        If Vd.Longueur = 0 Then Return DistPP(P, D.Pt0)
        Return ProdVect(New Vecteur(D.Pt0, P), Vd).Longueur / Vd.Longueur
    End Function

    ''' <summary>
    ''' Longueur de la perpendiculaire commune, I en reçoit le pied sur D1. 1000000 si les droites
    ''' sont parallèles ou, Infinies à False, si un pied tombe hors des segments.
    ''' </summary>
    Public Function DistDD(ByVal D1 As Droite, ByVal D2 As Droite, ByVal Infinies As Boolean, ByRef I As Coordonnées) As Double
        Dim U1 As Double = D1.Udroite(D2)
        Dim U2 As Double = D2.Udroite(D1)
        If U1 = 1000000 Or U2 = 1000000 Then Return 1000000
        ' With Infinies False, a foot outside 0 to 1 on either line counts as no result; for
        ' example U1 = 1.2 returns 1000000.
        If Not Infinies And (U1 < 0 Or U1 > 1 Or U2 < 0 Or U2 > 1) Then Return 1000000
        I = D1.PointU(U1)
        Return DistPP(I, D2.PointU(U2))
    End Function

    ''' <summary>
    ''' Any type other than Point3D or Coordonnées is late bound and must expose ProjPoint taking a
    ''' Coordonnées.
    ''' </summary>
    Public Function DistPtElément(ByVal P As Coordonnées, ByVal E As Object) As Double ' Distance d'un point à un élément
        If TypeOf E Is Point3D Then Return DistPP(P, E.Coor)
        If TypeOf E Is Coordonnées Then Return DistPP(P, E)
        Return DistPP(P, E.ProjPoint(P))
    End Function

    ''' <summary>
    ''' Changement de repère d'un point, pris en vecteur ligne : C.M + V.
    ''' </summary>
    Public Function Déplace(ByVal C As Coordonnées, ByVal M(,) As Double, Optional ByVal V As Vecteur = Nothing) As Coordonnées
        Dim R As Coordonnées
        ' M as Nothing acts as the identity, but V is still added; an omitted V adds nothing.
        If M Is Nothing Then
            R = C
        Else
            ' Row-vector convention: the new X is C dotted with column 0 of M. Example: M(0,1) =
            ' M(1,0) = M(2,2) = 1 swaps X and Y, mapping (1,2,3) to (2,1,3).
            R.X = C.X * M(0, 0) + C.Y * M(1, 0) + C.Z * M(2, 0)
            R.Y = C.X * M(0, 1) + C.Y * M(1, 1) + C.Z * M(2, 1)
            R.Z = C.X * M(0, 2) + C.Y * M(1, 2) + C.Z * M(2, 2)
        End If
        R.X += V.X
        R.Y += V.Y
        R.Z += V.Z
        Return R
    End Function

    ''' <summary>
    ''' Changement de repère inverse de Déplace : (C - V).M^-1.
    ''' </summary>
    Public Function Replace(ByVal C As Coordonnées, ByVal M(,) As Double, Optional ByVal V As Vecteur = Nothing) As Coordonnées
        Dim N(,) As Double = Nothing
        ' The translation is removed before the inverse matrix is applied, the reverse of the
        ' order in Déplace; the inverse is recomputed on every call.
        C.X -= V.X
        C.Y -= V.Y
        C.Z -= V.Z
        If M Is Nothing Then Return C
        Inverse(M, N)
        Return Déplace(C, N)
    End Function

    ''' <summary>
    ''' Each entry goes through Monter, so nested collections and mixed element types are handled,
    ''' and a new Collection is returned. With Vecteurs set, every entry is passed to Déplace and so
    ''' must be a Coordonnées.
    ''' </summary>
    Private Function MonterCollection(ByVal Col As Collection, ByVal M(,) As Double, ByVal V As Vecteur, Optional ByVal Vecteurs As Boolean = False) As Collection
        ' Des vecteurs (tangentes) ne prennent pas la translation V.
        If Col Is Nothing Then Return Nothing
        Dim R As New Collection
        For Each E As Object In Col
            If Vecteurs Then R.Add(Déplace(E, M)) Else R.Add(Monter(E, M, V))
        Next
        Return R
    End Function

    Private Function MonterTrame(ByVal T(,) As Coordonnées, ByVal M(,) As Double, ByVal V As Vecteur) As Coordonnées(,)
        If T Is Nothing Then Return Nothing
        ' The new grid keeps the same bounds as T.
        Dim R(UBound(T, 1), UBound(T, 2)) As Coordonnées
        For i As Integer = 0 To UBound(T, 1)
            For j As Integer = 0 To UBound(T, 2)
                R(i, j) = Déplace(T(i, j), M, V)
            Next
        Next
        Return R
    End Function

    ''' <summary>
    ''' Copie d'un élément dont tous les points passent par Déplace(.., M, V). Les collections et
    ''' tableaux sont neufs : l'élément d'origine n'est pas touché. Un autre type est rendu tel quel.
    ''' </summary>
    Public Function Monter(ByVal E As Object, ByVal M(,) As Double, Optional ByVal V As Vecteur = Nothing) As Object
        Dim Mt(,) As Double = Nothing
        If TypeOf E Is Coordonnées Then
            Return Déplace(E, M, V)
        ElseIf TypeOf E Is Point3D Then
            ' Point3D is a structure, so Pt is a copy and the caller's point is not changed.
            Dim Pt As Point3D = E
            Pt.Coor = Déplace(Pt.Coor, M, V)
            Return Pt
        ElseIf TypeOf E Is Droite Then
            Dim Drt As Droite = E
            Drt.Pt0 = Déplace(Drt.Pt0, M, V)
            Drt.Pt1 = Déplace(Drt.Pt1, M, V)
            Return Drt
        ElseIf TypeOf E Is Cercle Then
            Dim Crc As Cercle = E
            ' The circle's Vecteur is moved as its centre point, translation included.
            Dim Ctr As Coordonnées = Déplace(New Coordonnées(Crc.Vecteur.X, Crc.Vecteur.Y, Crc.Vecteur.Z), M, V)
            Crc.Vecteur = New Vecteur(Ctr.X, Ctr.Y, Ctr.Z)
            ' A circle without a matrix takes M itself, sharing that array with the caller;
            ' otherwise Matrice·M is stored, so in row-vector order the circle's own matrix is
            ' applied first, then M.
            If Crc.Matrice Is Nothing Then
                Crc.Matrice = M
            ElseIf Not M Is Nothing Then
                ProdMat(Mt, Crc.Matrice, M)
                Crc.Matrice = Mt
            End If
            ' Points are moved and Valider recomputes the circle from its new centre and matrix.
            Crc.Points = MonterCollection(Crc.Points, M, V)
            Crc.Valider()
            Return Crc
        ElseIf TypeOf E Is Bézier Then
            Dim Bzr As Bézier = E
            Bzr.Réseau = MonterCollection(Bzr.Réseau, M, V)
            Bzr.Lieu = MonterCollection(Bzr.Lieu, M, V)
            Return Bzr
        ElseIf TypeOf E Is CourbeLT Then
            Dim Crb As CourbeLT = E
            Crb.Lieu = MonterCollection(Crb.Lieu, M, V)
            Crb.Points = MonterCollection(Crb.Points, M, V)
            Crb.Tangentes0 = MonterCollection(Crb.Tangentes0, M, V, True)
            Crb.Tangentes1 = MonterCollection(Crb.Tangentes1, M, V, True)
            Return Crb
        ElseIf TypeOf E Is Plan Then
            Dim Pln As Plan = E
            Dim Dc As Coordonnées = Déplace(New Coordonnées(Pln.Décalage.X, Pln.Décalage.Y, Pln.Décalage.Z), M, V)
            Pln.Décalage = New Vecteur(Dc.X, Dc.Y, Dc.Z)
            ' A Plan's matrix is composed only when both it and M exist; unlike Cercle, a Plan
            ' without a matrix stays without one.
            If Not Pln.Matrice Is Nothing And Not M Is Nothing Then
                ProdMat(Mt, Pln.Matrice, M)
                Pln.Matrice = Mt
            End If
            Return Pln
        ElseIf TypeOf E Is Surface Then
            Dim Srf As Surface = E
            Srf.Génératrices = MonterCollection(Srf.Génératrices, M, V)
            Srf.Trame = MonterTrame(Srf.Trame, M, V)
            Return Srf
        ElseIf TypeOf E Is SurfaceBézier Then
            Dim SrfB As SurfaceBézier = E
            SrfB.Réseaux = MonterCollection(SrfB.Réseaux, M, V)
            SrfB.Trame = MonterTrame(SrfB.Trame, M, V)
            Return SrfB
        ElseIf TypeOf E Is Collection Then
            Return MonterCollection(E, M, V)
        ElseIf TypeOf E Is Texte Then
            Dim Txt As Texte = E
            Txt.Position = Déplace(Txt.Position, M, V)
            Return Txt
        ElseIf TypeOf E Is Cote Then
            Dim Ct As Cote = E
            Ct.PointA = Monter(Ct.PointA, M, V)
            Ct.PointB = Monter(Ct.PointB, M, V)
            Ct.PointCote = Monter(Ct.PointCote, M, V)
            Ct.PointTexte = Monter(Ct.PointTexte, M, V)
            Ct.DroiteA = Monter(Ct.DroiteA, M, V)
            Ct.DroiteB = Monter(Ct.DroiteB, M, V)
            ' The circle of a Cote is moved only when its radius is not zero.
            If Ct.Cercle.Rayon <> 0 Then Ct.Cercle = Monter(Ct.Cercle, M, V)
            Return Ct
        End If
        ' Any other type, and Nothing, comes back unchanged.
        Return E
    End Function

    ''' <summary>
    ''' L'inverse de Monter : Monter par M^-1 et -V.M^-1.
    ''' </summary>
    Public Function Démonter(ByVal E As Object, ByVal M(,) As Double, Optional ByVal V As Vecteur = Nothing) As Object
        ' The inverse translation is −V·M^-1. Example: M = diag(2,2,2) and V (2,0,0) give N =
        ' diag(0.5,0.5,0.5) and W (−1,0,0); a point (4,0,0) raised to (10,0,0) returns to 10·0.5 −
        ' 1 = 4. With M Nothing, only −V is applied.
        Dim N(,) As Double = Nothing
        If Not M Is Nothing Then Inverse(M, N)
        Dim W As Coordonnées = Déplace(New Coordonnées(-V.X, -V.Y, -V.Z), N)
        Return Monter(E, N, New Vecteur(W.X, W.Y, W.Z))
    End Function

    Public Function IntDrtPln(ByVal D As Droite, ByVal P As Plan) As Coordonnées ' Intersection d'une droite et d'un plan
        Return D.PointU(D.Uplan(P))
    End Function

    ''' <summary>
    ''' L'inverse du déplacement courant Déplacement1 est ajouté aux déplacements et devient courant.
    ''' </summary>
    Public Sub DéplacementInverse()
        Dim Inv As Déplacement
        Dim W As Coordonnées
        ' Inverse fills Inv.Matrice through its ByRef argument.
        Inverse(Déplacement1.Matrice, Inv.Matrice)
        ' The translation is −V·M^-1, as in Démonter, so applying Déplacement1 and then Inv
        ' returns every point to where it started.
        W = Déplace(New Coordonnées(-Déplacement1.Vecteur.X, -Déplacement1.Vecteur.Y, -Déplacement1.Vecteur.Z), Inv.Matrice)
        Inv.Vecteur = New Vecteur(W.X, W.Y, W.Z)
        Inv.Typ = Déplacement1.Typ
        Inv.Nom = "Inverse de " & Déplacement1.Nom
        ' Déplacement1 is read for every field before it is replaced by Inv.
        Déplacements.Add(Inv)
        Déplacement1 = Inv
    End Sub

#End Region '************************************************************

End Module
