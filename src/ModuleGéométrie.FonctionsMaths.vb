' Geometry routines that intersect curves, Bézier point polygons and gridded surfaces with a
' plane, intersect two or three planes, build common perpendiculars and projections, solve
' quadratics and cubics, and hatch a contour. Int2Pln builds a third plane across the other two
' and hands all three to Int3Pl, which solves them by Cramer's rule through Déterminant.
' RacineDegré3 falls back to RacineDegré2 when its leading coefficient vanishes, and it uses Rac3
' for real cube roots. IntSurfPln gets grid crossings from PointCoupure, keyed by edge, and chains
' them into curves. Hachure collects the parameters at which one hatch line crosses each contour
' element and keeps them sorted; it then pairs them into segments, adds those to the shared
' Géométrie collection and adds to Surf.
Partial Module ModuleGéométrie

    ' FONCTIONS MATHS
    Const Pi As Double = 3.1415926535897931


    ' =========================================================================================
    ' =                                                                                       =
    ' = INTERSECTION COURBE / PLAN                                                            =
    ' = INTERSECTION BEZIER PAR UN PLAN                                                       =
    ' =                                                                                       =
    ' =========================================================================================


    Function IntCrbPln(ByVal Crb As CourbeLT, ByVal Pln As Plan) As Microsoft.VisualBasic.Collection

        ' The crossing parameters come from Crb.Uplan, and each one becomes a point through
        ' Crb(U), in the order Uplan returns them. An empty parameter list gives an empty
        ' collection.
        Dim CltInt As New Microsoft.VisualBasic.Collection
        ' Liste des points d'intersection
        Dim lstU As Microsoft.VisualBasic.Collection
        ' Liste des valeurs du paramètre des points d'intersection
        Dim U As Double

        lstU = Crb.Uplan(Pln)

        For Each U In lstU
            CltInt.Add(Crb(U))
        Next

        Return CltInt

    End Function

    ''' <summary>
    ''' Intersects Pln with the polygon through Bzr(1) to Bzr(NbPoints), one straight segment at a
    ''' time, so the result is the crossings of those joined points, not of a smooth curve. Fewer
    ''' than two points gives an empty collection.
    ''' </summary>
    Function IntBzrPln(ByVal Bzr As Bézier, ByVal Pln As Plan) As Microsoft.VisualBasic.Collection

        Dim CltInt As New Microsoft.VisualBasic.Collection
        Dim DrtCrb As Droite
        Dim I As Integer
        Dim U As Double

        ' One Droite is reused for every segment. Only its ends change, and the range given by New
        ' Droite(0, 1) is kept for all of them.
        DrtCrb = New Droite(0, 1)

        For I = 1 To Bzr.NbPoints - 1

            DrtCrb.Pt0 = Bzr(I)
            DrtCrb.Pt1 = Bzr(I + 1)

            U = DrtCrb.Uplan(Pln)

            ' With u0 at the segment's start, the start is excluded and the end included. A plane
            ' through a point shared by two segments therefore yields that point once, from the
            ' segment ending there, and a crossing exactly at Bzr(1) is never returned.
            If U > DrtCrb.u0 And U <= DrtCrb.u1 Then

                CltInt.Add(DrtCrb(U))

            End If

        Next

        Return CltInt

    End Function

    ''' <summary>
    ''' Section of a Surface or a SurfaceBézier by a plane, as visible CourbeLT, one per separate
    ''' piece. The surface's Trame (filled by Valider) is read as a grid: every grid edge whose
    ''' ends lie on both sides of the plane gives a crossing, each grid cell joins the crossings on
    ''' its sides, and the joined pieces are chained into curves. A surface with no Trame, or that
    ''' the plane misses, gives an empty collection.
    ''' </summary>
    Function IntSurfPln(ByVal Srf As Object, ByVal Pln As Plan) As Microsoft.VisualBasic.Collection

        Dim Courbes As New Microsoft.VisualBasic.Collection
        ' Srf is read late-bound, so any object exposing a Trame grid works here.
        Dim Trame(,) As Coordonnées = Srf.Trame
        If Trame Is Nothing Then Return Courbes
        ' Trame holds (Nu + 1) × (Nv + 1) nodes, and cells run from I = 0 to Nu − 1 and J = 0 to
        ' Nv − 1. A single row or column of nodes gives no cell and so no curve.
        Dim Nu As Integer = UBound(Trame, 1)
        Dim Nv As Integer = UBound(Trame, 2)
        Dim F(Nu, Nv) As Double
        ' Points de coupure, indexés par leur arête ("H" ou "V", puis les indices de son premier noeud)
        Dim Coupures As New Microsoft.VisualBasic.Collection
        ' Segments de section, un par cellule traversée (deux pour une cellule en selle)
        Dim Segments As New Microsoft.VisualBasic.Collection
        Dim Arêtes As Microsoft.VisualBasic.Collection
        Dim Clé As String
        Dim I, J, K As Integer

        ' Signed distance of each node to the plane, read as a·x + b·y + c·z = D.
        For I = 0 To Nu
            For J = 0 To Nv
                ' The distance is not divided by the normal's length. Only signs and the ratio in
                ' PointCoupure are used, and scaling changes neither.
                F(I, J) = Pln.a * Trame(I, J).X + Pln.b * Trame(I, J).Y + Pln.c * Trame(I, J).Z - Pln.D
            Next
        Next

        For I = 0 To Nu - 1
            For J = 0 To Nv - 1
                ' The four sides are taken in turn around the cell, so pairing consecutive
                ' crossings never makes two pieces cross, even in a saddle cell.
                Arêtes = New Microsoft.VisualBasic.Collection
                ' A node exactly on the plane tests as non-negative, so it sides with the positive
                ' nodes. Keys name each edge by its lower-index node, so the two cells sharing an
                ' edge produce the same key.
                If (F(I, J) < 0) <> (F(I, J + 1) < 0) Then Arêtes.Add("H" & I & " " & J)
                If (F(I, J + 1) < 0) <> (F(I + 1, J + 1) < 0) Then Arêtes.Add("V" & I & " " & J + 1)
                If (F(I + 1, J + 1) < 0) <> (F(I + 1, J) < 0) Then Arêtes.Add("H" & I + 1 & " " & J)
                If (F(I + 1, J) < 0) <> (F(I, J) < 0) Then Arêtes.Add("V" & I & " " & J)
                ' Signs flip an even number of times around a closed loop, so Arêtes holds 0, 2 or
                ' 4 keys. The pairs are (1, 2) and, for a saddle cell, also (3, 4).
                For K = 1 To Arêtes.Count - 1 Step 2
                    Segments.Add(New String() {Arêtes(K), Arêtes(K + 1)})
                Next
                For Each Clé In Arêtes
                    ' Each edge's point is computed once and stored under its key. Contains is
                    ' needed because Collection.Add throws on a key already present, which happens
                    ' for every edge shared by two cells.
                    If Not Coupures.Contains(Clé) Then Coupures.Add(PointCoupure(Trame, F, Clé), Clé)
                Next
            Next
        Next

        ' Each piece is grown at both ends with the pieces that share its end crossings.
        Dim Chaîne As Microsoft.VisualBasic.Collection
        Dim Seg() As String
        Dim Trouvé As Boolean
        ' An edge touches at most two cells, and each cell uses an edge in at most one piece, so
        ' each key ends at most two pieces and growing a chain never has to choose between
        ' branches. Open chains stop at crossings on the grid border. For a closed section the
        ' last piece brings the first key back, so the chain ends where it began.
        Do While Segments.Count > 0
            Seg = Segments(1)
            Segments.Remove(1)
            Chaîne = New Microsoft.VisualBasic.Collection
            Chaîne.Add(Seg(0))
            Chaîne.Add(Seg(1))
            Do
                Trouvé = False
                ' The scan restarts from 1 after every match, through Exit For, because Remove
                ' shifts the later indices.
                For K = 1 To Segments.Count
                    Seg = Segments(K)
                    If Seg(0) = Chaîne(Chaîne.Count) Or Seg(1) = Chaîne(Chaîne.Count) Then
                        If Seg(0) = Chaîne(Chaîne.Count) Then Chaîne.Add(Seg(1)) Else Chaîne.Add(Seg(0))
                        Segments.Remove(K)
                        Trouvé = True
                        Exit For
                    ElseIf Seg(0) = Chaîne(1) Or Seg(1) = Chaîne(1) Then
                        ' Adding with Before set to 1 puts the new key ahead of the current first
                        ' one, growing the chain backward.
                        If Seg(0) = Chaîne(1) Then Chaîne.Add(Seg(1), , 1) Else Chaîne.Add(Seg(0), , 1)
                        Segments.Remove(K)
                        Trouvé = True
                        Exit For
                    End If
                Next
            Loop While Trouvé

            ' Keys are replaced by points only here, after chaining, so joins were matched on
            ' exact strings rather than on floating-point coordinates.
            Dim Lieu As New Microsoft.VisualBasic.Collection
            For Each Clé In Chaîne
                Lieu.Add(Coupures(Clé))
            Next
            Dim Crb As New CourbeLT(Lieu)
            Crb.Visible = True
            Courbes.Add(Crb)
        Loop

        Return Courbes

    End Function

    ''' <summary>
    ''' Crossing of the plane on one edge of the grid, interpolated between its two nodes from their
    ''' signed distances F. The key is "H" for an edge from (I, J) to (I, J + 1), "V" for one from
    ''' (I, J) to (I + 1, J), followed by I and J.
    ''' </summary>
    Private Function PointCoupure(ByVal Trame(,) As Coordonnées, ByVal F(,) As Double, ByVal Clé As String) As Coordonnées

        ' Example: key "V3 5" gives I0 = 3 and J0 = 5, and because it is a V edge, I1 = 4 and J1 =
        ' 5.
        Dim Indices() As String = Clé.Substring(1).Split(" "c)
        Dim I0 As Integer = CInt(Indices(0))
        Dim J0 As Integer = CInt(Indices(1))
        Dim I1 As Integer = I0
        Dim J1 As Integer = J0
        If Clé.StartsWith("H") Then J1 += 1 Else I1 += 1
        ' The ends have opposite signs, so T lies between 0 and 1.
        Dim T As Double = F(I0, J0) / (F(I0, J0) - F(I1, J1))
        Dim A As Coordonnées = Trame(I0, J0)
        Dim B As Coordonnées = Trame(I1, J1)
        Return New Coordonnées(A.X + T * (B.X - A.X), A.Y + T * (B.Y - A.Y), A.Z + T * (B.Z - A.Z))

    End Function


    ' =========================================================================================
    ' =                                                                                       =
    ' = INTERSECTION DROITE / PLAN                                                            =
    ' = INTERSECTION PLAN / PLAN COURBE                                                       =
    ' = INTERSECTION 3 PLANS                                                                  =
    ' =                                                                                       =
    ' =========================================================================================

    Public Function Int2Pln(ByVal Pln1 As Plan, ByVal Pln2 As Plan) As Droite

        Dim Drt As Droite
        Dim Pln3 As Plan
        Dim Pt As Point3D
        Dim VcnPln1 As Vecteur
        Dim VcnPln2 As Vecteur
        Dim VcnPln3 As Vecteur

        VcnPln1 = New Vecteur(Pln1.a, Pln1.b, Pln1.c)
        VcnPln2 = New Vecteur(Pln2.a, Pln2.b, Pln2.c)

        ' The line's direction is perpendicular to both normals. It is exactly zero only when the
        ' normals are parallel, and then the result is an invisible Droite with no computed
        ' position.
        VcnPln3 = ProdVect(VcnPln1, VcnPln2)

        If VcnPln3.Longueur = 0.0 Then

            Drt = New Droite(0, 1)
            Drt.Visible = False

        Else

            ' Pln3 passes through the origin with the line's direction as its normal. It therefore
            ' crosses the line at a single point, the line's point nearest the origin, which
            ' Int3Pl finds as the meeting of all three planes.
            Pln3 = New Plan(New Coordonnées, VcnPln3)
            Pt = Int3Pl(Pln1, Pln2, Pln3)
            Drt.Pt0 = Pt.Coor
            ' Pt1 is set from the base point before Pt0 is moved, so the two ends lie
            ' 1000·Unité·VcnPln3 on either side of it. The direction is not normalised, so the
            ' length also scales with the normals. Example: normals (0, 0, 1) and (1, 0, 0) give a
            ' direction along Y, Pln3 is y = 0, the base point is the origin, and the segment runs
            ' along the Y axis.
            Drt.Pt1.X = Drt.Pt0.X + VcnPln3.X * 1000 * Unité
            Drt.Pt1.Y = Drt.Pt0.Y + VcnPln3.Y * 1000 * Unité
            Drt.Pt1.Z = Drt.Pt0.Z + VcnPln3.Z * 1000 * Unité
            Drt.Pt0.X = Drt.Pt0.X - VcnPln3.X * 1000 * Unité
            Drt.Pt0.Y = Drt.Pt0.Y - VcnPln3.Y * 1000 * Unité
            Drt.Pt0.Z = Drt.Pt0.Z - VcnPln3.Z * 1000 * Unité
            Drt.u0 = 0
            Drt.u1 = 1
            Drt.Visible = True
            Drt.Style = StyleContinu
            Drt.Largeur = 1
            Drt.Couleur = CouleurParDéfaut

        End If

        Return Drt

    End Function

    Public Function Int3Pl(ByVal Pln1 As Plan, ByVal Pln2 As Plan, ByVal Pln3 As Plan) As Point3D

        Dim D As Double
        Dim Mat(0 To 2, 0 To 2) As Double
        Dim MatDét(0 To 2, 0 To 2) As Double
        Dim Pt As New Point3D(0, 0, 0)

        Mat(0, 0) = Pln1.a
        Mat(0, 1) = Pln1.b
        Mat(0, 2) = Pln1.c
        Mat(1, 0) = Pln2.a
        Mat(1, 1) = Pln2.b
        Mat(1, 2) = Pln2.c
        Mat(2, 0) = Pln3.a
        Mat(2, 1) = Pln3.b
        Mat(2, 2) = Pln3.c

        D = Déterminant(Mat)

        ' Below 10⁻⁹ the planes are taken to have no single common point; the point is marked
        ' invisible and its coordinates stay 0. Otherwise each coordinate is the determinant with
        ' that column replaced by the planes' D values, divided by the determinant D. For planes x
        ' = 1, y = 2 and z = 3 the matrix is the identity, the first replaced matrix has
        ' determinant 1, and X = 1.
        If Math.Abs(D) > 10 ^ -9 Then

            Pt.Visible = True
            MatDét(0, 0) = Pln1.D
            MatDét(1, 0) = Pln2.D
            MatDét(2, 0) = Pln3.D
            MatDét(0, 1) = Mat(0, 1)
            MatDét(1, 1) = Mat(1, 1)
            MatDét(2, 1) = Mat(2, 1)
            MatDét(0, 2) = Mat(0, 2)
            MatDét(1, 2) = Mat(1, 2)
            MatDét(2, 2) = Mat(2, 2)
            Pt.X = Déterminant(MatDét) / D

            MatDét(0, 0) = Mat(0, 0)
            MatDét(1, 0) = Mat(1, 0)
            MatDét(2, 0) = Mat(2, 0)
            MatDét(0, 1) = Pln1.D
            MatDét(1, 1) = Pln2.D
            MatDét(2, 1) = Pln3.D
            MatDét(0, 2) = Mat(0, 2)
            MatDét(1, 2) = Mat(1, 2)
            MatDét(2, 2) = Mat(2, 2)
            Pt.Y = Déterminant(MatDét) / D

            MatDét(0, 0) = Mat(0, 0)
            MatDét(1, 0) = Mat(1, 0)
            MatDét(2, 0) = Mat(2, 0)
            MatDét(0, 1) = Mat(0, 1)
            MatDét(1, 1) = Mat(1, 1)
            MatDét(2, 1) = Mat(2, 1)
            MatDét(0, 2) = Pln1.D
            MatDét(1, 2) = Pln2.D
            MatDét(2, 2) = Pln3.D
            Pt.Z = Déterminant(MatDét) / D

        Else

            Pt.Visible = False

        End If

        Int3Pl = Pt

    End Function

    Public Function Déterminant(ByVal Matrice(,) As Double) As Double

        Dim D As Double

        ' Rule of Sarrus for a 3 × 3 array indexed 0 to 2: the three diagonal products minus the
        ' three anti-diagonal ones, regrouped over these three lines. The identity gives 1.
        D = Matrice(0, 0) * Matrice(1, 1) * Matrice(2, 2) - Matrice(0, 2) * Matrice(1, 1) * Matrice(2, 0)
        D = D + Matrice(0, 1) * Matrice(1, 2) * Matrice(2, 0) - Matrice(0, 0) * Matrice(1, 2) * Matrice(2, 1)
        D = D + Matrice(0, 2) * Matrice(1, 0) * Matrice(2, 1) - Matrice(0, 1) * Matrice(1, 0) * Matrice(2, 2)

        Return D

    End Function


    ' =========================================================================================
    ' =                                                                                       =
    ' = DROITES PERPENDICULAIRES COMMUNES 2 DROITES                                           =
    ' = PROJETE UN POINT SUR UNE DROITE                                                       =
    ' = PROJETE UN POINT SUR UN CERCLE                                                        =
    ' = PROJETE UN POINT SUR UN PLAN                                                          =
    ' =                                                                                       =
    ' =========================================================================================

    Public Function PerpendiculaireCommune(ByVal Drt1 As Droite, ByVal Drt2 As Droite) As Droite

        Dim Drt As Droite
        Dim Pln As Plan
        Dim Alpha As Double
        Dim VcnDrt1 As Vecteur
        Dim VcnDrt2 As Vecteur
        Dim VcnP3 As Vecteur
        Dim VcnPln As Vecteur

        VcnDrt1 = New Vecteur(Drt1.Pt0, Drt1.Pt1)
        VcnDrt2 = New Vecteur(Drt2.Pt0, Drt2.Pt1)
        ' VcnP3 = d1 × d2 is the direction of the common perpendicular. VcnPln = d2 × VcnP3 is
        ' normal to both d2 and VcnP3, so the plane through Drt2.Pt0 with that normal holds Drt2
        ' and runs along the perpendicular direction, and Drt1 meets it at Drt1's foot of the
        ' common perpendicular.
        VcnP3 = ProdVect(VcnDrt1, VcnDrt2)
        VcnPln = ProdVect(VcnDrt2, VcnP3)
        Drt = New Droite(0, 1)
        Drt.Visible = False

        ' Parallel lines make d1 × d2 zero, and the invisible Drt from above is returned. The
        ' 0.001 bound applies to unnormalised vectors, so it also depends on the lengths of the
        ' two given segments.
        If VcnPln.Longueur < 0.001 Then Return Drt
        VcnPln.Longueur = 1
        Pln = New Plan(Drt2.Pt0, VcnPln)
        Drt = New Droite(0, 1)
        Drt.Pt0 = IntDrtPln(Drt1, Pln)
        ' The end on Drt2 is the point Drt2 gives at the parameter Upoint returns for Pt0. Because
        ' Pt0 lies in the plane through Drt2 running along the perpendicular, that point is the
        ' other end of the common perpendicular.
        Alpha = Drt2.Upoint(Drt.Pt0)
        Drt.Pt1 = Drt2(Alpha)
        Return Drt

    End Function

    Public Function ProjectPtDrt(ByVal Pt As Coordonnées, ByVal Drt As Droite) As Coordonnées

        Dim Alpha As Double
        Dim Vecteur1 As Vecteur
        Dim Vecteur2 As Vecteur

        Vecteur1.X = Drt.Pt1.X - Drt.Pt0.X
        Vecteur1.Y = Drt.Pt1.Y - Drt.Pt0.Y
        Vecteur1.Z = Drt.Pt1.Z - Drt.Pt0.Z
        Vecteur2.X = Pt.X - Drt.Pt0.X
        Vecteur2.Y = Pt.Y - Drt.Pt0.Y
        Vecteur2.Z = Pt.Z - Drt.Pt0.Z
        ' Alpha measures the projection in units of the segment from Pt0 to Pt1. With Pt0 = (0, 0,
        ' 0), Pt1 = (2, 0, 0) and Pt = (1, 5, 0), the dot product is 2 and the squared length is
        ' 4, so Alpha = 0.5. Equal ends give 0 / 0.
        Alpha = ProdScal(Vecteur1, Vecteur2) / Vecteur1.Longueur ^ 2

        Return Drt(Alpha)

    End Function

    Public Function ProjectPtPln(ByVal Pt As Coordonnées, ByVal pln As Plan) As Coordonnées

        Dim Pt1 As Coordonnées

        ' The point is carried into the plane's own frame, its third coordinate is dropped, and it
        ' is carried back with the same matrix and offset. Only what lies along the frame's first
        ' two axes is kept.
        Pt1 = Replace(Pt, pln.Matrice, pln.Décalage)
        Pt1.Z = 0
        Return Déplace(Pt1, pln.Matrice, pln.Décalage)

    End Function

    Public Function ProjectPtCrcl(ByVal pt As Coordonnées, ByVal Crcl As Cercle) As Coordonnées

        Dim Pt1 As Coordonnées

        ' These are the same steps in the circle's frame, so the result lies in the circle's plane
        ' but not necessarily on the circle itself.
        Pt1 = Replace(pt, Crcl.Matrice, Crcl.Vecteur)
        Pt1.Z = 0
        Return Déplace(Pt1, Crcl.Matrice, Crcl.Vecteur)

    End Function

    ' =========================================================================================

    Function Rac3(ByVal P3 As Double) As Double

        On Error Resume Next
        ' Raising the absolute value to the power and restoring the sign gives a real root for
        ' negative input: −8 gives 2 × −1 = −2, and 0 gives 0.
        Return Math.Abs(P3) ^ (1 / 3) * Math.Sign(P3)

    End Function


    ' =========================================================================================
    ' =                                                                                       =
    ' = RECHERCHE DES RACINES D'UNE EQUATION DE DEGRE 2 OU DE DEGRE 3                         =
    ' =                                                                                       =
    ' =========================================================================================

    ' Résolution équation du 3ème degré
    ' =================================
    ' Algorithme à partir de Bezout

    Public Function RacineDegré3(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal d As Double) As Microsoft.VisualBasic.Collection

        Dim Phi As Double
        Dim DeltaPr As Double
        Dim P As Double
        Dim Q As Double
        Dim Translation As Double
        Dim I As Short

        ' A near-zero leading coefficient hands the problem to RacineDegré2, which in turn drops
        ' to a linear solve when its own leading coefficient is near zero.
        If Math.Abs(a) < 10 ^ -10 Then

            RacineDegré3 = RacineDegré2(b, c, d)

        Else

            RacineDegré3 = New Microsoft.VisualBasic.Collection

            ' Substituting x = t + Translation gives the depressed cubic t³ + P·t + Q = 0, and
            ' 13.5 is 27 / 2, so Q's first term is 2b³ / (27a³). DeltaPr then picks the case:
            ' negative for three distinct real roots, zero for a repeated root, positive for one
            ' real root.
            Translation = -b / (3 * a)
            P = c / a - b ^ 2 / (3 * a ^ 2)
            Q = b ^ 3 / (a ^ 3 * 13.5) + d / a - b * c / (3 * a ^ 2)
            DeltaPr = Q ^ 2 / 4 + P ^ 3 / 27

            ' Snapping tiny values to zero lets a nearly repeated root take the exact DeltaPr = 0
            ' branch.
            If Math.Abs(P) < 10 ^ -10 Then P = 0
            If Math.Abs(DeltaPr) < 10 ^ -10 Then DeltaPr = 0

            If DeltaPr < 0 Then

                ' Phi is clamped to [−1, 1] so rounding cannot push Acos out of its domain.
                ' Example: x³ − 6x² + 11x − 6 gives Translation 2, P = −1, Q = 0 and Phi = 0, and
                ' the loop yields 3, 1 and 2 in that order.
                If P <> 0 Then Phi = -Q / 2 / Math.Sqrt(-P ^ 3 / 27)
                If Math.Abs(Phi) > 1 Then Phi = Math.Sign(Phi)

                For I = 0 To 2
                    RacineDegré3.Add(2 * Math.Sqrt(-P / 3) * Math.Cos((Math.Acos(Phi) + 2 * I * Pi) / 3) + Translation)
                Next

            ElseIf DeltaPr = 0 Then

                ' P = 0 together with DeltaPr = 0 means a triple root, given once. Otherwise
                ' −3Q/(2P) is the double root, listed once, and 3Q/P is the simple root.
                If P = 0 Then
                    RacineDegré3.Add(Translation)
                Else
                    RacineDegré3.Add(-3 * Q / (2 * P) + Translation)
                    RacineDegré3.Add(3 * Q / P + Translation)
                End If

            Else

                ' This is the single real root from Cardano's formula. Rac3 takes the cube roots
                ' because either radicand may be negative.
                RacineDegré3.Add(Rac3(-Q / 2 + Math.Sqrt(DeltaPr)) + Rac3(-Q / 2 - Math.Sqrt(DeltaPr)) + Translation)

            End If

        End If

    End Function


    ' Résolution équation du 2ème degré
    ' ================================

    Public Function RacineDegré2(ByVal a As Double, ByVal b As Double, ByVal c As Double) As Microsoft.VisualBasic.Collection

        Dim Delta As Double
        Dim ListeSolutions As New Microsoft.VisualBasic.Collection

        ' A near-zero a gives the linear root −c/b, or no root when b is also near zero. Delta is
        ' compared with 0 exactly, with no tolerance.
        If Math.Abs(a) < 10 ^ -10 Then

            If Math.Abs(b) > 10 ^ -10 Then ListeSolutions.Add(-c / b)

        Else

            ' Calcul du discriminant
            ' ======================
            Delta = b ^ 2 - 4 * a * c

            ' Recherche des racines
            ' =====================
            If Delta < 0 Then GoTo Fin
            If Delta = 0 Then ListeSolutions.Add(-b / (2 * a))
            ' Roots are listed with the + square root first: x² − 3x + 2 has Delta = 1 and gives
            ' 2, then 1. A negative Delta returns the empty collection.
            If Delta > 0 Then ListeSolutions.Add((-b + Math.Sqrt(Delta)) / (2 * a))
            If Delta > 0 Then ListeSolutions.Add((-b - Math.Sqrt(Delta)) / (2 * a))

        End If

Fin:    Return ListeSolutions

    End Function


    ' =========================================================================================
    ' =                                                                                       =
    ' = HACHURES D'UN CONTOUR                                                                 =
    ' =                                                                                       =
    ' =========================================================================================

    Public Sub Hachure(ByVal Drt As Droite,
                       ByVal Contour As Microsoft.VisualBasic.Collection,
                       ByVal Dess1 As Dessin,
                       ByVal IDFigure As Long)

        ' Variables locales
        ' =================
        Dim C As Object
        Dim Classe As String
        Dim Drt1 As Droite
        Dim A1 As Double, A2 As Double, A3 As Double, A4 As Double
        Dim B1 As Double, B2 As Double
        Dim Ya As Double
        Dim Upoint As Double
        Dim I As Integer
        Dim H As Integer
        Dim Pt1 As Coordonnées
        Dim Pt2 As Coordonnées
        Dim Crc1 As Cercle
        Dim VcnDrt As Vecteur
        Dim Pente As Double
        Dim OrdOrigine As Double
        Dim A As Double
        Dim B As Double
        Dim C1 As Double
        Dim Det As Double
        Dim Alpha As Double
        Dim Drt0 As Droite
        ' Lst holds the crossing parameters along Drt, kept in increasing order as they arrive.
        ' Drt itself is treated as unbounded; only each contour element's own range limits a
        ' crossing.
        Dim Lst As New Microsoft.VisualBasic.Collection
        Dim Cltf As CourbeLT
        Dim DrtCrb As Droite
        Dim XmA As Double
        Dim XmB As Double
        Dim YmA As Double
        Dim YmB As Double
        Dim XDA As Double
        Dim YDA As Double
        Dim DetC As Double
        Dim Ubzr As Double
        Dim Bzr1 As Bézier
        Dim Drt0Bzr As Droite
        Dim PlnBzr As Plan
        Dim VnBzr As Vecteur
        Dim Drt0Vn As Vecteur
        Dim NormaleBzr As Vecteur
        Dim I0Bzr As Integer
        Dim K0Bzr As Integer

        ' Pour retrouver les points d'intersection droit-contour,
        ' on recherche les extrémités des éléments du contour 
        ' dans le sens coordonnées absolues.
        ' Il faut donc les transformer
        ' Et faire inverse des points d'intersection pour être dans le système de coordonnées du dessin
        ' ============================================================================================
        For Each C In Contour

            Classe = C.GetType.ToString

            ' Elements are matched by their full runtime type name, so an element of any other
            ' type, or a renamed type, is skipped with no crossing. Each matched element is first
            ' passed through Monter with the drawing's matrix, and crossings are solved in X and
            ' Y.
            Select Case Classe

                Case "Vallevo.ModuleGéométrie+Droite"

                    ' Caractéristiques droite par ax + by + c = 0
                    ' ===========================================
                    Drt1 = Monter(C, Dess1.Matrice, Nothing)
                    ' Writing Drt1.Pt0 + u·(Drt1.Pt1 − Drt1.Pt0) = Drt.Pt0 + s·(Drt.Pt1 − Drt.Pt0)
                    ' in X and Y gives A1·u + B1·s = A3 and A2·u + B2·s = A4. Cramer's rule solves
                    ' for u, and a zero determinant means the lines are parallel.
                    A1 = Drt1.Pt1.X - Drt1.Pt0.X
                    B1 = Drt.Pt0.X - Drt.Pt1.X
                    A2 = Drt1.Pt1.Y - Drt1.Pt0.Y
                    B2 = Drt.Pt0.Y - Drt.Pt1.Y
                    A3 = Drt.Pt0.X - Drt1.Pt0.X
                    A4 = Drt.Pt0.Y - Drt1.Pt0.Y

                    ' Point en x,y intersection entre Drt et chacune des droites du contour
                    ' =====================================================================
                    If A1 * B2 - B1 * A2 = 0 Then GoTo Suite1
                    Upoint = (A3 * B2 - B1 * A4) / (A1 * B2 - B1 * A2)
                    ' Both bounds u0 and u1 are inclusive, so a corner shared by two contour lines
                    ' is found by both of them.
                    If Upoint < Drt1.u0 Then GoTo Suite1
                    If Upoint > Drt1.u1 Then GoTo Suite1

                    ' Recherche de la valeur paramétrique de l'intersection
                    ' E' = I'
                    Ya = Drt.Upoint(Drt1(Upoint))

                    ' Le rajouter dans la liste par ordre croissant
                    ' ===============================================
                    If Lst.Count = 0 Then

                        Lst.Add(Ya)

                    Else

                        For H = 1 To Lst.Count

                            ' Inserting before the first larger entry keeps Lst sorted. A value
                            ' equal to the current largest is not added, while one equal to a
                            ' smaller entry goes in as a repeat. With Lst = {1, 3}, a 2 goes in
                            ' second, a 3 is dropped, and a 1 gives {1, 1, 3}.
                            If Ya < Lst(H) Then

                                Lst.Add(Ya, , H)
                                GoTo Suite3

                            End If

                        Next

Suite3:                 If Ya > Lst(Lst.Count) Then Lst.Add(Ya)

                    End If

' GoTo Suite1 leaves this Case; Select Case never runs into the next one.
Suite1:
                Case "Vallevo.ModuleGéométrie+Cercle"

                    Crc1 = Monter(C, Dess1.Matrice, Nothing)
                    VcnDrt = New Vecteur(Drt.Pt0, Drt.Pt1)
                    ' The points of Drt are Pt0 + t·VcnDrt, with no slope, so a vertical line is
                    ' handled too: putting them into (x − Xc)² + (y − Yc)² = R² gives
                    ' A·t² + B·t + C1 = 0 for the parameters t of the crossing points.
                    A = VcnDrt.X ^ 2 + VcnDrt.Y ^ 2
                    B = 2 * (VcnDrt.X * (Drt.Pt0.X - Crc1.Centre.X) + VcnDrt.Y * (Drt.Pt0.Y - Crc1.Centre.Y))
                    C1 = (Drt.Pt0.X - Crc1.Centre.X) ^ 2 + (Drt.Pt0.Y - Crc1.Centre.Y) ^ 2 - Crc1.Rayon ^ 2

                    Det = B ^ 2 - 4 * A * C1

                    If Det < 0 Then GoTo Suite2

                    ' Both roots of A·t² + B·t + C1 = 0 are tried, and a tangent line gives Det =
                    ' 0 and the same point twice. A point counts only if the value Crc1 gives for
                    ' it lies between Alpha0 and Alpha1, in either order.
                    Ya = (-B + Math.Sqrt(Det)) / (2 * A)
                    Pt1.X = Drt.Pt0.X + Ya * VcnDrt.X
                    Pt1.Y = Drt.Pt0.Y + Ya * VcnDrt.Y
                    ' Z is set to the drawing depth before Crc1 and Upoint read the point.
                    Pt1.Z = Dess1.Profondeur
                    Alpha = Crc1(Pt1)

                    If Alpha >= Crc1.Alpha0 And Alpha <= Crc1.Alpha1 Or Alpha >= Crc1.Alpha1 And Alpha <= Crc1.Alpha0 Then

                        Upoint = Drt.Upoint(Pt1)

                        If Lst.Count = 0 Then

                            Lst.Add(Upoint)

                        Else

                            For H = 1 To Lst.Count

                                If Upoint < Lst(H) Then

                                    Lst.Add(Upoint, , H)
                                    GoTo Suite4

                                End If

                            Next

Suite4:                     If Upoint > Lst(Lst.Count) Then Lst.Add(Upoint)

                        End If

                    End If

                    Ya = (-B - Math.Sqrt(Det)) / (2 * A)
                    Pt2.X = Drt.Pt0.X + Ya * VcnDrt.X
                    Pt2.Y = Drt.Pt0.Y + Ya * VcnDrt.Y
                    Pt2.Z = Dess1.Profondeur
                    Alpha = Crc1(Pt2)

                    If Alpha >= Crc1.Alpha0 And Alpha <= Crc1.Alpha1 Or Alpha >= Crc1.Alpha1 And Alpha <= Crc1.Alpha0 Then

                        Upoint = Drt.Upoint(Pt2)

                        If Lst.Count = 0 Then

                            Lst.Add(Upoint)

                        Else

                            For H = 1 To Lst.Count

                                If Upoint < Lst(H) Then

                                    Lst.Add(Upoint, , H)
                                    GoTo Suite5

                                End If

                            Next

Suite5:                     If Upoint > Lst(Lst.Count) Then Lst.Add(Upoint)

                        End If

                    End If

Suite2:
                Case "Vallevo.ModuleGéométrie+CourbeLT"

                    Cltf = Monter(C, Dess1.Matrice, Nothing)

                    DrtCrb = New Droite(0, 1)

                    For I = 1 To Cltf.Points.Count - 1

                        DrtCrb.Pt0 = Cltf.Points(I)
                        DrtCrb.Pt1 = Cltf.Points(I + 1)

                        ' This is the same Cramer solve as in the Droite case, with u on the
                        ' contour segment: XmB·u + XmA·s = XDA and YmB·u + YmA·s = YDA.
                        XmA = Drt.Pt0.X - Drt.Pt1.X
                        XmB = DrtCrb.Pt1.X - DrtCrb.Pt0.X
                        YmA = Drt.Pt0.Y - Drt.Pt1.Y
                        YmB = DrtCrb.Pt1.Y - DrtCrb.Pt0.Y
                        XDA = Drt.Pt0.X - DrtCrb.Pt0.X
                        YDA = Drt.Pt0.Y - DrtCrb.Pt0.Y
                        DetC = XmB * YmA - XmA * YmB

                        ' A segment parallel to Drt has no crossing; the next segments are still
                        ' tested.
                        If DetC = 0 Then Continue For

                        Ubzr = (XDA * YmA - XmA * YDA) / DetC

                        ' Only u in (0, 1] counts, so a vertex shared by consecutive segments
                        ' gives one crossing, from the segment that ends there.
                        If Ubzr > 0 And Ubzr <= 1 Then

                            Upoint = Drt.Upoint(DrtCrb(Ubzr))

                            If Lst.Count = 0 Then

                                Lst.Add(Upoint)

                            Else

                                For H = 1 To Lst.Count

                                    If Upoint < Lst(H) Then

                                        Lst.Add(Upoint, , H)
                                        Exit For

                                    End If

                                Next

                                If Upoint > Lst.Item(Lst.Count) Then Lst.Add(Upoint)

                            End If

                        End If

                    Next

                Case "Vallevo.ModuleGéométrie+Bézier"

                    Bzr1 = Monter(C, Dess1.Matrice, Nothing)

                    ' The cutting plane holds Drt and the Z axis, since its normal is Drt's
                    ' direction crossed with Z. A crossing with it therefore matches a crossing
                    ' with Drt seen in X and Y.
                    Drt0Vn = New Vecteur(Drt.Pt0, Drt.Pt1)
                    VnBzr = New Vecteur(0, 0, 1)
                    NormaleBzr = ProdVect(Drt0Vn, VnBzr)
                    PlnBzr = New Plan(Drt.Pt0, NormaleBzr)
                    Drt0Bzr = New Droite(0, 1)

                    For I0Bzr = 1 To Bzr1.NbPoints - 1

                        Drt0Bzr.Pt0 = Bzr1(I0Bzr)
                        Drt0Bzr.Pt1 = Bzr1(I0Bzr + 1)
                        Ubzr = Drt0Bzr.Uplan(PlnBzr)

                        If Ubzr > 0 And Ubzr <= 1 Then

                            Upoint = Drt.Upoint(Drt0Bzr(Ubzr))

                            ' Le rajouter dans la liste par ordre croissant
                            ' CAD trouver la place avant le premier élément plus grand
                            ' ========================================================
                            If Lst.Count = 0 Then

                                Lst.Add(Upoint)

                            Else

                                For K0Bzr = 1 To Lst.Count

                                    If Upoint < Lst.Item(K0Bzr) Then

                                        Lst.Add(Upoint, , K0Bzr)
                                        Exit For

                                    End If

                                Next

                                If Upoint > Lst.Item(Lst.Count) Then Lst.Add(Upoint)

                            End If

                        End If

                    Next

            End Select

        Next


        ' Créer les droites de hachures
        ' =============================
        For I = 1 To Lst.Count Step 2

            ' Sorted parameters are paired 1–2, 3–4 and so on, so the line is hatched inside every
            ' other interval. With an odd count the last parameter is left unpaired.
            If I + 1 <= Lst.Count Then

                ' Each hatch segment is built in the raised frame from Drt at the two parameters.
                ' It is then brought back with Démonter before being linked to IDFigure and added
                ' to Géométrie.
                Drt0 = Démonter(New Droite(0, 1) With {.Pt0 = Drt(Lst(I)), .Pt1 = Drt(Lst(I + 1)), .Visible = True}, Dess1.Matrice, Nothing)
                Drt0.Lien = IDFigure
                Géométrie.Add(Drt0)
                ' Surf grows by the segment's length times the hatch spacing, divided by the
                ' drawing scale, so each hatch segment adds a strip of that width.
                Surf = Surf + Drt0.Longueur * EcartementHachures / Dess1.EchDessin

            End If

        Next

    End Sub


End Module
