Option Strict Off
Option Explicit On
Imports System.Math

Partial Module ModuleGéométrie


#Region "Structures globales"

    '''<summary>
    ''' Définition d'une surface
    '''<para>
    ''' 	Définie par une collection de génératrices éventuellement indexées ("Lignes" ou "Profils")
    ''' 	Caractéristiques : 
    ''' 		U varie dans une génératrice
    ''' 		V varie d'une génératrice à l'autre
    ''' 
    ''' 	Possède une trame lisse interpolée qui sert à :
    ''' 		- l'affichage des courbes isoparamétriques
    ''' 		- l'affichage des courbes enveloppes (dans les calculs aux outils, à la boule par exemple)
    ''' 		- trouver un point de la surface défini par u et v  ( rapide par rapport au calcul des courbes isos ).
    ''' 	Cette trame dépend de la précision choisie
    '''</para>
    ''' </summary>
    Partial Structure Surface

        Function Valider() As Boolean
            '
            '	Valide la surface, en calculant la matrice des coordonnées;
            '	évalue le rapport u entre génératrices
            '	tangente et valide chaque profil (selon le nombre de points d'interpolation choisi)
            '	retourne False si pas de surface calculable
            '
            Dim C As CourbeLT
            Dim Profils As New Collection
            Dim U As Double
            Dim U0 As Double
            Dim P As Object
            Dim Intervalles As Integer
            Dim IsoU As Integer
            Dim IsoV As Integer
            Dim J As Integer

            ' With fewer than 2 generatrices no profile can be built. The result is False and
            ' Trame is left untouched.
            If Génératrices.Count < 2 Then GoTo Erreur

            Valider = True

            '	Récupération des intervalles u et rapports d'abscisses curvilignes
            '
            For Each P In Génératrices
                ' The densest generatrix sets the number of profiles. Every generatrix must expose
                ' Intervalles and PointU, since they are bound late.
                If P.Intervalles > Intervalles Then Intervalles = P.Intervalles
            Next

            ' The upper bound 1 + 0.5/Intervalles lets the last step reach U0 = 1 despite rounding
            ' in the summed steps. With Intervalles = 4, U0 takes 0, 0.25, 0.5, 0.75 and 1, giving
            ' 5 profiles.
            For U0 = 0 To 1 + 0.5 / Intervalles Step 1 / Intervalles
                ' calcul des profils 
                C = New CourbeLT(New Collection)
                For Each P In Génératrices
                    C.Lieu.Add(P.PointU(U0))
                Next
                C.Tangenter()
                C.Valider()
                If C.Intervalles > IsoV Then IsoV = C.Intervalles
                Profils.Add(C)
            Next
            '
            '	Dimension des coordonnées lissées
            '
            ReDim Trame(Intervalles, IsoV)
            ' Profils.Count - 1 equals Intervalles, matching the first bound of Trame. The
            ' collection is read with IsoU + 1 because it starts at 1.
            For IsoU = 0 To Profils.Count - 1
                For J = 0 To IsoV
                    U = J / IsoV
                    Trame(IsoU, J) = Profils(IsoU + 1).PointU(U)
                Next
            Next

Fin:
            Exit Function
Erreur:
            Valider = False
            GoTo Fin
        End Function


        ''' <summary>
        ''' This is the default property. It passes a curve through the point at u of each
        ''' generatrix, in collection order, and recomputes it on every call.
        ''' </summary>
        Default ReadOnly Property IsoU(ByVal u As Double) As CourbeLT
            Get
                Dim Lst As New CourbeLT(New Collection)
                Dim G As Integer

                For G = 1 To Génératrices.Count
                    Lst.Lieu.Add(Génératrices(G).PointU(u))
                Next

                Lst.Tangenter()
                Lst.Valider()
                Lst.Style = StyleMixte
                Lst.Visible = True

                IsoU = Lst
            End Get
        End Property

        ReadOnly Property IsoV(ByVal v As Double) As CourbeLT
            Get
                '
                ' Les profils passent par chaque point de la ligne médiane
                '	il faut identifier le profil le plus proche
                '
                Dim Lst As Surface
                Dim U As Double
                Dim I As Integer
                Dim Med As Integer

                Lst = New Surface(New Collection)
                ' Med is taken from half the first bound of Trame, so Valider must have run first.
                ' Med = 1 would divide by zero below. With UBound = 8, Med = 4 and u = 0, 1/3,
                ' 2/3, 1.
                Med = UBound(Trame) / 2
                For I = 1 To Med
                    U = (I - 1) / (Med - 1)
                    Lst.Génératrices.Add(IsoU(U))
                Next I

                ' The temporary surface turns the isoU curves into generatrices, so its own isoU
                ' at v is the curve across them.
                IsoV = Lst(v)
            End Get
        End Property

        ReadOnly Property UVPoint(ByVal Pt As Coordonnées) As Collection
            Get
                Dim M, N As Integer
                Dim Dst, Dis, U, V As Double
                Dim UV As New Collection

                ' The nearest grid node is found by full search. A point farther than 1e7 from
                ' every node returns (0, 0).
                Dst = 10000000.0#

                For M = 0 To UBound(Trame)
                    For N = 0 To UBound(Trame, 2)
                        Dis = DistPP(Pt, Trame(M, N))
                        If Dis < Dst Then
                            Dst = Dis
                            ' The result is snapped to the grid. With UBound = 4, row 1 gives U =
                            ' 0.25. The collection holds U first, then V.
                            U = M / UBound(Trame)
                            V = N / UBound(Trame, 2)
                        End If
                    Next
                Next
                UV.Add(U)
                UV.Add(V)
                UVPoint = UV
            End Get
        End Property

        ''' <summary>
        ''' Here u runs along each generatrix and v across them. Trame is not used.
        ''' </summary>
        ReadOnly Property PointUV(ByVal u As Double, ByVal v As Double) As Coordonnées
            Get
                '
                ' interpole le point de la surface, de "u" et "v" compris entre 0 et 1
                '
                PointUV = IsoU(u).PointU(v)
            End Get
        End Property

        ''' <summary>
        ''' Reading gives the iso colour; setting writes both colours.
        ''' </summary>
        Property Couleur() As Color
            Get
                Couleur = CouleurIsos
            End Get
            Set(ByVal value As Color)
                CouleurContours = value
                CouleurIsos = value
            End Set
        End Property

    End Structure

    '''<summary>
    ''' Définition d'un cercle
    '''<para>
    ''' 	Spécifié par un plan, un centre ou 3 points, un rayon et 2 angles
    ''' </para>
    ''' 	Matrice	: matrice de passage du plan XY dans l'espace; elle est calculée dès la création
    ''' 	Alpha0, Alpha1 : angles dans le plan XY
    ''' </summary>
    <Serializable()>
    Partial Structure Cercle

        Public Points As Collection ' Pour l'affichage
        Public Rayon As Double
        Public Alpha0 As Double
        Public Alpha1 As Double
        Public Matrice(,) As Double ' 3x3
        Public Vecteur As Vecteur
        Public Visible As Boolean
        Public Couleur As Color
        Public Largeur As Single
        Public Style() As Single
        Public Lien As Long

        Sub New(Drt As ModuleGéométrie.Droite, Pt As Point3D, Optional Ray As Double = 0)
            '
            '	Crée un cercle d'axe Drt, centré sur la projection de Pt sur Drt
            '
            Dim X As Coordonnées
            Dim Dx As Vecteur
            Dim VecPer1, VecPer2 As Vecteur

            ' The rows of Matrice are two perpendiculars and the axis. The third row is the normal
            ' read by Plan.
            Dx = New Vecteur(Drt.Pt0, Drt.Pt1)
            Dx.Longueur = 1.0#
            If Abs(Dx.X) > Abs(Dx.Y) And Abs(Dx.X) > Abs(Dx.Z) Then
                VecPer1 = New Vecteur(0, 1, 0)
            Else
                If Abs(Dx.Y) > Abs(Dx.X) And Abs(Dx.Y) > Abs(Dx.Z) Then
                    VecPer1 = New Vecteur(0, 0, 1)
                Else
                    VecPer1 = New Vecteur(1, 0, 0)
                End If
            End If
            VecPer2 = ProdVect(Dx, VecPer1)
            VecPer2.Longueur = 1
            ' Recomputing VecPer1 as VecPer2 × Dx makes it unit length and square to both other
            ' rows.
            VecPer1 = ProdVect(VecPer2, Dx)
            ReDim Matrice(2, 2)
            Matrice(0, 0) = VecPer2.X
            Matrice(0, 1) = VecPer2.Y
            Matrice(0, 2) = VecPer2.Z
            Matrice(1, 0) = VecPer1.X
            Matrice(1, 1) = VecPer1.Y
            Matrice(1, 2) = VecPer1.Z
            Matrice(2, 0) = Dx.X
            Matrice(2, 1) = Dx.Y
            Matrice(2, 2) = Dx.Z
            ' Ray = 0 asks for the radius to be the distance from Pt to the axis.
            If Ray = 0 Then
                Rayon = DistPD(Pt.Coor, Drt)
            Else
                Rayon = Ray
            End If
            Alpha0 = 0 '	Ces valeurs sont utilisées pour mémoriser en permanence les points extrêmes de la courbe
            Alpha1 = Deux_Pi

            ' The centre is the foot of Pt on the axis, kept in Vecteur.
            X = ProjectPtDrt(Pt.Coor, Drt)
            Vecteur.X = X.X
            Vecteur.Y = X.Y
            Vecteur.Z = X.Z

            Valider(36)
            Visible = True
            Couleur = CouleurParDéfaut
            Largeur = 1
            Style = StyleContinu

        End Sub

        Sub New(A0 As Double, A1 As Double)
            '
            '	Cercle vide d'angles A0 à A1, de matrice identité; le rayon reste à 0
            '
            Alpha0 = A0
            Alpha1 = A1
            Matrice = New Double(2, 2) {{1, 0, 0}, {0, 1, 0}, {0, 0, 1}}
            Visible = True
            Couleur = CouleurParDéfaut
            Largeur = 1
            Style = StyleContinu
        End Sub

        Sub New(Pt1 As Point3D, Pt2 As Point3D, Pt3 As Point3D)
            Dim Pl1, Pl2, Pl3 As Plan
            Dim I1, I2 As Coordonnées
            Dim V1, V2 As Vecteur
            Dim i As Point3D

            ' The centre is the meeting point of the two bisecting planes of P1P2 and P1P3 with
            ' the plane of the three points.
            I1.X = (Pt1.X + Pt2.X) / 2
            I1.Y = (Pt1.Y + Pt2.Y) / 2
            I1.Z = (Pt1.Z + Pt2.Z) / 2
            I2.X = (Pt1.X + Pt3.X) / 2
            I2.Y = (Pt1.Y + Pt3.Y) / 2
            I2.Z = (Pt1.Z + Pt3.Z) / 2
            V1 = New Vecteur(Pt1, Pt2)
            V2 = New Vecteur(Pt1, Pt3)
            ' On failure Rayon = 0 and Points stays Nothing, so Valider and Intervalles have
            ' nothing to work on.
            If V1.Longueur = 0 Or V2.Longueur = 0 Then
                MsgBox("Il faut 3 points distincts ", MsgBoxStyle.Information, "ATTENTION")
                Rayon = 0
                Exit Sub
            End If

            Pl1 = New Plan(I1, V1)
            Pl2 = New Plan(I2, V2)
            Pl3 = New Plan(Pt1.Coor, Pt2.Coor, Pt3.Coor)
            i = Int3Pl(Pl1, Pl2, Pl3)
            ' Aligned points are caught by the failed plane intersection, not by a direct test.
            If Not i.Visible Then
                MsgBox("Points alignés", MsgBoxStyle.Information, "ATTENTION")
                Rayon = 0
                Exit Sub
            End If
            Vecteur.X = i.X
            Vecteur.Y = i.Y
            Vecteur.Z = i.Z
            Matrice = Pl3.Matrice
            Rayon = DistPP(i.Coor, Pt2.Coor)
            Alpha0 = 0
            Alpha1 = Deux_Pi
            Valider(36)
            ' A circle built from three points starts hidden, unlike the axis constructor.
            Visible = False
            Couleur = CouleurParDéfaut
            Largeur = 1
            Style = StyleContinu
        End Sub

        Sub Valider(Optional Np As Integer = 36)
            Dim Al As Double
            Dim Pas As Double
            Dim X As Coordonnées

            ' A zero radius, the failure mark of the constructors, leaves Points as it was.
            If Rayon = 0 Then Exit Sub
            '
            '	Les 2 angles ne peuvent pas être égaux
            '
            If Alpha1 = Alpha0 Then Alpha1 = Alpha0 + Deux_Pi
            ' A span beyond one turn, allowing 0.001 of tolerance, is cut back by 2*Pi. Both
            ' angles beyond plus or minus 2*Pi are shifted together, which keeps the span.
            If (Alpha1 - Alpha0) > Deux_Pi + 0.001 Then Alpha1 = Alpha1 - Deux_Pi
            If (Alpha0 - Alpha1) > Deux_Pi + 0.001 Then Alpha0 = Alpha0 - Deux_Pi
            If Alpha0 > Deux_Pi And Alpha1 > Deux_Pi Then
                Alpha0 = Alpha0 - Deux_Pi
                Alpha1 = Alpha1 - Deux_Pi
            End If
            If Alpha0 < -Deux_Pi And Alpha1 < -Deux_Pi Then
                Alpha0 = Alpha0 + Deux_Pi
                Alpha1 = Alpha1 + Deux_Pi
            End If

            ' With the default Np = 36 the step is 5°, so a full circle gets 73 points. The step
            ' sign follows the direction from Alpha0 to Alpha1.
            Pas = Pi / Np
            If Alpha0 > Alpha1 Then Pas = -Pas
            Points = New Collection

            ' The loop stops half a step short of Alpha1 so the end point is added exactly once
            ' below. For example, 0 to Pi/2 with Np = 36 gives 0° to 85° in the loop, then 90°,
            ' for 19 points.
            For Al = Alpha0 To Alpha1 - Pas / 2 Step Pas
                X.X = Rayon * Cos(Al)
                X.Y = Rayon * Sin(Al)
                X.Z = 0
                X = Déplace(X, Matrice, Vecteur)
                Points.Add(X)
            Next Al
            X.X = Rayon * Cos(Alpha1)
            X.Y = Rayon * Sin(Alpha1)
            X.Z = 0
            X = Déplace(X, Matrice, Vecteur)
            Points.Add(X)

        End Sub
        ReadOnly Property Intervalles() As Integer
            Get
                ' The result is rounded into an Integer: 73 points give 36, 19 points give 9.
                Intervalles = (Points.Count - 1) / 2
            End Get
        End Property

        ReadOnly Property Plan() As Plan
            '
            '	produit le plan du cercle
            '
            Get
                Dim Norm As Vecteur
                Dim Cent As Point3D
                Dim P As Plan

                Norm = New Vecteur(Matrice(2, 0), Matrice(2, 1), Matrice(2, 2))
                Cent = New Point3D(Vecteur.X, Vecteur.Y, Vecteur.Z)
                P = New Plan(Cent.Coor, Norm)
                Plan = P
            End Get
        End Property

        ReadOnly Property Centre() As Point3D
            Get
                ' A new black, visible point is built on each call.
                Centre = New Point3D(Vecteur.X, Vecteur.Y, Vecteur.Z) With {
                    .Couleur = Color.Black,
                    .Visible = True
                }
            End Get
        End Property

        Default ReadOnly Property AlphaPoint(ByVal Pt As Coordonnées) As Double
            Get
                Dim Al As Double
                Dim Orig As Double
                Dim Z As Coordonnées
                Dim Rho As Double

                ' The point is taken into the circle's local plane. A point on the axis gives
                ' angle 0.
                Z = Replace(Pt, Matrice, Vecteur)
                Rho = Sqrt(Z.X ^ 2 + Z.Y ^ 2)
                If Rho <> 0 Then
                    Al = Acos(Z.X / Rho)
                    If Z.Y < 0 Then Al = -Al
                Else
                    Al = 0
                End If

                '		Repechage Aoû 16 des "impossibles" (cela arrive encore 
                '			car certains objets sont ouverts avec un "Alpha0" ou un "Alpha1" extérieurs à 2pi
                '			or AlphaPoint donne une valeur comprise entre -pi et +Pi.

                Orig = Al

                ' The -Pi..Pi angle is moved by whole turns into the span of Alpha0..Alpha1,
                ' whichever is larger. If adding a turn overshoots both ends, the arc does not
                ' hold the point, and the raw angle is kept.
                Do While Al > Alpha0 And Al > Alpha1
                    Al = Al - Deux_Pi
                Loop
                Do While Al < Alpha0 And Al < Alpha1
                    Al = Al + Deux_Pi
                Loop
                If Al > Alpha0 And Al > Alpha1 Then Al = Orig

                AlphaPoint = Al
            End Get
        End Property

        ReadOnly Property Alpha(ByVal Pt As Coordonnées) As Double
            Get
                Return AlphaPoint(Pt)
            End Get
        End Property

        ReadOnly Property Angle(ByVal Pt As Coordonnées) As Double
            Get
                Return AlphaPoint(Pt)
            End Get
        End Property

        Function MontageRapide(M As Double(,), V As Vecteur) As Cercle
            Return CType(Monter(Me, M, V), Cercle)
        End Function

        ReadOnly Property PointAlpha(ByVal Alpha As Double) As Coordonnées
            Get
                Dim P As Coordonnées

                P.X = Rayon * Cos(Alpha)
                P.Y = Rayon * Sin(Alpha)
                P.Z = 0
                PointAlpha = Déplace(P, Matrice, Vecteur)
            End Get
        End Property

        ReadOnly Property Longueur() As Double
            Get
                ' The span is taken as absolute, so arcs running either way give a positive
                ' length.
                Longueur = Abs(Rayon * (Alpha1 - Alpha0))
            End Get
        End Property

        ReadOnly Property PointU(ByVal u As Double) As Coordonnées
            Get
                Dim Alpha As Double
                ' u = 0 gives Alpha0 and u = 1 gives Alpha1. Values outside 0..1 carry on around
                ' the circle.
                Alpha = Alpha0 + (Alpha1 - Alpha0) * u
                PointU = PointAlpha(Alpha)
            End Get
        End Property

        ReadOnly Property ProjPoint(ByVal Pt As Coordonnées) As Coordonnées
            Get
                Dim Z As Coordonnées
                Dim V As Vecteur

                ' The local Z is dropped, then the radial direction is scaled to Rayon.
                Z = Replace(Pt, Matrice, Vecteur)
                V = New Vecteur(Z.X, Z.Y, 0)
                V.Longueur = Rayon
                Z = New Coordonnées(V.X, V.Y, V.Z)
                Return Déplace(Z, Matrice, Vecteur)
            End Get
        End Property

        ReadOnly Property Parallèle(ByVal Distance As Double, ByVal Où As Coordonnées, Dess1 As Dessin) As Cercle
            Get
                '
                '	Produit un cercle extérieur (si Distance > 0) ou intérieur au cercle d'origine
                '	à une distance D
                '
                Dim Sign As Integer
                Dim Cer As Cercle

                ' The side comes from Où: outside gives +1, so the radius grows by Distance, and
                ' inside shrinks it. Où on the circle gives the same radius.
                Sign = Math.Sign(DistPP(Où, Centre.Coor) - Rayon)

                Cer = New Cercle(Alpha0, Alpha1) With {
                    .Matrice = Matrice,
                    .Rayon = Rayon + Distance * Sign,
                    .Vecteur = Vecteur,
                    .Couleur = Couleur,
                    .Largeur = Largeur,
                    .Style = Style,
                    .Visible = True
                }

                Cer.Valider()
                Parallèle = Cer
            End Get
        End Property

        Sub limiter(Limite As Coordonnées, Où As Coordonnées, Reste As Boolean)
            '
            '	SI "Reste" est à False, on conserve la partie contenant le point "Où"
            '	délimitée par le point "Limite"
            '	Le contraire si "Reste" est à True, comme pour la droite et la courbe
            '
            Dim Alpha, Origine As Double

            Alpha = AlphaPoint(Limite)
            Origine = AlphaPoint(Où)
            ' Both angles have already been brought into the arc's range by AlphaPoint. Each test
            ' moves whichever end lies beyond Limite as seen from Où: the far end when Reste is
            ' True, the near end otherwise.
            If Reste Then
                If Alpha > Alpha0 And Alpha < Origine Then Alpha1 = Alpha
                If Alpha < Alpha0 And Alpha > Origine Then Alpha1 = Alpha
                If Alpha < Alpha1 And Alpha > Origine Then Alpha0 = Alpha
                If Alpha > Alpha1 And Alpha < Origine Then Alpha0 = Alpha
            Else
                If Alpha > Alpha0 And Alpha < Origine Then Alpha0 = Alpha
                If Alpha < Alpha0 And Alpha > Origine Then Alpha0 = Alpha
                If Alpha < Alpha1 And Alpha > Origine Then Alpha1 = Alpha
                If Alpha > Alpha1 And Alpha < Origine Then Alpha1 = Alpha
            End If

            ' Here the limit lies outside the arc on both sides. The end nearer to Limite is
            ' carried to it, with a turn added or removed so the arc keeps its own direction of
            ' travel.
            If (Alpha > Alpha0 And Alpha > Alpha1) _
            Or (Alpha <= Alpha0 And Alpha <= Alpha1) Then
                If DistPP(PointAlpha(Alpha0), Limite) < DistPP(PointAlpha(Alpha1), Limite) Then
                    If Alpha1 > Alpha0 Then
                        If Alpha < Alpha0 Then Alpha0 = Alpha Else Alpha0 = Alpha - Deux_Pi
                    Else
                        If Alpha > Alpha0 Then Alpha0 = Alpha Else Alpha0 = Alpha + Deux_Pi
                    End If
                Else
                    If Alpha1 > Alpha0 Then
                        If Alpha > Alpha1 Then Alpha1 = Alpha Else Alpha1 = Alpha + Deux_Pi
                    Else
                        If Alpha < Alpha1 Then Alpha1 = Alpha Else Alpha1 = Alpha - Deux_Pi
                    End If
                End If
            End If
            ' Points are rebuilt at the default density of 36.
            Valider()
        End Sub

    End Structure

    '''<summary>
    ''' Définition d'un déplacement
    '''<para>
    ''' 	Donnée par un vecteur et une rotation
    ''' 	Connu par une matrice de passage (selon les besoins)
    '''</para>
    ''' </summary>
    Structure Déplacement
        Public Matrice(,) As Double
        Public Vecteur As Vecteur
        Public Nom As String ' pour distinguer les diverses transformations
        Public Typ As String ' pour en faciliter l'usage

        Sub New(Drt As ModuleGéométrie.Droite, Angle As Double)
            '
            '	Création d'un déplacement par une rotation 
            ' 	d'axe "Drt" et d'angle "Angle"
            '
            Dim A, M, N, I As Double(,)
            Dim V As Coordonnées
            Dim Dx As Vecteur
            Dim VecPer1, VecPer2 As Vecteur

            ReDim A(2, 2), M(2, 2), N(2, 2), I(2, 2), Matrice(2, 2)
            Vecteur = New Vecteur
            '		Matrice de base
            Dx = New Vecteur(Drt.Pt0, Drt.Pt1)
            Dx.Longueur = 1.0#
            ' The helper axis is chosen by the largest absolute component of the axis, with ties
            ' going to X. For example, Dx = (0.6, 0.8, 0) picks (0, 0, 1) and Dx = (0, 0, 1) picks
            ' (1, 0, 0).
            If Abs(Dx.X) > Abs(Dx.Y) And Abs(Dx.X) > Abs(Dx.Z) Then
                VecPer1 = New Vecteur(0, 1, 0)
            Else
                If Abs(Dx.Y) > Abs(Dx.X) And Abs(Dx.Y) > Abs(Dx.Z) Then
                    VecPer1 = New Vecteur(0, 0, 1)
                Else
                    VecPer1 = New Vecteur(1, 0, 0)
                End If
            End If
            VecPer2 = ProdVect(Dx, VecPer1)
            VecPer2.Longueur = 1
            VecPer1 = ProdVect(VecPer2, Dx)
            A(0, 0) = VecPer2.X
            A(0, 1) = VecPer2.Y
            A(0, 2) = VecPer2.Z
            A(1, 0) = VecPer1.X
            A(1, 1) = VecPer1.Y
            A(1, 2) = VecPer1.Z
            A(2, 0) = Dx.X
            A(2, 1) = Dx.Y
            A(2, 2) = Dx.Z

            '		Matrice de rotation entre A et R
            M(0, 0) = Cos(Angle)
            M(0, 1) = -Sin(Angle)
            M(1, 0) = Sin(Angle)
            M(1, 1) = Cos(Angle)
            M(2, 2) = 1

            '		Passage dans la bonne base
            Inverse(A, N)
            ProdMat(I, N, M)
            ProdMat(Matrice, I, A)

            '		Calcul du vecteur
            V = New Coordonnées(Drt.Pt0.X, Drt.Pt0.Y, Drt.Pt0.Z)
            ' The axis point Pt0, taken as a row vector, is multiplied by Matrice and subtracted
            ' from itself. Pt0·Matrice + Vecteur therefore gives back Pt0, so the rotation keeps
            ' the axis fixed.
            Vecteur.X = V.X * Matrice(0, 0) + V.Y * Matrice(1, 0) + V.Z * Matrice(2, 0)
            Vecteur.X = V.X - Vecteur.X
            Vecteur.Y = V.X * Matrice(0, 1) + V.Y * Matrice(1, 1) + V.Z * Matrice(2, 1)
            Vecteur.Y = V.Y - Vecteur.Y
            Vecteur.Z = V.X * Matrice(0, 2) + V.Y * Matrice(1, 2) + V.Z * Matrice(2, 2)
            Vecteur.Z = V.Z - Vecteur.Z

        End Sub
    End Structure

    '''<summary>
    ''' Définition d'un symbole paramétré
    '''  	Chaque symbole est constitué
    ''' 		- d'une géométrie vectorielle "Géométrie"
    ''' 			ce sont des géométries d'essai faciles à modifier, des vecteurs "Droite", "Texte" ou 3D simples.
    ''' 		- d'une liste de variables modifiables et à valider
    ''' 		Attention à cette liste dont la première valeur doit être "Module"
    ''' 		Cela permet de conserver la forme du symbole lorsque sa taille est modifiée.
    ''' 
    ''' 		Etirement entre les points 5 et 8 :
    ''' 			Etirement vertical 		imposé = 1
    ''' 			Etirement horizontal 	imposé = 2
    ''' 		Etirement horizontal	imposé = 3
    ''' 		Etirement vertical 	imposé = 4
    '''</summary>
    Structure Symbole

        Public Nom As String
        Public Tag As String '	étiquette individuelle, se répand à chaque exemplaire qui en dérive
        Public Géométrie As Collection
        Public Ecritures As Collection '	pour la nomenclature
        Public HVA As String	'	spécifique pour les pieds
        Public Orientation As Double	'	Adaptation avec les éléments précédents
        Public Position As Vecteur	'	Adaptation avec les éléments précédents
        Public Xmin As Double
        Public Xmax As Double
        Public Ymin As Double
        Public Ymax As Double
        Public Couleur As Color
        Public Visible As Boolean
        Public LienPrincipal As Collection 'des variables propres au symbole, sans rapport à la géométrie (servent, par exemple, pour la maintenance des symboles)
        Public LienRéférent As Collection 'liens vers les variables propres à la géométrie, au style...

        Sub New(Modèle As Symbole)

            '
            '	Création de l'instance à partir d'un Modèle
            '
            Dim G As Object
            Dim Ecr As Texte
            Dim Lp, Lr As Object

            Nom = Modèle.Nom
            Tag = Modèle.Tag
            Géométrie = New Collection
            ' New collections let the instance gain or lose items without touching the model's
            ' lists. Modèle.Géométrie must not be Nothing.
            For Each G In Modèle.Géométrie
                Géométrie.Add(G)
            Next
            ' Ecritures is always created, even when empty. The two link lists stay Nothing when
            ' the model has none.
            Ecritures = New Collection
            If Not Modèle.Ecritures Is Nothing Then
                ' Each item of Ecritures must convert to Texte, or the loop fails.
                For Each Ecr In Modèle.Ecritures
                    Ecritures.Add(Ecr)
                Next
            End If
            HVA = Modèle.HVA
            Orientation = Modèle.Orientation
            Xmin = Modèle.Xmin ' et Xmax, Ymin, Ymax
            Xmax = Modèle.Xmax
            Ymin = Modèle.Ymin
            Ymax = Modèle.Ymax
            Position = Modèle.Position
            Couleur = Modèle.Couleur
            Visible = Modèle.Visible
            If Not Modèle.LienPrincipal Is Nothing Then
                LienPrincipal = New Collection
                For Each Lp In Modèle.LienPrincipal
                    LienPrincipal.Add(Lp)
                Next
            End If
            If Not Modèle.LienRéférent Is Nothing Then
                LienRéférent = New Collection
                For Each Lr In Modèle.LienRéférent
                    LienRéférent.Add(Lr)
                Next
            End If

        End Sub

    End Structure

    '''<summary>
    ''' 	Zone (surface, avec contour et couleur)
    '''</summary>
    Structure Zone
        Public Contour As Collection
        Public Couleur As Color
        Public Visible As Boolean
        Public Transparence As Byte '	de 0 à 255
        Public Tag As String

        Sub New(Cont As Collection, Coul As Color, Vis As Boolean, Trans As Byte, Tg As String)
            Contour = Cont
            Couleur = Coul
            Visible = Vis
            Transparence = Trans
            Tag = Tg
        End Sub

    End Structure

    '''<summary>
    ''' Texte	
    '''</summary>
    Structure Texte
        Public Position As Coordonnées
        Public Chaine As String
        Public Couleur As Color
        Public Visible As Boolean
        Public Tag As String
        Public Police As Font
        Public Alignement As Byte '	milieu, fin, début

        Sub New(Pos As Coordonnées, Chain As String, Coul As Color, Vis As Boolean, Tg As String, Pol As Font, Align As Byte)
            Position = Pos
            Chaine = Chain
            Couleur = Coul
            Visible = Vis
            Tag = Tg
            Police = Pol
            Alignement = Align
        End Sub

    End Structure

    '''<summary>
    ''' Ellipse
    ''' 	Spécifié par un centre, un rayon, un rapport des rayons, une orientation (dans le plan)
    '''		et 2 angles
    '''</summary>
    Partial Structure Ellipse

        Public XCentre As Double
        Public YCentre As Double
        Public Orientation As Double 'angle de la direction Ox avec l'axe des petits rayons
        Public Rapport As Double 'rapport des petits rayons sur les grands
        Public Rayon As Double 'grand rayon
        Public u0 As Double
        Public u1 As Double
        Public Couleur As Color
        Public Style() As Single 'identique à l'écriture PS : 
        ' offsetNum1, nbElemNum1, offsetNum2, nbElemNum2
        ' par exemple "0, 1.5, 1, 4 pour un pointillé long
        Public Largeur As Single 'épaisseur de trait, en pixel

    End Structure


#End Region

End Module
