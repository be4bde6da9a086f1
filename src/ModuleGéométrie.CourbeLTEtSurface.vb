' Extends the CourbeLT curve type and declares the Surface structure's display fields and
' constructor. A CourbeLT is sampled by a global parameter from 0 to 1 spread evenly over its
' segments, each segment being a cubic Hermite piece built from two consecutive Lieu nodes and the
' matching Tangentes0 and Tangentes1 entries. Uplan and Parallèle read these collections through
' that parameter, while limiter and the constructors rebuild Lieu and then call Tangenter and
' Valider, in that order, so the tangents and derived data follow the new nodes. Parallèle and
' limiter also rely on the sampled Points collection to choose their step.
Partial Module ModuleGéométrie
    Partial Public Structure CourbeLT
        ''*****************************************************************
        Public ReadOnly Property Uplan(ByVal Pln As Plan) As Collection
            Get
                Dim I As Integer
                Dim cx, dx, ex, fx, Cy, Dy, Ey, Fy, cz, dz, ez, fz As Double
                Dim Racines As New Collection
                Dim Ucol As New Collection
                For I = 1 To Tangentes0.Count
                    ' Per axis the segment is c·u³+d·u²+e·u+f, giving Lieu(I) at u=0, Lieu(I+1) at
                    ' u=1 (c+d+e+f collapses to Lieu(I+1)), and start slope Tangentes0(I).
                    cx = Tangentes0.Item(I).x + Tangentes1.Item(I).x + 2 * Lieu.Item(I).x - 2 * Lieu.Item(I + 1).x
                    dx = Lieu.Item(I + 1).x - (cx + Tangentes0.Item(I).x + Lieu.Item(I).x)
                    ex = Tangentes0.Item(I).x
                    fx = Lieu.Item(I).x
                    Cy = Tangentes0.Item(I).y + Tangentes1.Item(I).y + 2 * Lieu.Item(I).y - 2 * Lieu.Item(I + 1).y
                    Dy = Lieu.Item(I + 1).y - (Cy + Tangentes0.Item(I).y + Lieu.Item(I).y)
                    Ey = Tangentes0.Item(I).y
                    Fy = Lieu.Item(I).y
                    cz = Tangentes0.Item(I).z + Tangentes1.Item(I).z + 2 * Lieu.Item(I).z - 2 * Lieu.Item(I + 1).z
                    dz = Lieu.Item(I + 1).z - (cz + Tangentes0.Item(I).z + Lieu.Item(I).z)
                    ez = Tangentes0.Item(I).z
                    fz = Lieu.Item(I).z
                    Dim a, b, c, d As Double
                    ' Substituting each axis polynomial into the plane equation gives one cubic in
                    ' u whose roots are the crossings of this segment.
                    a = Pln.a * cx + Pln.b * Cy + Pln.c * cz
                    b = Pln.a * dx + Pln.b * Dy + Pln.c * dz
                    c = Pln.a * ex + Pln.b * Ey + Pln.c * ez
                    d = Pln.a * fx + Pln.b * Fy + Pln.c * fz - Pln.D
                    Racines = RacineDegré3(a, b, c, d)
                    For Each u As Double In Racines
                        If u >= 0 And u <= 1 Then
                            ' A local root is mapped onto the whole curve: with 4 segments, u=0.5
                            ' in segment 3 gives (2+0.5)/4 = 0.625; a crossing exactly on a shared
                            ' node is added twice, as u=1 and u=0.
                            Ucol.Add((I - 1 + u) / Tangentes0.Count)
                        End If
                    Next u
                Next I
                Uplan = Ucol
            End Get
        End Property
        Public ReadOnly Property Longueur() As Double
                'Retourne la longueur de la polyligne représentant approximativement la courbe
            Get
                ' Sums the chord lengths between consecutive sampled points, so fewer than two
                ' points give 0.
                Dim Lng As Double = 0
                If Points.Count > 0 Then
                    For I As Integer = 1 To Points.Count - 1
                        Lng += DistPP(Points.Item(I), Points.Item(I + 1))
                    Next I
                End If
                Longueur = Lng
            End Get
        End Property
        Public ReadOnly Property Parallèle(ByVal Distance As Double, ByVal Où As Coordonnées, ByVal Dess1 As Dessin) As CourbeLT
            Get
            'ATTENTION: la courbe Parallèle doit êtres dans le plan yz de Dess1
            Dim Norm As New Vecteur(Dess1.Matrice(0, 2), Dess1.Matrice(1, 2), Dess1.Matrice(2, 2))
            ' Builds both offset candidates C1 and C2 at ±Distance along the chord direction
            ' crossed with the third column of Dess1.Matrice, then keeps the one nearer Où.
            Dim C1, C2 As New CourbeLT(New Collection)
            Dim Delta As Double
            Dim I As Double
            Dim A, B, C, P As Coordonnées
            Dim Vect1, Vect2 As Vecteur
            Dim VectCpl, VectCpl0, VectCpl1 As Vecteur
            Dim Pas As Double
            '***************
            Delta = 0.0001
            Pas = 2 / Points.Count
            ' Rounds the step so that 1/Pas is an even whole number: with 50 points, 2/50 = 0.04,
            ' 1/0.08 = 12.5 truncates to 12, so Pas = 1/24.
            Pas = 1 / (2 * Int(1 / (2 * Pas)))
            ' At the start there is no earlier sample, so the direction comes from a forward
            ' difference over Delta.
            A = Me.Item(0)
            B = Me.Item(Delta)
            Vect1 = New Vecteur(A, B)
            VectCpl = ProdVect(Vect1, Norm)
            VectCpl.Longueur = Distance
            P = New Coordonnées(Lieu.Item(1).X + VectCpl.X, Lieu.Item(1).Y + VectCpl.Y, Lieu.Item(1).Z + VectCpl.Z)
            C1.Lieu.Add(P)
            P = New Coordonnées(Lieu.Item(1).X - VectCpl.X, Lieu.Item(1).Y - VectCpl.Y, Lieu.Item(1).Z - VectCpl.Z)
            C2.Lieu.Add(P)
            ' The bound is widened by Delta so the last inner sample 1-Pas survives rounding,
            ' while 1 itself is done below with a one-sided difference.
            For I = Pas To 1 + Delta - Pas Step Pas
                A = Me.Item(I - Delta)
                B = Me.Item(I)
                C = Me.Item(I + Delta)
                Vect1 = New Vecteur(A, B)
                Vect2 = New Vecteur(B, C)
                VectCpl0 = ProdVect(Vect1, Norm)
                VectCpl1 = ProdVect(Vect2, Norm)
                ' The perpendicular at an inner sample is built from those of the chords before
                ' and after B, then scaled to Distance.
                VectCpl = New Vecteur(VectCpl0, VectCpl1)
                VectCpl.Longueur = Distance
                '*************Courbe 1
                P = New Coordonnées(B.X + VectCpl.X, B.Y + VectCpl.Y, B.Z + VectCpl.Z)
                C1.Lieu.Add(P)
                '*************Courbe 2
                P = New Coordonnées(B.X - VectCpl.X, B.Y - VectCpl.Y, B.Z - VectCpl.Z)
                C2.Lieu.Add(P)
            Next I
            A = Item(1 - Delta)
            B = Me.Item(1)
            Vect1 = New Vecteur(A, B)
            VectCpl = ProdVect(Vect1, Norm)
            VectCpl.Longueur = Distance
            '*************Courbe 1
            P = New Coordonnées(B.X + VectCpl.X, B.Y + VectCpl.Y, B.Z + VectCpl.Z)
            ' When the first and last nodes coincide within 1e-6 the curve is closed, so the end
            ' offset point and the start offset point are replaced by their midpoint, making the
            ' offset close as well.
            If DistPP(Lieu.Item(1), Me.Lieu.Item(Lieu.Count)) < 0.000001 Then
                P = Milieu(C1.Lieu.Item(1), P)
                C1.Lieu.Remove(1)
                C1.Lieu.Add(P, , 1)
            End If
            C1.Lieu.Add(P)
            '*************Courbe 2
            P = New Coordonnées(B.X - VectCpl.X, B.Y - VectCpl.Y, B.Z - VectCpl.Z)
            If DistPP(Lieu.Item(1), Me.Lieu.Item(Lieu.Count)) < 0.000001 Then
                P = Milieu(C2.Lieu.Item(1), P)
                C2.Lieu.Remove(1)
                C2.Lieu.Add(P, , 1)
            End If
            C2.Lieu.Add(P)
            '*************Tracé de la Courbe
            '*****************************************************************
            C1.Tangenter()
            C1.Valider()
            C2.Tangenter()
            C2.Valider()
            '*****************************************************************
            Dim R As CourbeLT
            ' The side is chosen by distance from Où after both candidates have their tangents, so
            ' the comparison uses the finished curves.
            If DistPtElément(Où, C1) < DistPtElément(Où, C2) Then
                R = C1
            Else
                R = C2
            End If
            '*****************************************************************
            R.Couleur = Couleur
            R.Largeur = Largeur
            R.Style = Style
            R.Visible = True
            ' The chosen curve takes this curve's colour, width and style, is made visible, then
            ' is approximated and validated again.
            R.Approximer()
            R.Valider()
            Parallèle = R
        End Get
        End Property

        Public Sub limiter(ByVal Limite As Coordonnées, ByVal Où As Coordonnées, ByVal Reste As Boolean)
            'Coupe la courbe depuis La Limite vers la partie de la courbe où se trouve Lieu.
            'Reste sert à choisir si c'est la partie inclue dans limite ou celle qui est
            ' dans l'autre sens(c-à-d.de l'autre coté de la limite)
            Dim Ulimite, U As Double
            Dim Pas As Double
            Dim I As Double
            Dim Nb As Integer
            Dim C As Collection
            '****************************
            Ulimite = Upoint(Limite)
            U = Upoint(Où)
            C = New Collection
            '****************************
            Nb = Lieu.Count * 2
            ' Nothing changes unless the cut parameter lies strictly inside (0,1). With Reste true
            ' the kept part is the one not holding Où; with false it is the one holding Où.
            If Ulimite > 0 And Ulimite < 1 Then
                Pas = 2 / Points.Count
                If Reste Then
                    If U < Ulimite Then
                        ' Sampling stops half a step before the end because the end point is added
                        ' explicitly: with Pas=0.1 and Ulimite=0.33, samples run 0.33 to 0.93,
                        ' then 1.
                        For I = Ulimite To 1 - Pas / 2 Step Pas
                            C.Add(Item(I))
                        Next I
                        C.Add(Item(1))
                    Else
                        For I = 0 To Ulimite - Pas / 2 Step Pas
                            C.Add(Item(I))
                        Next I
                        C.Add(Item(Ulimite))
                    End If
                Else
                    If U < Ulimite Then
                        For I = 0 To Ulimite - Pas / 2 Step Pas
                            C.Add(Item(I))
                        Next I
                        C.Add(Item(Ulimite))
                    Else
                        For I = Ulimite To 1 - Pas / 2 Step Pas
                            C.Add(Item(I))
                        Next I
                        C.Add(Item(1))
                    End If
                End If
                Lieu = C
                Tangenter()
                ' Approximer runs at least once and is repeated while the rebuilt node count
                ' exceeds twice the node count from before the cut.
                Do
                    Approximer()
                Loop While Lieu.Count > Nb
                Valider()
            End If
        End Sub
        Public Sub New(ByVal Points As Collection)
            Style = ModuleGlobal.StyleContinu
            Couleur = ModuleGlobal.CouleurParDéfaut
            CouleurTg = Color.Black
            Largeur = 1
            ' The caller's Collection object becomes Lieu itself, so later changes to either are
            ' seen by both; Tangenter fills the empty tangent collections from these nodes.
            Lieu = Points
            Tangentes0 = New Collection
            Tangentes1 = New Collection
            Visible = False
            Tangenter()
            Valider()
        End Sub
        ''' <summary>
        ''' Late-bound copy of another curve object; CLT must expose Lieu, Tangentes0, Tangentes1,
        ''' CouleurTg, Style, Largeur and Visible or the call fails at run time.
        ''' </summary>
        Public Sub New(ByVal CLT As Object)
            '**************************************
            Dim Pt As Coordonnées
            Lieu = New Collection
            ' Each collection is refilled item by item into a new Collection, so the copy does not
            ' share collections with CLT.
            For Each Pt In CLT.Lieu
                Lieu.Add(Pt)
            Next
            '****************************************
            Dim Tg0 As Coordonnées
            Tangentes0 = New Collection
            '             Tangentes0
            For Each Tg0 In CLT.Tangentes0
                Tangentes0.Add(Tg0)
            Next
            '**************************************
            Dim Tg1 As Coordonnées
            Tangentes1 = New Collection
            '             Tangentes1
            For Each Tg1 In CLT.Tangentes1
                Tangentes1.Add(Tg1)
            Next
            Valider()
            ' Colour is reset to the default rather than copied, unlike the other display
            ' settings.
            Couleur = ModuleGlobal.CouleurParDéfaut
            CouleurTg = CLT.CouleurTg
            Style = CLT.Style
            Largeur = CLT.Largeur
            Visible = CLT.Visible
        End Sub
        ''' <summary>
        ''' Builds a helix around Drt starting at Crd: each step turns by π/6 about the axis and
        ''' moves along it, twelve steps per turn.
        ''' </summary>
        Public Sub New(ByVal Drt As Droite, ByVal Crd As Coordonnées, ByVal Pas As Double, ByVal Spires As Double)
            Dim Dépl As New Déplacement(Drt, Math.PI / 6)
            ' Each step advances Pas/12 along the unit axis direction, so twelve steps, one full
            ' turn, advance exactly Pas.
            Dépl.Vecteur.X += Pas / 12 * (Drt.Pt1.X - Drt.Pt0.X) / Drt.Longueur
            Dépl.Vecteur.Y += Pas / 12 * (Drt.Pt1.Y - Drt.Pt0.Y) / Drt.Longueur
            Dépl.Vecteur.Z += Pas / 12 * (Drt.Pt1.Z - Drt.Pt0.Z) / Drt.Longueur
            Lieu = New Collection
            Lieu.Add(Crd)
            ' One node is added per π/6 up to 2π·Spires: Spires=2 gives 24 steps and 25 nodes,
            ' 2·Pas of travel along the axis.
            For U As Double = Math.PI / 6 To 2 * Math.PI * Spires Step Math.PI / 6
                Crd = Déplace(Crd, Dépl.Matrice, Dépl.Vecteur)
                Lieu.Add(Crd)
            Next U
            Tangenter()
            Valider()
            Style = ModuleGlobal.StyleContinu
            Couleur = ModuleGlobal.CouleurParDéfaut
            CouleurTg = ModuleGlobal.CouleurParDéfaut
            Largeur = 1
        End Sub
    End Structure

    Partial Public Structure Surface
        'Template des surfaces
        Public Génératrices As Collection
        '         Trame: Matrice des coordonnées des noeuds de
        '             la surface. Cette matrice sert à la fois
        '                 de trame de visualisation et de point
        '                     d'accrochage.
        Public Trame(,) As Coordonnées
        Public CouleurContours As Color
        Public CouleurIsos As Color
        Public StyleContours() As Single
        Public StyleIsos() As Single
        Public Largeur As Single
        Public Visible As Boolean
        ''' <summary>
        ''' Only the generators and display settings are set here; Trame stays Nothing and Visible
        ''' stays False, and both style fields point to the same StyleContinu array.
        ''' </summary>
        Public Sub New(ByVal Géné As Collection)
            Génératrices = Géné
            CouleurContours = Color.Black
            CouleurIsos = Color.Black
            StyleContours = StyleContinu
            StyleIsos = StyleContinu
            Largeur = 1
        End Sub
    End Structure
End Module
