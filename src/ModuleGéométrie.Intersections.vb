' Finds one crossing point between two drawing elements (straight line, circle, point-list curve
' or Bézier) and, when several are possible, keeps the one nearest a reference point Où.
' Intersection is the entry point: it moves both elements and Où with the drawing's matrix, sends
' the pair to a routine chosen by their exact runtime type names, then stamps the drawing depth on
' the result and maps it back. Curves are handled as chains of straight segments built from
' consecutive points, so their routines loop over segments and keep a running nearest distance.
' Where no candidate qualifies, the two-circle and curve routines return Où unchanged.
Option Explicit On
Option Strict On
Imports System.Math
Partial Module ModuleGéométrie
#Region "Intersections"
#Region "Intersection des éléments"
    Public Function Intersection(ByVal Elément1 As Object, ByVal Elément2 As Object, ByVal Dess1 As Dessin, ByVal Où As Coordonnées) _
            As Coordonnées
        Dim Drt1 As Droite
        Dim Drt2 As Droite
        Dim Crcl As Cercle
        Dim Crb As CourbeLT
        Dim Bzr As Bézier
        Dim I As Coordonnées
        Dim C As Cercle
        Dim D As Droite
        Dim CbLT As CourbeLT
        Dim Bz As Bézier


        ' Both elements and Où must be in the same frame before any test, so all three go through
        ' Dess1.Matrice; the result is carried back by Replace at the end.
        Elément1 = Monter(Elément1, Dess1.Matrice)
        Elément2 = Monter(Elément2, Dess1.Matrice)
        Où = Déplace(Où, Dess1.Matrice)

        Select Case Elément1.GetType.ToString
            Case "Vallevo.ModuleGéométrie+Droite"
                Drt1 = DirectCast(Elément1, Droite)
                Select Case Elément2.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Droite"
                        Drt2 = DirectCast(Elément2, Droite)
                        I = Intersect2droites(Drt1, Drt2, Où)
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        Crcl = DirectCast(Elément2, Cercle)
                        I = IntersectDroiteCercle(Drt1, Crcl, Où)
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Crb = DirectCast(Elément2, CourbeLT)
                        I = IntersectDroiteCourbeLT(Drt1, Crb, Où)
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Bzr = DirectCast(Elément2, Bézier)
                        I = IntersectDroiteBézier(Drt1, Bzr, Où)
                End Select
            Case "Vallevo.ModuleGéométrie+Cercle"
                C = DirectCast(Elément1, Cercle)
                Select Case Elément2.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Droite"
                        D = DirectCast(Elément2, Droite)
                        ' Mixed pairs reuse the routine written for the other order by swapping
                        ' the arguments, since each routine does not depend on which element came
                        ' first.
                        I = IntersectDroiteCercle(D, C, Où)
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        Dim C2 As Cercle
                        C2 = DirectCast(Elément2, Cercle)
                        I = Intersect2Cercles(C, C2, Où)
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Dim Crb1 As CourbeLT
                        Crb1 = DirectCast(Elément2, CourbeLT)
                        I = IntersectCercleCourbeLT(C, Crb1, Où)
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim Bz1 As Bézier
                        Bz1 = DirectCast(Elément2, Bézier)
                        I = IntersectCercleBézier(C, Bz1, Où)
                End Select
            Case "Vallevo.ModuleGéométrie+CourbeLT"
                CbLT = DirectCast(Elément1, CourbeLT)
                Select Case Elément2.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Droite"
                        D = DirectCast(Elément2, Droite)
                        I = IntersectDroiteCourbeLT(D, CbLT, Où)
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        C = DirectCast(Elément2, Cercle)
                        I = IntersectCercleCourbeLT(C, CbLT, Où)
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Dim Crb2 As CourbeLT
                        Crb2 = DirectCast(Elément2, CourbeLT)
                        I = Intersect2CourbeLT(CbLT, Crb2, Où)
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim Bz1 As Bézier
                        Bz1 = DirectCast(Elément2, Bézier)
                        I = IntersectCourbeLTBézier(CbLT, Bz1, Où)
                End Select
            Case "Vallevo.ModuleGéométrie+Bézier"
                Bz = DirectCast(Elément1, Bézier)
                Select Case Elément2.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Droite"
                        D = DirectCast(Elément2, Droite)
                        I = IntersectDroiteBézier(D, Bz, Où)
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        C = DirectCast(Elément2, Cercle)
                        I = IntersectCercleBézier(C, Bz, Où)
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        CbLT = DirectCast(Elément2, CourbeLT)
                        I = IntersectCourbeLTBézier(CbLT, Bz, Où)
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim Bz1 As Bézier
                        Bz1 = DirectCast(Elément2, Bézier)
                        ' A Bézier pair is handled by passing Bz.MiCô as the first argument of the
                        ' curve/Bézier routine.
                        I = IntersectCourbeLTBézier(Bz.MiCô, Bz1, Où)
                End Select
        End Select
        ' The Z computed by the pair routines is overwritten with the drawing depth before the
        ' point is mapped back.
        I.Z = Dess1.Profondeur
        I = Replace(I, Dess1.Matrice)
        Return I
    End Function
#End Region

#Region "Intersection des droites"
    ''' <summary>
    ''' Solves P0 + t(P1-P0) = Q0 + s(Q1-Q0) by Cramer's rule on the X and Y rows and returns the
    ''' point at t on Drt1. Example: Drt1 (0,0)-(2,2), Drt2 (0,2)-(2,0) gives A1=2, B1=-2, A2=2,
    ''' B2=2, Det=8, C1=0, C2=2, Det1=4, t=0.5, point (1,1). Parallel lines give Det=0 and Où is
    ''' returned.
    ''' </summary>
    Public Function Intersect2droites(ByVal Drt1 As Droite, ByVal Drt2 As Droite, ByVal Où As Coordonnées) _
       As Coordonnées
        'Intersection de 2 droites
        'Drt1 et Drt2 sont les 2 droites
        Dim Det As Double
        Dim Det1 As Double
        Dim A1 As Double
        Dim B1 As Double
        Dim A2 As Double
        Dim B2 As Double
        A1 = Drt1.Pt1.X - Drt1.Pt0.X
        B1 = Drt2.Pt0.X - Drt2.Pt1.X
        A2 = Drt1.Pt1.Y - Drt1.Pt0.Y
        B2 = Drt2.Pt0.Y - Drt2.Pt1.Y
        Det = A1 * B2 - B1 * A2
        Dim C1 As Double
        Dim C2 As Double
        Dim Ip1 As Double
        Dim Ip2 As Double
        C1 = Drt2.Pt0.X - Drt1.Pt0.X
        C2 = Drt2.Pt0.Y - Drt1.Pt0.Y
        If Det <> 0 Then
            Det1 = C1 * B2 - B1 * C2
            Ip1 = Det1 / Det
            Intersect2droites.X = Ip1 * (Drt1.Pt1.X - Drt1.Pt0.X) + Drt1.Pt0.X
            Intersect2droites.Y = Ip1 * (Drt1.Pt1.Y - Drt1.Pt0.Y) + Drt1.Pt0.Y
            ' Z is only copied from Drt1's first point; the solve uses X and Y alone.
            Intersect2droites.Z = Drt1.Pt0.Z
        Else
            Intersect2droites = Où
        End If
    End Function
    ''' <summary>
    ''' Same Cramer solve as Intersect2droites with the terms renamed: here C1 is Drt1's Y span and
    ''' B2, C2 are the X and Y offsets between the two start points.
    ''' </summary>
    Public Function IntersectionDroites2D(ByVal Drt1 As Droite, ByVal Drt2 As Droite) As Coordonnées
        '--------------------------------------------------------------------------------
        ' Nom.......:    IntersectionDroites2D
        ' Objet.....:    Détermine les coordones de l'intersection de 2 droites 2D.
        ' Remarque..:    Le projet Vallevo doit être ajouté en référence au projet.
        ' Date......:    01/10/02
        '----------------------------------------------------------------------------------
        'Défintions
        Dim coord As Coordonnées
        coord = New Coordonnées()
        '---------------------------------------------------------------------------------
        Dim A1 As Double 'Terme
        Dim B1 As Double 'Terme
        Dim C1 As Double 'Terme
        A1 = Drt1.Pt1.X - Drt1.Pt0.X
        B1 = Drt2.Pt0.X - Drt2.Pt1.X
        C1 = Drt1.Pt1.Y - Drt1.Pt0.Y
        Dim A2 As Double
        Dim B2 As Double
        Dim C2 As Double
        Dim Det As Double
        Dim Det1 As Double
        Dim Ip1 As Double
        A2 = Drt2.Pt0.Y - Drt2.Pt1.Y
        B2 = Drt2.Pt0.X - Drt1.Pt0.X
        C2 = Drt2.Pt0.Y - Drt1.Pt0.Y
        Det = A1 * A2 - B1 * C1
        If Det <> 0.0# Then
            Det1 = B2 * A2 - B1 * C2
            Ip1 = Det1 / Det
            coord.X = Ip1 * (Drt1.Pt1.X - Drt1.Pt0.X) + Drt1.Pt0.X
            coord.Y = Ip1 * (Drt1.Pt1.Y - Drt1.Pt0.Y) + Drt1.Pt0.Y
            coord.Z = Drt1.Pt0.Z
            Return coord
        End If
    End Function
    ''' <summary>
    ''' Substitutes y = Ap·x + Bp into the circle equation, giving Cp·x² + Dp·x + Ep = 0, solves for
    ''' both roots and returns the one nearer Où. A vertical line is handled apart because its slope
    ''' is undefined.
    ''' </summary>
    Public Function IntersectDroiteCercle(ByVal Drt As Droite, ByVal Crcl As Cercle, _
        ByVal Où As Coordonnées) As Coordonnées
        '--------------------------------------------------------------------------------------
        ' Nom.......:    IntersectDroiteCercle
        ' Objet.....:    Permet de déterminer les coordonnées de l'intersection d'une droite et d'un cercle.
        ' Paramètres:    Drt, Crcl -> Objets Droite et Cercle 
        '                Où -> Définit vers quel point de l'espace, il faut déterminer la
        '                      bonne intersection, une suite d'instructions le choisi à partir
        '                      des 2 possibilités en fonction de leur distance par rapport au
        '                      point
        ' Date......:    31/08/02
        '--------------------------------------------------------------------------------------
        Dim Vect1 As Vecteur
        ' Only the X and Y of the direction are used; both candidates take the circle centre's Z.
        Vect1 = New Vecteur(Drt.Pt0, Drt.Pt1)
        Dim Intersect1 As Coordonnées
        Dim Intersect2 As Coordonnées
        Intersect1.Z = Crcl.Centre.Z
        Intersect2.Z = Crcl.Centre.Z


        Dim X2 As Double, X1 As Double
        If Vect1.X <> 0.0# Then
            Dim Ap As Double, Bp As Double, Cp As Double, Dp As Double, Ep As Double

            ' Example: line through (0,0) and (1,0), centre (0,0), radius 1: Ap=0, Bp=0, Cp=1,
            ' Dp=0, Ep=-1, DpE=4, so X1=1 and X2=-1.
            Ap = Vect1.Y / Vect1.X
            Bp = Drt.Pt0.Y - Ap * Drt.Pt0.X
            Cp = 1.0# + Ap ^ 2
            Dp = 2.0# * Ap * Bp - (2.0# * Crcl.Centre.X + 2.0# * Crcl.Centre.Y * Ap)
            Ep = Bp ^ 2 + Crcl.Centre.X ^ 2 + Crcl.Centre.Y ^ 2 - (2.0# * Crcl.Centre.Y * Bp + Crcl.Rayon ^ 2)
            Dim DpE As Double
            DpE = Dp ^ 2 - 4.0# * Cp * Ep
            ' A negative discriminant means the line misses the circle; clamping to zero makes
            ' both roots -Dp/(2Cp), the foot of the perpendicular from the centre, so callers
            ' always get a point and must check it lies on the circle.
            If DpE < 0 Then DpE = 0
            X1 = (-Dp + Math.Sqrt(DpE)) / (2.0# * Cp)
            Intersect1.Y = Ap * X1 + Bp
            Intersect1.X = X1
            X2 = (-Dp - Math.Sqrt(DpE)) / (2.0# * Cp)
            Intersect2.Y = Ap * X2 + Bp
            Intersect2.X = X2
        Else
            Dim Delta As Double
            Intersect1.X = Drt.Pt0.X
            Intersect2.X = Intersect1.X
            ' Delta is the squared half-chord at this X; when it is not positive, both points stay
            ' at the centre's Y, which is again the foot of the perpendicular.
            Delta = Crcl.Rayon ^ 2 - (Intersect1.X - Crcl.Centre.X) ^ 2
            Intersect1.Y = Crcl.Centre.Y
            Intersect2.Y = Crcl.Centre.Y
            If Delta > 0 Then
                Intersect1.Y = Intersect1.Y + Math.Sqrt(Delta)
                Intersect2.Y = Intersect2.Y - Math.Sqrt(Delta)
            End If
        End If
        ' On equal distances the second root is returned.
        If DistPP(Où, Intersect1) < DistPP(Où, Intersect2) Then
            Return Intersect1
        Else
            Return Intersect2
        End If
    End Function
#End Region

#Region "Intersection de cercles"
    ''' <summary>
    ''' Builds the triangle made by the two centres and a crossing point, with sides d, r1 and r2.
    ''' Its height over d, Long2 = 2·area/d, is the half-chord, and Long3 = √(r1² − Long2²) is the
    ''' distance from C1 to the chord along the centre line. Example: centres (0,0) and (8,0), radii
    ''' 5 and 5: area 12, Long2=3, Long3=4, giving (4,3) and (4,-3).
    ''' </summary>
    Public Function Intersect2Cercles(ByVal C1 As Cercle, ByVal C2 As Cercle, ByVal Où As Coordonnées) As Coordonnées

        Dim V1 As Vecteur
        V1 = New Vecteur(C1.Centre, C2.Centre)
        Dim V2 As Vecteur
        Dim I1 As Coordonnées
        Dim I2 As Coordonnées
        Dim I3 As Coordonnées
        Dim I4 As Coordonnées
        Dim I5 As Coordonnées
        Dim Long1 As Double
        Dim Long2 As Double
        Dim Long3 As Double
        Dim Long4 As Double
        Dim minim As Double
        Dim Résultat As Coordonnées
        V2 = New Vecteur
        ' Où is the fallback when none of the four candidates passes the on-both-circles test.
        Résultat = Où
        'repère par rapport au premier cercle (ex. 01-01 O3(1))
        ' les coordonnées des 2 intersections sont :
        ' I1 (O3) et I2 (O3)

        Long1 = V1.Longueur
        Long2 = 2 * Surf3(Long1, C1.Rayon, C2.Rayon) / Long1
        ' Surf3 returns -1 when the sides form no triangle; clamping puts all candidates on the
        ' centre line, where they pass only if they really touch both circles.
        If Long2 < 0 Then Long2 = 0
        Long3 = Math.Sqrt(C1.Rayon ^ 2 - Long2 ^ 2)
        ' V1 is set to length Long3 so that V2, which divides by Long3, comes out perpendicular to
        ' it with length Long2.
        V1.Longueur = Long3
        V2.X = -Long2 * V1.Y / Long3
        V2.Y = Long2 * V1.X / Long3
        I1.X = C1.Centre.X + V1.X + V2.X
        I1.Y = C1.Centre.Y + V1.Y + V2.Y
        I1.Z = C1.Centre.Z
        I2.X = C1.Centre.X + V1.X - V2.X
        I2.Y = C1.Centre.Y + V1.Y - V2.Y
        I2.Z = C1.Centre.Z
        ' Long3 carries no sign, so the chord may lie on the far side of C1 when the angle at C1
        ' is obtuse; I3 and I4 cover that case by using −V1.
        I3.X = C1.Centre.X + V2.X - V1.X
        I3.Y = C1.Centre.Y + V2.Y - V1.Y
        I3.Z = C1.Centre.Z
        I4.X = C1.Centre.X - (V1.X + V2.X)
        I4.Y = C1.Centre.Y - (V1.Y + V2.Y)
        I4.Z = C1.Centre.Z
        ' Each candidate is kept only if it is nearer Où than the best so far and lies within an
        ' absolute 0.000001 of both circles; in the example above (-4,3) is rejected because it is
        ' about 12.4 from C2.
        minim = 10000000.0#
        Long1 = DistPP(Où, I1)
        If Long1 < minim AndAlso (Abs(DistPP(I1, C1.Centre.Coor) - C1.Rayon) < 0.000001 _
              And Abs(DistPP(I1, C2.Centre.Coor) - C2.Rayon) < 0.000001) Then
            minim = Long1
            Résultat = I1
        End If
        Long1 = DistPP(Où, I2)
        If Long1 < minim AndAlso (Abs(DistPP(I2, C1.Centre.Coor) - C1.Rayon) < 0.000001 _
              And Abs(DistPP(I2, C2.Centre.Coor) - C2.Rayon) < 0.000001) Then
            minim = Long1
            Résultat = I2
        End If

        Long1 = DistPP(Où, I3)
        If Long1 < minim AndAlso (Abs(DistPP(I3, C1.Centre.Coor) - C1.Rayon) < 0.000001 _
              And Abs(DistPP(I3, C2.Centre.Coor) - C2.Rayon) < 0.000001) Then
            minim = Long1
            Résultat = I3
        End If
        Long1 = DistPP(Où, I4)
        If Long1 < minim AndAlso (Abs(DistPP(I4, C1.Centre.Coor) - C1.Rayon) < 0.000001 _
              And Abs(DistPP(I4, C2.Centre.Coor) - C2.Rayon) < 0.000001) Then
            minim = Long1
            Résultat = I4
        End If
        Return Résultat
    End Function

    ''' <summary>
    ''' Heron's formula from the three side lengths; sides 8, 5, 5 give U=9, S2=144 and 12. It
    ''' returns -1 when S2 is negative, which happens when the lengths cannot form a triangle.
    ''' </summary>
    Public Function Surf3(ByVal A As Double, ByVal B As Double, ByVal C As Double) As Double
        Dim U As Double
        Dim S2 As Double
        U = (A + B + C) / 2
        S2 = U * (U - A) * (U - B) * (U - C)
        If S2 < 0 Then
            Surf3 = -1
        Else
            Surf3 = Math.Sqrt(S2)
        End If
    End Function
#End Region

#Region "Intersection d'une droite et d'une courbe"
    ''' <summary>
    ''' The plane goes through Drt.Pt0 with normal ProdVect(V0, Z), so it holds both the line and
    ''' the Z direction and cuts the curve wherever the curve crosses the line in plan. Each value
    ''' Crb.Uplan gives is turned into a point by Crb.Coor, and the one nearest Où wins.
    ''' </summary>
    Public Function IntersectDroiteCourbeLT(ByVal Drt As Droite, ByVal Crb As CourbeLT, _
  ByVal Où As Coordonnées) As Coordonnées

        Dim D As Double
        Dim MD As Double
        Dim Val As Double
        Dim Résultat As Coordonnées
        Dim L As Collection
        Dim PL As Plan
        Dim V0 As Vecteur
        Dim V1 As Vecteur
        Dim V As Vecteur

        Résultat = Où
        V0 = New Vecteur(Drt.Pt0, Drt.Pt1)
        V1 = New Vecteur(0, 0, 1)
        V = ProdVect(V0, V1)
        PL = New Plan(Drt.Pt0, V)
        L = Crb.Uplan(PL)
        ' The start distance of 1000000 means a point farther than that from Où is never chosen,
        ' and Où is then returned.
        MD = 1000000
        For Each Val In L
            D = DistPP(Où, Crb.Coor(Val))
            If D < MD Then
                MD = D
                Résultat = Crb.Coor(Val)
            End If
        Next
        Return Résultat

    End Function

#End Region

#Region "Intersection d'une droite et d'une Bézier"
    ''' <summary>
    ''' Uses the same vertical plane through the line as IntersectDroiteCourbeLT, but walks the
    ''' Bézier's points pairwise, testing each segment against the plane and collecting the crossing
    ''' points before picking the one nearest Où.
    ''' </summary>
    Public Function IntersectDroiteBézier(ByVal Drt As Droite, ByVal Bzr As Bézier, _
       ByVal Où As Coordonnées) As Coordonnées

        Dim J As Integer
        Dim MD As Double
        Dim D As Double
        Dim Val As Double
        Dim Résultat As Coordonnées
        Dim Dte As Droite
        Dim I As Coordonnées
        Dim L As Collection
        Dim PL As Plan
        Dim V0 As Vecteur
        Dim V1 As Vecteur

        V0 = New Vecteur(Drt.Pt0, Drt.Pt1)
        V1 = New Vecteur(0, 0, 1)
        PL = New Plan(Drt.Pt0, ProdVect(V0, V1))
        L = New Collection
        MD = 1000000
        Résultat = Où
        ' One Droite is reused for every segment; only its two end points change in the loop.
        Dte = New Droite(0, 1)
        For J = 1 To Bzr.NbPoints - 1
            Dte.Pt0 = Bzr(J)
            Dte.Pt1 = Bzr(J + 1)
            D = Dte.Uplan(PL)
            ' The range is open at U0 and closed at U1, so a crossing exactly at a point shared by
            ' two segments is counted once, with the segment that ends there.
            If D > Dte.U0 And D <= Dte.U1 Then
                L.Add(Dte.Coor(D))
            End If
        Next
        If L.Count > 0 Then
            For Each I In L
                D = DistPP(I, Où)
                If D < MD Then
                    MD = D
                    Résultat = I
                End If
            Next
        End If
        Return Résultat

    End Function


#End Region

#Region "Intersection d'un cercle et d'une courbe"
    ''' <summary>
    ''' Tests each straight segment of the curve against the circle and keeps the valid crossing
    ''' nearest Où, or Où when no segment meets the circle.
    ''' </summary>
    Public Function IntersectCercleCourbeLT(ByVal Crcl As Cercle, _
         ByVal Crb As CourbeLT, ByVal Où As Coordonnées) As Coordonnées

        Dim Drt As Droite
        Dim D As Double
        Dim MD As Double
        Dim Val As Double
        Dim Résultat As Coordonnées
        Dim I1 As Coordonnées
        Dim I As Integer

        MD = 1000000
        Résultat = Où
        Drt = New Droite(0, 1)
        For I = 1 To Crb.Points.Count - 1
            Drt.Pt0 = DirectCast(Crb.Points.Item(I), Coordonnées)
            Drt.Pt1 = DirectCast(Crb.Points.Item(I + 1), Coordonnées)
            ' Each segment is tested as a full line, once for the crossing nearest each of its
            ' ends, so both crossings are tried. Only a point on the circle whose Upoint value
            ' lies in 0..1 is kept, which rejects a miss and points on the line beyond the segment.
            For Each Bout As Coordonnées In {Drt.Pt0, Drt.Pt1}
                I1 = IntersectDroiteCercle(Drt, Crcl, Bout)
                Val = Drt.Upoint(I1)
                ' The on-circle tolerance scales with the radius, which rejects the
                ' foot-of-perpendicular point IntersectDroiteCercle returns when the line misses.
                If Val >= 0 And Val <= 1 And Abs(DistPP(I1, Crcl.Centre.Coor) - Crcl.Rayon) <= Crcl.Rayon * 0.000001 Then
                    D = DistPP(Où, I1)
                    If D < MD Then
                        MD = D
                        Résultat = I1
                    End If
                End If
            Next
        Next
        Return Résultat
    End Function

#End Region

#Region "Intersection de 2 courbes"
    ''' <summary>
    ''' Compares every segment of Crb1 with every segment of Crb2, so the work grows with the
    ''' product of the two point counts. DistDD fills I1 for each pair, and only pairs whose
    ''' returned value is under 1000000 are considered.
    ''' </summary>
    Public Function Intersect2CourbeLT(ByVal Crb1 As CourbeLT, _
         ByVal Crb2 As CourbeLT, ByVal Où As Coordonnées) As Coordonnées

        Dim D1 As New Droite(0, 1)
        Dim D2 As New Droite(0, 1)
        Dim I1 As Coordonnées
        Dim I As Integer
        Dim J As Integer
        Dim D As Double
        Dim MD As Double
        Dim Résultat As Coordonnées

        MD = 1000000
        Résultat = Où

        For I = 1 To Crb1.Points.Count - 1
            D1.Pt0 = DirectCast(Crb1.Points.Item(I), Coordonnées)
            D1.Pt1 = DirectCast(Crb1.Points.Item(I + 1), Coordonnées)

            For J = 1 To Crb2.Points.Count - 1

                D2.Pt0 = DirectCast(Crb2.Points.Item(J), Coordonnées)
                D2.Pt1 = DirectCast(Crb2.Points.Item(J + 1), Coordonnées)

                ' I1 comes back from DistDD through its last argument and is then measured against
                ' Où.
                D = DistDD(D1, D2, False, I1)
                If D < 1000000 Then
                    D = DistPP(I1, Où)
                    If D < MD Then
                        MD = D
                        Résultat = I1
                    End If
                End If
            Next J
        Next I
        Return Résultat
    End Function

#End Region

#Region "Intersection d'une courbe et d'une Bézier"
    ''' <summary>
    ''' Same double segment loop as Intersect2CourbeLT, with the second chain taken from the
    ''' Bézier's Lieu point list instead of a curve's Points.
    ''' </summary>
    Public Function IntersectCourbeLTBézier(ByVal Crb1 As CourbeLT, _
       ByVal Bzr As Bézier, ByVal Où As Coordonnées) As Coordonnées

        Dim D1 As New Droite(0, 1)
        Dim D2 As New Droite(0, 1)
        Dim I1 As Coordonnées
        Dim I As Integer
        Dim J As Integer
        Dim D As Double
        Dim MD As Double
        Dim Résultat As Coordonnées

        MD = 1000000
        Résultat = Où

        For I = 1 To Crb1.Points.Count - 1
            D1.Pt0 = DirectCast(Crb1.Points.Item(I), Coordonnées)
            D1.Pt1 = DirectCast(Crb1.Points.Item(I + 1), Coordonnées)

            For J = 1 To Bzr.Lieu.Count - 1

                ' Lieu is read with the same 1-based Item access and cast to Coordonnées as the
                ' curve points.
                D2.Pt0 = DirectCast(Bzr.Lieu.Item(J), Coordonnées)
                D2.Pt1 = DirectCast(Bzr.Lieu.Item(J + 1), Coordonnées)

                D = DistDD(D1, D2, False, I1)
                If D < 1000000 Then
                    D = DistPP(I1, Où)
                    If D < MD Then
                        MD = D
                        Résultat = I1
                    End If
                End If
            Next J
        Next I
        Return Résultat
    End Function

#End Region
#End Region

End Module
