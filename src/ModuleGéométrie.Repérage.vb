Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Module ModuleGéométrie


    Partial Structure Ellipse
        ReadOnly Property Courbe() As CourbeLT
            Get
                Dim T As Coordonnées
                Dim Eli As New CourbeLT(New Collection)
                Eli.Couleur = Couleur
                Eli.CouleurTg = CouleurTangente
                Eli.Largeur = Largeur
                Eli.Style = Style
                Eli.Visible = True
                Dim Pas As Double
                T = New Coordonnées
                ' Step is ten degrees in radians, made negative when u1 < u0 so the arc runs
                ' backwards from u0 to u1.
                Pas = Math.PI / 180 * 10
                If u1 < u0 Then Pas = -Pas
                ' Stopping half a step short of u1 keeps a loop sample from landing near u1, which
                ' is added exactly below. With u0 = 0° and u1 = 27°, points fall at 0°, 10°, 20°,
                ' then 27°. With u0 = u1 the loop adds nothing.
                For Angle As Double = u0 To u1 - Pas / 2 Step Pas
                    ' Axes Rayon and Rayon*Rapport, turned by Orientation; the second coordinate
                    ' goes to Z.
                    T.X = XCentre + Rayon * Math.Cos(Angle) * Math.Cos(Orientation) - Rayon * Math.Sin(Angle) * Rapport * Math.Sin(Orientation)
                    T.Z = YCentre + Rayon * Math.Cos(Angle) * Math.Sin(Orientation) + Rayon * Math.Sin(Angle) * Rapport * Math.Cos(Orientation)
                    Eli.Lieu.Add(T)
                Next
                T.X = XCentre + Rayon * Math.Cos(u1) * Math.Cos(Orientation) - Rayon * Math.Sin(u1) * Rapport * Math.Sin(Orientation)
                T.Z = YCentre + Rayon * Math.Cos(u1) * Math.Sin(Orientation) + Rayon * Math.Sin(u1) * Rapport * Math.Cos(Orientation)
                Eli.Lieu.Add(T)
                Eli.Tangenter()
                Eli.Valider()
                Courbe = Eli
            End Get
        End Property
    End Structure


    Structure Cote
        Dim Type As Byte ' 0 : alignée, 3 : pour cote sur cercle
        Dim PointA As Point3D  ' Premier point a coter
        Dim PointB As Point3D  ' Deuxième point de la cote
        Dim PointCote As Point3D ' Point sur lequel passe la cote
        Dim PointTexte As Point3D ' Pour positionner le nombre
        Dim DroiteA, DroiteB As Droite ' Deux droites parallèles Cotées
        Dim Cercle As Cercle
        Dim Text As String
        Dim Valeur As Double
        Dim Format As String
        Dim Couleur As System.Drawing.Color
        Dim Visible As Boolean
        Dim Tag As String
        Dim Police As System.Drawing.Font
        Dim TailleDesFlèches As Byte
    End Structure


#Region "Repérage"

    'Matrice de la visée cliquée (Dessin.Matrice ou Vue.Matrice) : Repère compare les positions vues dans cette visée, sans la profondeur.
    Public MatriceVisée(,) As Double

    ''' <summary>
    ''' Among the indices of Géométrie listed in Dans (all of them when Dans is Nothing) and not in
    ''' Sauf, finds the element whose kind is named in Entités and which lies nearest Où, within
    ''' Près. Positions are compared as seen through MatriceVisée, the matrix of the clicked view, so
    ''' depth is ignored and a click in a view finds what is drawn under it; with no matrix they are
    ''' compared in space. Dimensions, texts, zones and symbols hold sheet coordinates and are compared
    ''' with Où as seen on the sheet. A point, a line or curve end ("Origine", "Extrémité") or a
    ''' circle centre ("Centre") within Près is preferred to the lines and curves passing near it.
    ''' Entités comes back as the kind found, or "Rien" with 0 returned; a CourbeLT, asked as "Courbe
    ''' JaltaRio" or "Courbe MiCô", comes back as "Courbe JaltaRio", and a Surface as "Surface
    ''' JaltaRio". Où comes back on the element found: on the point, end or centre, or at the nearest
    ''' point of the line, circle, curve or surface; it is left as it was for the other kinds.
    ''' </summary>
    Public Function Repère(ByRef Entités As String, ByRef Où As Coordonnées, ByVal Près As Double, Optional ByVal Sauf As Collection = Nothing, Optional ByVal Dans As Collection = Nothing) As Integer
        Dim OùV As Coordonnées = Visée(Où)
        Dim OùF As New Coordonnées(OùV.X, OùV.Y, 0) ' Où sur la planche
        Dim Ponctuel, Linéaire As Candidat ' le meilleur point, extrémité ou centre, et le meilleur autre élément
        Dim Indices As Collection = Dans
        Dim E As Object
        Dim I As Integer
        Dim D As Double
        Dim Proche As Coordonnées

        Ponctuel.Distance = Près
        Linéaire.Distance = Près
        If Indices Is Nothing Then
            Indices = New Collection
            For I = 1 To Géométrie.Count
                Indices.Add(I)
            Next
        End If

        For Each Indice As Object In Indices
            I = CInt(Indice)
            If I < 1 Or I > Géométrie.Count Then Continue For
            If Not Sauf Is Nothing Then
                Dim Exclu As Boolean = False
                For Each S As Object In Sauf
                    If CInt(S) = I Then Exclu = True
                Next
                If Exclu Then Continue For
            End If
            E = Géométrie(I)

            If TypeOf E Is Point3D Then
                Dim Pt As Point3D = E
                If InStr(Entités, "Point") > 0 Then Ponctuel.Retenir(DistPP(OùV, Visée(Pt.Coor)), 0, I, "Point", Pt.Coor)

            ElseIf TypeOf E Is Droite Then
                Dim Drt As Droite = E
                RetenirExtrémités(Entités, OùV, I, Drt.Origine.Coor, Drt.Extrémité.Coor, Ponctuel)
                If InStr(Entités, "Droite") > 0 Then
                    D = DistSegment(OùV, Drt.Origine.Coor, Drt.Extrémité.Coor, False, Proche)
                    Linéaire.Retenir(D, 0, I, "Droite", Proche)
                End If

            ElseIf TypeOf E Is Cercle Then
                Dim Crc As Cercle = E
                If Crc.Points Is Nothing Then Crc.Valider()
                If InStr(Entités, "Centre") > 0 Then Ponctuel.Retenir(DistPP(OùV, Visée(Crc.Centre.Coor)), 1, I, "Centre", Crc.Centre.Coor)
                RetenirExtrémités(Entités, OùV, I, Crc.PointAlpha(Crc.Alpha0), Crc.PointAlpha(Crc.Alpha1), Ponctuel)
                If InStr(Entités, "Cercle") > 0 Then
                    D = DistPolyligne(OùV, Crc.Points, False, False, Proche)
                    ' The nearest chord point is brought back onto the circle itself.
                    If D <= Linéaire.Distance Then Linéaire.Retenir(D, 0, I, "Cercle", Crc.ProjPoint(Proche))
                End If

            ElseIf TypeOf E Is Bézier Then
                Dim Bzr As Bézier = E
                If Bzr.Lieu Is Nothing Then Continue For
                If Bzr.Lieu.Count = 0 Then Continue For
                RetenirExtrémités(Entités, OùV, I, Bzr.Lieu(1), Bzr.Lieu(Bzr.Lieu.Count), Ponctuel)
                If InStr(Entités, "Courbe de Bézier") > 0 Then
                    D = DistPolyligne(OùV, Bzr.Lieu, False, False, Proche)
                    Linéaire.Retenir(D, 0, I, "Courbe de Bézier", Proche)
                End If

            ElseIf TypeOf E Is CourbeLT Then
                Dim Crb As CourbeLT = E
                If Crb.Lieu Is Nothing Then Continue For
                If Crb.Lieu.Count = 0 Then Continue For
                RetenirExtrémités(Entités, OùV, I, Crb.Lieu(1), Crb.Lieu(Crb.Lieu.Count), Ponctuel)
                ' Both names are in use for this kind; the one given back is "Courbe JaltaRio".
                If InStr(Entités, "Courbe JaltaRio") > 0 Or InStr(Entités, "Courbe MiCô") > 0 Then
                    If Crb.Points Is Nothing Then
                        D = DistPolyligne(OùV, Crb.Lieu, False, False, Proche)
                    ElseIf Crb.Points.Count = 0 Then
                        D = DistPolyligne(OùV, Crb.Lieu, False, False, Proche)
                    Else
                        D = DistPolyligne(OùV, Crb.Points, False, False, Proche)
                    End If
                    Linéaire.Retenir(D, 0, I, "Courbe JaltaRio", Proche)
                End If

            ElseIf TypeOf E Is SurfaceBézier Then
                Dim SrfB As SurfaceBézier = E
                If InStr(Entités, "Surface Bézier") > 0 Then
                    D = DistTrame(OùV, SrfB.Trame, Proche)
                    Linéaire.Retenir(D, 0, I, "Surface Bézier", Proche)
                End If

            ElseIf TypeOf E Is Surface Then
                Dim Srf As Surface = E
                If InStr(Entités, "Surface JaltaRio") > 0 Or InStr(Entités, "Surface MiCô") > 0 Then
                    D = DistTrame(OùV, Srf.Trame, Proche)
                    Linéaire.Retenir(D, 0, I, "Surface JaltaRio", Proche)
                End If

            ElseIf TypeOf E Is Plan Then
                Dim Pln As Plan = E
                If InStr(Entités, "Plan") > 0 Then
                    ' The plane is seen as the 60 x 60 square Vue draws around its origin.
                    Dim Carré As New Collection
                    Carré.Add(Déplace(New Coordonnées(-30, 30, 0), Pln.Matrice, Pln.Décalage))
                    Carré.Add(Déplace(New Coordonnées(30, 30, 0), Pln.Matrice, Pln.Décalage))
                    Carré.Add(Déplace(New Coordonnées(30, -30, 0), Pln.Matrice, Pln.Décalage))
                    Carré.Add(Déplace(New Coordonnées(-30, -30, 0), Pln.Matrice, Pln.Décalage))
                    D = DistPolyligne(OùV, Carré, False, True, Proche)
                    Linéaire.Retenir(D, 0, I, "Plan", Où)
                End If

            ElseIf TypeOf E Is Cote Then
                Dim Ct As Cote = E
                If InStr(Entités, "Cote") > 0 Then
                    ' The text, the point the dimension line passes through, and the two
                    ' extension lines, all in sheet coordinates.
                    D = DistPP(OùF, New Coordonnées(Ct.PointTexte.X, Ct.PointTexte.Y, 0))
                    D = Math.Min(D, DistPP(OùF, New Coordonnées(Ct.PointCote.X, Ct.PointCote.Y, 0)))
                    If Ct.DroiteA.Longueur > 0 Then D = Math.Min(D, DistSegment(OùF, Ct.DroiteA.Origine.Coor, Ct.DroiteA.Extrémité.Coor, True, Proche))
                    If Ct.DroiteB.Longueur > 0 Then D = Math.Min(D, DistSegment(OùF, Ct.DroiteB.Origine.Coor, Ct.DroiteB.Extrémité.Coor, True, Proche))
                    Linéaire.Retenir(D, 0, I, "Cote", Où)
                End If

            ElseIf TypeOf E Is Texte Then
                Dim Txt As Texte = E
                If InStr(Entités, "Texte") > 0 Then
                    Linéaire.Retenir(DistPP(OùF, New Coordonnées(Txt.Position.X, Txt.Position.Y, 0)), 0, I, "Texte", Où)
                End If

            ElseIf TypeOf E Is Zone Then
                Dim Zn As Zone = E
                ' Only the outline is sought here: a click inside a zone is found by Dessin, which
                ' sets IZoneCliquée, and the callers fall back on it when nothing is found.
                If InStr(Entités, "Zone") > 0 And Not Zn.Contour Is Nothing Then
                    D = DistPolyligne(OùF, Zn.Contour, True, True, Proche)
                    Linéaire.Retenir(D, 0, I, "Zone", Où)
                End If

            ElseIf TypeOf E Is Symbole Then
                Dim Smb As Symbole = E
                If InStr(Entités, "Symbole") > 0 Then
                    ' Où is taken into the symbol's own axes (turned by Orientation about Position)
                    ' and measured to its box Xmin..Xmax, Ymin..Ymax; inside the box is distance 0.
                    Dim Dx As Double = OùF.X - Smb.Position.X
                    Dim Dy As Double = OùF.Y - Smb.Position.Y
                    Dim Lx As Double = Dx * Math.Cos(Smb.Orientation) + Dy * Math.Sin(Smb.Orientation)
                    Dim Ly As Double = -Dx * Math.Sin(Smb.Orientation) + Dy * Math.Cos(Smb.Orientation)
                    Dim Bx As Double = Math.Min(Math.Max(Lx, Smb.Xmin), Smb.Xmax)
                    Dim By As Double = Math.Min(Math.Max(Ly, Smb.Ymin), Smb.Ymax)
                    Linéaire.Retenir(Math.Sqrt((Lx - Bx) ^ 2 + (Ly - By) ^ 2), 0, I, "Symbole", Où)
                End If
            End If
        Next

        If Ponctuel.Indice > 0 Then
            Entités = Ponctuel.Nom
            Où = Ponctuel.Où
            Return Ponctuel.Indice
        ElseIf Linéaire.Indice > 0 Then
            Entités = Linéaire.Nom
            Où = Linéaire.Où
            Return Linéaire.Indice
        End If
        Entités = "Rien"
        Return 0
    End Function

    ''' <summary>
    ''' The point as seen in the clicked view: its view coordinates through MatriceVisée, with the
    ''' depth set to 0. With no MatriceVisée the point is returned as it is.
    ''' </summary>
    Public Function Visée(ByVal C As Coordonnées) As Coordonnées
        If MatriceVisée Is Nothing Then Return C
        Dim R As Coordonnées = Déplace(C, MatriceVisée)
        R.Z = 0
        Return R
    End Function

    'Candidat de Repère : le plus proche l'emporte ; à distance égale, le rang le plus petit (un point avant une extrémité).
    Private Structure Candidat
        Dim Distance As Double
        Dim Rang As Integer
        Dim Indice As Integer
        Dim Nom As String
        Dim Où As Coordonnées
        Sub Retenir(ByVal D As Double, ByVal R As Integer, ByVal I As Integer, ByVal N As String, ByVal P As Coordonnées)
            If D > Distance Then Exit Sub
            If D = Distance And Indice > 0 And R >= Rang Then Exit Sub
            Distance = D : Rang = R : Indice = I : Nom = N : Où = P
        End Sub
    End Structure

    Private Sub RetenirExtrémités(ByVal Entités As String, ByVal OùV As Coordonnées, ByVal I As Integer, ByVal Ori As Coordonnées, ByVal Ext As Coordonnées, ByRef Ponctuel As Candidat)
        If InStr(Entités, "Origine") > 0 Then Ponctuel.Retenir(DistPP(OùV, Visée(Ori)), 1, I, "Origine", Ori)
        If InStr(Entités, "Extrémité") > 0 Then Ponctuel.Retenir(DistPP(OùV, Visée(Ext)), 1, I, "Extrémité", Ext)
    End Sub

    ''' <summary>
    ''' Distance from P, already seen in the view (or on the sheet), to the segment AB seen the same
    ''' way: through Visée, or flattened onto the sheet when Feuille is True. Proche receives the
    ''' point of AB itself, in A and B's own coordinates, that is seen nearest P.
    ''' </summary>
    Private Function DistSegment(ByVal P As Coordonnées, ByVal A As Coordonnées, ByVal B As Coordonnées, ByVal Feuille As Boolean, ByRef Proche As Coordonnées) As Double
        Dim Av, Bv As Coordonnées
        Dim T, L2 As Double
        If Feuille Then
            Av = New Coordonnées(A.X, A.Y, 0)
            Bv = New Coordonnées(B.X, B.Y, 0)
        Else
            Av = Visée(A)
            Bv = Visée(B)
        End If
        L2 = (Bv.X - Av.X) ^ 2 + (Bv.Y - Av.Y) ^ 2 + (Bv.Z - Av.Z) ^ 2
        If L2 > 0 Then T = ((P.X - Av.X) * (Bv.X - Av.X) + (P.Y - Av.Y) * (Bv.Y - Av.Y) + (P.Z - Av.Z) * (Bv.Z - Av.Z)) / L2
        If T < 0 Then T = 0
        If T > 1 Then T = 1
        Proche = New Coordonnées(A.X + T * (B.X - A.X), A.Y + T * (B.Y - A.Y), A.Z + T * (B.Z - A.Z))
        Return DistPP(P, New Coordonnées(Av.X + T * (Bv.X - Av.X), Av.Y + T * (Bv.Y - Av.Y), Av.Z + T * (Bv.Z - Av.Z)))
    End Function

    ''' <summary>
    ''' The same for the line through the points of Pts (Coordonnées or Point3D), closed back to its
    ''' first point when Fermée is True. A single point is measured as a point; an empty or missing
    ''' collection gives Double.MaxValue.
    ''' </summary>
    Private Function DistPolyligne(ByVal P As Coordonnées, ByVal Pts As Collection, ByVal Feuille As Boolean, ByVal Fermée As Boolean, ByRef Proche As Coordonnées) As Double
        Dim Mini As Double = Double.MaxValue
        Dim D As Double
        Dim Pr As Coordonnées
        Dim A, B As Coordonnées
        If Pts Is Nothing Then Return Mini
        If Pts.Count = 0 Then Return Mini
        For J As Integer = 1 To Pts.Count
            A = CoorDe(Pts(J))
            If J < Pts.Count Then
                B = CoorDe(Pts(J + 1))
            ElseIf Fermée Or Pts.Count = 1 Then
                B = CoorDe(Pts(1))
            Else
                Exit For
            End If
            D = DistSegment(P, A, B, Feuille, Pr)
            If D < Mini Then
                Mini = D
                Proche = Pr
            End If
        Next
        Return Mini
    End Function

    ''' <summary>
    ''' The same for the grid Trame of a surface, along its rows and its columns.
    ''' </summary>
    Private Function DistTrame(ByVal P As Coordonnées, ByVal Trame(,) As Coordonnées, ByRef Proche As Coordonnées) As Double
        Dim Mini As Double = Double.MaxValue
        Dim D As Double
        Dim Pr As Coordonnées
        If Trame Is Nothing Then Return Mini
        For U As Integer = 0 To UBound(Trame, 1)
            For V As Integer = 0 To UBound(Trame, 2)
                If U < UBound(Trame, 1) Then
                    D = DistSegment(P, Trame(U, V), Trame(U + 1, V), False, Pr)
                    If D < Mini Then Mini = D : Proche = Pr
                End If
                If V < UBound(Trame, 2) Then
                    D = DistSegment(P, Trame(U, V), Trame(U, V + 1), False, Pr)
                    If D < Mini Then Mini = D : Proche = Pr
                End If
            Next
        Next
        Return Mini
    End Function

    Private Function CoorDe(ByVal O As Object) As Coordonnées
        If TypeOf O Is Point3D Then Return CType(O, Point3D).Coor
        Return CType(O, Coordonnées)
    End Function

#End Region

End Module
