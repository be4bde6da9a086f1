' Provides the 3-D geometry value types: points, vectors, planes, parametric lines, reference-line
' groups and Bézier curves. Vecteur does the arithmetic the other types use. Plan keeps an
' orthonormal-style basis whose third row is the unit normal. Droite and Bézier both map a
' parameter u to coordinates. Droite solves for u against points, planes and other lines, and
' Bézier samples its control net into the polyline Lieu, which its later queries scan segment by
' segment. For a Bézier, Valider must fill Lieu before any member that reads Lieu is used.
Option Explicit On 

Imports System.Math

Partial Friend Module ModuleGéométrie

#Region "Types"


    'Point dans l’espace de trois coordonnées
    Partial Structure Point3D

        'Les trois composantes déclinées du point
        Public Property X() As Double
            Get
                ' Each accessor reads or writes the matching member of Coor, so X, Y, Z and Coor
                ' always describe the same point.
                Return Coor.X
            End Get
            Set(ByVal Value As Double)
                Coor.X = Value
            End Set
        End Property
        Public Property Y() As Double
            Get
                Return Coor.Y
            End Get
            Set(ByVal Value As Double)
                Coor.Y = Value
            End Set
        End Property
        Public Property Z() As Double
            Get
                Return Coor.Z
            End Get
            Set(ByVal Value As Double)
                Coor.Z = Value
            End Set
        End Property

        'Création
        Public Sub New(ByVal Abscisse As Double, ByVal Ordonnée As Double, ByVal Cote As Double)

            'Initialisation des valeurs
            Coor.X = Abscisse
            Coor.Y = Ordonnée
            Coor.Z = Cote
            ' Both constructors give the point the module's default colour and make it visible, so
            ' a new point can be drawn without further setup.
            Couleur = CouleurParDéfaut
            Visible = True

        End Sub
        ''' <summary>
        ''' Takes all three coordinates from the given Coordonnées value in one assignment instead
        ''' of component by component.
        ''' </summary>
        Public Sub New(ByVal Coordonnées As Coordonnées)

            'Initialisation des valeurs
            Coor = Coordonnées
            Couleur = CouleurParDéfaut
            Visible = True

        End Sub

    End Structure

    'Vecteur en trois dimensions
    <Serializable()> Structure Vecteur

        'Coordonnées
        Public X As Double
        Public Y As Double
        Public Z As Double
        'Longueur
        Public Property Longueur() As Double
            Get
                ' Euclidean norm, for example 5 for the vector (3, 4, 0).
                Return Sqrt(X ^ 2 + Y ^ 2 + Z ^ 2)
            End Get
            Set(ByVal Val As Double)
                ' Setting a length rescales all three components by Val / current length and keeps
                ' the direction: (3, 4, 0) set to 10 becomes (6, 8, 0), and a negative Val
                ' reverses the vector.
                Dim Long1 As Double = Sqrt(X ^ 2 + Y ^ 2 + Z ^ 2)
                ' A zero vector has no direction to scale, so it stays zero; callers that
                ' normalise with Longueur = 1 can therefore still get a zero vector back.
                If Long1 = 0 Then Exit Property
                X = X * Val / Long1
                Y = Y * Val / Long1
                Z = Z * Val / Long1
            End Set
        End Property

        'Créer le vecteur reliant deux points
        Public Sub New(ByVal Origine As Point3D, ByVal Extrémité As Point3D)
            ' Components are end minus start, so the vector points from Origine toward Extrémité.
            X = Extrémité.X - Origine.X
            Y = Extrémité.Y - Origine.Y
            Z = Extrémité.Z - Origine.Z
        End Sub
        Public Sub New(ByVal Origine As Coordonnées, ByVal Extrémité As Coordonnées)
            X = Extrémité.X - Origine.X
            Y = Extrémité.Y - Origine.Y
            Z = Extrémité.Z - Origine.Z
        End Sub
        'Créer le vecteur somme
        Public Sub New(ByVal V1 As Vecteur, ByVal V2 As Vecteur)
            ' Component-wise sum of the two vectors.
            X = V1.X + V2.X
            Y = V1.Y + V2.Y
            Z = V1.Z + V2.Z
        End Sub
        'Créer directement le vecteur
        Public Sub New(ByVal Vx As Double, ByVal Vy As Double, ByVal Vz As Double)
            X = Vx
            Y = Vy
            Z = Vz
        End Sub

    End Structure

    'Plan de l’espace
    <Serializable()> Structure Plan

        'Matrice de transformation des coordonnées
        Public Matrice(,) As Double
        'Vecteur de décalage du point d’origine des points transformés
        Public Décalage As Vecteur
        Public Couleur As Drawing.Color
        Public Style() As Single
        Public Visible As Boolean

        'Créer un plan à partir d’un point de son plan et du vecteur de son plan
        Public Sub New(ByVal Crd As Coordonnées, ByVal Vct1 As Vecteur)
            ' Normalises the normal first so the third matrix row and the coefficients a, b, c are
            ' unit values; a zero normal stays zero.
            Vct1.Longueur = 1
            Dim Vct2, Vct3 As Vecteur
            ' Picks a helper axis that is not the normal's strictly largest component, so the two
            ' are never parallel. Ties fall through to the X axis: (1, 1, 0) takes (1, 0, 0).
            If Abs(Vct1.X) > Abs(Vct1.Y) And Abs(Vct1.X) > Abs(Vct1.Z) Then
                Vct2 = New Vecteur(0, 1, 0)
            Else
                If Abs(Vct1.Y) > Abs(Vct1.X) And Abs(Vct1.Y) > Abs(Vct1.Z) Then
                    Vct2 = New Vecteur(0, 0, 1)
                Else
                    Vct2 = New Vecteur(1, 0, 0)
                End If
            End If
            ' The ProdVect of the normal and the helper is normalised to form the first in-plane
            ' axis. Vct2 is then rebuilt from it and the normal, so it no longer equals the helper
            ' axis.
            Vct3 = ProdVect(Vct1, Vct2)
            Vct3.Longueur = 1
            Vct2 = ProdVect(Vct3, Vct1)
            ' Row 0 and row 1 hold the two in-plane axes and row 2 holds the unit normal. The
            ' properties a, b, c and D read only row 2.
            ReDim Matrice(2, 2)
            Matrice(0, 0) = Vct3.X
            Matrice(0, 1) = Vct3.Y
            Matrice(0, 2) = Vct3.Z
            Matrice(1, 0) = Vct2.X
            Matrice(1, 1) = Vct2.Y
            Matrice(1, 2) = Vct2.Z
            Matrice(2, 0) = Vct1.X
            Matrice(2, 1) = Vct1.Y
            Matrice(2, 2) = Vct1.Z
            ' The given point becomes the plane's origin offset and is the point D is measured
            ' from.
            Décalage.X = Crd.X
            Décalage.Y = Crd.Y
            Décalage.Z = Crd.Z
            Couleur = CouleurPlan
            Visible = True
        End Sub

        'Créer un plan à partir de trois points
        Public Sub New(ByVal Pt1 As Coordonnées, ByVal Pt2 As Coordonnées, ByVal Pt3 As Coordonnées)
            ' Both edge vectors start at Pt1, so Pt1 is the plane's origin. The first in-plane
            ' axis runs along Pt1→Pt2, and the normal comes from the ProdVect of the two edges.
            Dim Vct1 As Vecteur = New Vecteur(Pt1, Pt2)
            Dim Vct2 As Vecteur = New Vecteur(Pt1, Pt3)
            Dim Vct3 As Vecteur = ProdVect(Vct1, Vct2)
            Vct3.Longueur = 1
            Vct1.Longueur = 1
            Vct2 = ProdVect(Vct3, Vct1)
            ' Coincident or collinear points give a zero vector somewhere in the chain, because
            ' Longueur = 1 leaves zero vectors unchanged. The plane is then marked invisible, and
            ' Matrice stays Nothing, so a, b, c and D all report 0.
            If Vct1.Longueur = 0 Or Vct2.Longueur = 0 Or Vct3.Longueur = 0 Then
                Visible = False
            Else
                ReDim Matrice(2, 2)
                Matrice(0, 0) = Vct1.X
                Matrice(0, 1) = Vct1.Y
                Matrice(0, 2) = Vct1.Z
                Matrice(1, 0) = Vct2.X
                Matrice(1, 1) = Vct2.Y
                Matrice(1, 2) = Vct2.Z
                Matrice(2, 0) = Vct3.X
                Matrice(2, 1) = Vct3.Y
                Matrice(2, 2) = Vct3.Z
                Décalage.X = Pt1.X
                Décalage.Y = Pt1.Y
                Décalage.Z = Pt1.Z
                Couleur = CouleurPlan
                Visible = True
            End If
        End Sub

        'Composantes des coefficients de l’équation
        '         ax + by +cz+d=0
        Public ReadOnly Property a() As Double
            Get
                ' Coefficients a, b, c are the normal in row 2 of Matrice, or 0 when no matrix was
                ' built.
                a = 0
                If Matrice Is Nothing Then Exit Property
                a = Matrice(2, 0)
            End Get
        End Property
        Public ReadOnly Property b() As Double
            Get
                b = 0
                If Matrice Is Nothing Then Exit Property
                b = Matrice(2, 1)
            End Get
        End Property
        Public ReadOnly Property c() As Double
            Get
                c = 0
                If Matrice Is Nothing Then Exit Property
                c = Matrice(2, 2)
            End Get
        End Property
        Public ReadOnly Property D() As Double
            Get
                D = 0
                If Matrice Is Nothing Then Exit Property
                ' D is the dot product of the normal with the origin point, so points of the plane
                ' satisfy a·x + b·y + c·z = D. Uplan and Udroite both rely on this form.
                D = Matrice(2, 0) * Décalage.X + Matrice(2, 1) * Décalage.Y + Matrice(2, 2) * Décalage.Z
            End Get
        End Property

    End Structure

    'Droite dans l’espace
    <Serializable()> Partial Structure Droite

#Region "Variables et propriétés communes"

        Public Pt0 As Coordonnées 'Point d’origine de la droite
        Public Pt1 As Coordonnées 'Point de destination de la droite
        ''' <summary>
        ''' u0 and u1 bound the part of the line in use. Parameter 0 is Pt0 and parameter 1 is Pt1,
        ''' and values outside 0..1 extend past them.
        ''' </summary>
        Public u0 As Double
        Public u1 As Double
        Public Couleur As Drawing.Color
        Public Style() As Single
        Public Largeur As Single
        Public Visible As Boolean
        Public Lien As Long

        ''' <summary>
        ''' Sets only the parameter bounds and drawing defaults; Pt0 and Pt1 keep zero coordinates
        ''' until the caller assigns them.
        ''' </summary>
        Public Sub New(ByVal Ori As Double, ByVal Ext As Double)
            u0 = Ori
            u1 = Ext
            Visible = True
            Couleur = CouleurParDéfaut
            Style = StyleContinu
            Largeur = 1
        End Sub

        ''' <summary>
        ''' Pt and Coor are aliases of the default property PointU.
        ''' </summary>
        Public ReadOnly Property Pt(ByVal u As Double) As Coordonnées
            Get
                Return PointU(u)
            End Get
        End Property

        Public ReadOnly Property Coor(ByVal u As Double) As Coordonnées
            Get
                Return PointU(u)
            End Get
        End Property

        Public ReadOnly Property Intervalles() As Integer
            Get
                ' A line always counts as a single interval.
                Return 1
            End Get
        End Property

        Public ReadOnly Property Origine() As Point3D
            Get
                Dim Pt As Point3D = New Point3D(0, 0, 0)
                ' Point at parameter u0, returned as a Point3D; with Pt0 = (0,0,0), Pt1 = (2,0,0)
                ' and u0 = 0.25 it gives (0.5, 0, 0).
                Pt.X = u0 * (Pt1.X - Pt0.X) + Pt0.X
                Pt.Y = u0 * (Pt1.Y - Pt0.Y) + Pt0.Y
                Pt.Z = u0 * (Pt1.Z - Pt0.Z) + Pt0.Z
                Return Pt
            End Get
        End Property

        Public ReadOnly Property Extrémité() As Point3D
            Get
                Dim Pt As Point3D = New Point3D(0, 0, 0)
                Pt.X = u1 * (Pt1.X - Pt0.X) + Pt0.X
                Pt.Y = u1 * (Pt1.Y - Pt0.Y) + Pt0.Y
                Pt.Z = u1 * (Pt1.Z - Pt0.Z) + Pt0.Z
                Return Pt
            End Get
        End Property

        Default Public ReadOnly Property PointU(ByVal u As Double) As Coordonnées
            Get
                Dim Pt As Coordonnées
                ' Linear interpolation Pt0 + u·(Pt1 − Pt0): u = 0.5 on (0,0,0)→(2,0,0) gives (1,
                ' 0, 0).
                Pt.X = u * (Pt1.X - Pt0.X) + Pt0.X
                Pt.Y = u * (Pt1.Y - Pt0.Y) + Pt0.Y
                Pt.Z = u * (Pt1.Z - Pt0.Z) + Pt0.Z
                Return Pt
            End Get
        End Property

        Public ReadOnly Property Upoint(ByVal Crd As Coordonnées) As Double
            Get
                'Vecteurs de base
                Dim Vb1 As New Vecteur(Pt0, Pt1)
                ' The parameter of the perpendicular foot is (Pt0→Pt1 · Pt0→Crd) / |Pt0→Pt1|²: for
                ' the line (0,0,0)→(2,0,0) and Crd = (1,5,0) it gives 2/4 = 0.5. When Pt0 equals
                ' Pt1 the divisor is zero and the Double division gives NaN.
                Dim Vb2 As New Vecteur(Pt0, Crd)
                'Compilation
                Return ProdScal(Vb1, Vb2) / Vb1.Longueur ^ 2
            End Get
        End Property

        Public ReadOnly Property ProjPoint(ByVal Pt As Coordonnées) As Coordonnées
            Get
                ' Orthogonal projection onto the unbounded line, found by feeding Upoint back into
                ' PointU.
                Return PointU(Upoint(Pt))
            End Get
        End Property

        Public ReadOnly Property Parallèle(ByVal Distance As Double, ByVal Où As Coordonnées, ByVal dess1 As Dessin) As Droite
            Get
                'Créer la droite parallèle
                Dim Drt As Droite = New Droite(u0, u1)
                'Vecteurs de base
                Dim Vb1 As New Vecteur(Pt0, Pt1)
                ' Building the ProdVect of the direction and Pt0→Où, and then of that result and
                ' the direction again, gives an offset that lies in the plane of the line and Où
                ' and crosses the line. If Où lies on the line the first product is zero, the
                ' offset stays zero after the Longueur assignment, and the copy falls on the
                ' original.
                Dim Vb2 As New Vecteur(Pt0, Où)
                'Produit vectoriel du décalage
                Dim Prd As Vecteur = ProdVect(Vb1, Vb2)
                'Décalage selon le produit partiel vectoriel
                Dim Dct As Vecteur = ProdVect(Prd, Vb1)
                ' The offset is scaled to the requested distance, and both end points are shifted
                ' by it, so the copy keeps this line's u0 and u1.
                Dct.Longueur = Distance
                'Point d’origine du résultat
                Drt.Pt0.X = Pt0.X + Dct.X
                Drt.Pt0.Y = Pt0.Y + Dct.Y
                Drt.Pt0.Z = Pt0.Z + Dct.Z
                'Point de destination du résultat
                Drt.Pt1.X = Pt1.X + Dct.X
                Drt.Pt1.Y = Pt1.Y + Dct.Y
                Drt.Pt1.Z = Pt1.Z + Dct.Z
                'Propriétés par défaut
                Drt.Visible = True
                ' Unlike the constructor's width of 1, the parallel copy is drawn with the
                ' thin-line width.
                Drt.Couleur = Vallevo.CouleurParDéfaut
                Drt.Style = StyleContinu
                Drt.Largeur = EpaisseurTraitFin
                'Résultat
                Return Drt
            End Get
        End Property

        Public Sub limiter(ByVal Limite As Coordonnées, ByVal Où As Coordonnées, ByVal Reste As Boolean)
            'Limite extérieure de la droite
            Dim Ori, Ext As Coordonnées
            ' Both points are converted to parameters along this line, so the cut is decided by
            ' comparing positions along the direction, not by distance.
            Dim ULimite As Double = Upoint(Limite)
            Dim UOù As Double = Upoint(Où)
            ' With Reste False the part on Où's side of the limit is kept; with Reste True the
            ' other side is kept. For example, limit at u = 0.6 and Où at 0.2: False sets u1 =
            ' 0.6, and True sets u0 = 0.6.
            If Reste Then
                If UOù < ULimite Then
                    u0 = ULimite
                Else
                    u1 = ULimite
                End If
            Else
                If UOù < ULimite Then
                    u1 = ULimite
                Else
                    u0 = ULimite
                End If
            End If
            'Retour à un état simple
            'avec l'origine correspondant à u = 0
            'et la destination à u = 1.
            Ori = Origine.Coor
            ' Origine and Extrémité are both computed from Pt0 and Pt1, so both are read into
            ' temporaries before either point is overwritten.
            Ext = Extrémité.Coor
            Pt0 = Ori
            Pt1 = Ext
            ' After re-basing, u = 0 and u = 1 are the new ends, so Upoint and PointU on the
            ' trimmed line work on the kept segment only.
            u0 = 0
            u1 = 1
        End Sub

        Public ReadOnly Property Uplan(ByVal Pln As Plan) As Double
            Get
                'Vecteur de base de la droite
                Dim Vb1 As New Vecteur(Pt0.X, Pt0.Y, Pt0.Z)
                ' Solves n·(Pt0 + u·d) = D for u, giving u = (D − n·Pt0) / (n·d), where n is the
                ' plane normal and d is Pt0→Pt1. When n·d is 0 the line runs parallel to the plane
                ' and −1 is returned.
                Dim Vb2 As New Vecteur(Pt0, Pt1)
                'Vecteur normé au plan
                Dim VN As Vecteur = New Vecteur(Pln.a, Pln.b, Pln.c)
                'Produit scalaire entre les deux vecteurs
                Dim PS As Double = ProdScal(VN, Vb2)
                'Si la droite est parallèle au plan
                If PS = 0 Then Return -1
                'Calcul produit scalaire entre vecteur normé
                'et vecteur de base de la droite
                Return (Pln.D - ProdScal(VN, Vb1)) / PS
            End Get
        End Property

        ''' <summary>
        ''' Length of the full Pt0–Pt1 segment, whatever u0 and u1 are.
        ''' </summary>
        Public ReadOnly Property Longueur() As Double
            Get
                'Longueur du segment
                Return DistPP(Pt0, Pt1)
            End Get
        End Property

        'NOUVEAU : Permet de calculer l’abscisse du
        'point d’intersection ou de distance minimum
        'entre deux droites
        Public ReadOnly Property Udroite(ByVal Drt As Droite) As Double
            Get
                'Vecteurs de base
                Dim Vb1 As New Vecteur(Pt0, Pt1)
                ' The ProdVect of the two directions gives the common perpendicular. Combining it
                ' with Drt's direction gives the normal of a plane that contains Drt and that
                ' perpendicular. Crossing this line with that plane gives this line's parameter at
                ' the intersection, or at the point nearest Drt. When the normal comes out shorter
                ' than 0.001, as for parallel lines, 1000000 is returned.
                Dim Vb2 As New Vecteur(Drt.Pt0, Drt.Pt1)
                'Vecteur inter-droites
                Dim Vbin As Vecteur = ProdVect(Vb1, Vb2)
                'Son image normalement
                Dim Vbn As Vecteur = ProdVect(Vb2, Vbin)
                'Mise sur la longueur unitaire
                If Vbn.Longueur < 0.001 Then Return 1000000
                ' The plane passes through Drt.Pt0, and the returned value is (D − Vbn·Pt0) /
                ' (Vb1·Vbn), the same form Uplan uses.
                Vbn.Longueur = 1
                'Création du plan perpendiculaire
                Dim Pln As Plan = New Plan(Drt.Pt0, Vbn)
                'Création du vecteur module direction
                Dim Vm As Vecteur = New Vecteur(Pt0.X, Pt0.Y, Pt0.Z)
                'Calcul du produit scala entre vm et vbn
                Dim PS As Double = Pln.D - ProdScal(Vm, Vbn)
                'Calcul de Udroite en normalisant par rapport à l'axe direction
                Return PS / ProdScal(Vb1, Vbn)

            End Get
        End Property

        Public ReadOnly Property Milieu() As Coordonnées
            Get
                ' Midpoint of the used span u0..u1, not of Pt0–Pt1.
                Return PointU((u0 + u1) / 2)
            End Get
        End Property

#End Region

    End Structure

    'Groupe de droites rappel
    Public Structure Rappel

        'Les trois droites sont créées autour de l’origine
        Private Drtx, Drty, Drtz As Droite

        ''' <summary>
        ''' Builds three lines through Crdn, each parallel to one axis and spanning ±100000 units
        ''' along it.
        ''' </summary>
        Public Sub New(ByVal Mat(,) As Double, ByVal Crdn As Coordonnées)
            'Créer les trois droites de rappel passées par l’origine
            If Mat(0, 0) = 0 And Mat(0, 1) = 0 Then Crdn.X = 100000 * Vallevo.Unité
            If Mat(1, 0) = 0 And Mat(1, 1) = 0 Then Crdn.Y = 100000 * Vallevo.Unité
            If Mat(2, 0) = 0 And Mat(2, 1) = 0 Then Crdn.Z = 100000 * Vallevo.Unité
            Drtx.Pt0 = Crdn
            Drtx.Pt1 = Crdn
            Drtx.Pt0.X = -100000 * Vallevo.Unité
            Drtx.Pt1.X = 100000 * Vallevo.Unité
            Drty.Pt0 = Crdn
            Drty.Pt1 = Crdn
            Drty.Pt0.Y = -100000 * Vallevo.Unité
            Drty.Pt1.Y = 100000 * Vallevo.Unité
            Drtz.Pt0 = Crdn
            Drtz.Pt1 = Crdn
            Drtz.Pt0.Z = -100000 * Vallevo.Unité
            Drtz.Pt1.Z = 100000 * Vallevo.Unité
            ' With bounds 0 and 1, each line is drawn over its whole Pt0–Pt1 span.
            Drtx.u0 = 0
            Drtx.u1 = 1
            Drty.u0 = 0
            Drty.u1 = 1
            Drtz.u0 = 0
            Drtz.u1 = 1
            Drtx.Couleur = CouleurLigneRappel
            Drty.Couleur = CouleurLigneRappel
            Drtz.Couleur = CouleurLigneRappel
            Drtx.Largeur = 1
            Drty.Largeur = 1
            Drtz.Largeur = 1
        End Sub

        'Droites de rappel
        Public ReadOnly Property DroiteX() As Droite
            Get
                Return Drtx
            End Get
        End Property
        Public ReadOnly Property DroiteY() As Droite
            Get
                Return Drty
            End Get
        End Property
        Public ReadOnly Property DroiteZ() As Droite
            Get
                Return Drtz
            End Get
        End Property

    End Structure

    'Courbe de Bézier
    <Serializable()> Structure Bézier

#Region "Définitions, création et propriétés communes"

        ''' <summary>
        ''' Réseau holds the control points and Lieu holds the sampled polyline that drawing, length
        ''' and projection use. Both are 1-based VB Collections.
        ''' </summary>
        Public Réseau As Collection 'Collection des points de contrôle
        Public Lieu As Collection 'Collection des points du lieu réel

        Public Couleur As Drawing.Color
        Public Style() As Single
        Public StyleRéseau() As Single
        Public Largeur As Single

        'Bornage des ordonnées
        Public u0 As Double
        Public u1 As Double

        'Autres propriétés
        Public Visible As Boolean
        Public Lien As Long

        'Valider les points du lieu de la courbe
        Public Function Valider() As Boolean
            'Vérifier la cohérence des extrémités
            If u0 = 0 And u1 = 0 Then u1 = 1
            ' If both bounds are 0, u1 is set to 1 so the sampling covers 0..1. An empty Réseau
            ' leaves Lieu empty and returns False. One or two control points are copied into Lieu
            ' unchanged and return True.
            Dim U As Double = u0
            'Créer la collection de résultat
            Lieu = New Collection
            'Si la collection est vide
            If Réseau.Count = 0 Then Exit Function
            'Indicateur de cohérence
            Valider = True
            'Si la collection ne contient qu’un ou deux points
            If Réseau.Count < 3 Then
                'Fonctionnement identique à la courbe polynomiale
                For Each Crd As Coordonnées In Réseau
                    Lieu.Add(Crd)
                Next
                Exit Function
            End If
            'Sinon, premier point sur le spline
            Dim Pt1 As Coordonnées = PointU(U)
            ' From three control points on, sampling starts at PointU(u0) and steps u by 0.005. A
            ' sample is kept only when the ProdVect of the unit chord from the last kept point and
            ' the unit next step grows past 0.0174524064372835. Straight stretches therefore get
            ' few points and bends get many.
            Lieu.Add(Pt1)
            'Pas de contrôle
            Dim Pt2, Pt3 As Coordonnées
            'Vecteurs de contrôle
            Dim Vct1, Vct2, Vct3 As Vecteur
            'Incrémenter
            Do While U <= u1
                Do
                    'Avancer
                    U += 0.005
                    'Points suivants
                    Pt2 = PointU(U)
                    Pt3 = PointU(U + 0.005)
                    Vct1 = New Vecteur(Pt1, Pt2)
                    Vct1.Longueur = 1
                    Vct2 = New Vecteur(Pt2, Pt3)
                    Vct2.Longueur = 1
                    Vct3 = ProdVect(Vct1, Vct2)
                Loop Until Vct3.Longueur > 0.0174524064372835 Or U > u1
                'Ajouter le point dans tous les cas
                If U < u1 Then Lieu.Add(Pt2)
                ' The last tested sample becomes the start of the next chord whether or not it was
                ' added to Lieu.
                Pt1 = Pt2
                Pt2 = Pt3
            Loop
            'Ajouter le dernier point, celui de u1
            Lieu.Add(PointU(u1))
            'Confirmer ou non le statut
            If Lieu.Count < 2 Then Valider = False
        End Function

        'Longueur du spline
        Public ReadOnly Property Longueur() As Double
            Get
                ' Sums the chord lengths between consecutive Lieu points, so it measures the
                ' sampled polyline, not the exact curve. An empty Lieu gives 0.
                Dim Lgn As Double = 0
                If Lieu.Count = 0 Then Exit Property
                Dim Cd0 As Coordonnées
                Dim Cd1 As Coordonnées
                ' Runs to Count − 1 because each step reads item J + 1 of the 1-based Collection.
                For J As Integer = 1 To Lieu.Count - 1
                    Cd0 = Lieu.Item(J)
                    Cd1 = Lieu.Item(J + 1)
                    Lgn += DistPP(Cd0, Cd1)
                Next
                Return Lgn
            End Get
        End Property

        ''' <summary>
        ''' Copies the given points into a fresh Réseau and calls Valider at once, so Lieu is ready.
        ''' The curve is still created invisible.
        ''' </summary>
        Public Sub New(ByVal Points As Collection)
            'Régler des valeurs par défaut
            u0 = 0
            u1 = 1
            Style = StyleContinu
            StyleRéseau = StyleMixte
            Couleur = CouleurParDéfaut
            Largeur = 1
            Visible = False
            'Créer les objets
            Réseau = New Collection
            Dim Crd As Coordonnées
            For Each Crd In Points
                Me.Réseau.Add(Crd)
            Next
            Me.Valider()
        End Sub

        ''' <summary>
        ''' This form leaves Réseau empty, Lieu unset and the curve invisible; points must be added
        ''' to Réseau and Valider called before any member that reads Lieu.
        ''' </summary>
        Public Sub New(ByVal Ori As Double, ByVal Ext As Double)
            u0 = Ori
            u1 = Ext
            Style = StyleContinu
            StyleRéseau = StyleMixte
            Couleur = CouleurParDéfaut
            Largeur = 1
            Réseau = New Collection
        End Sub

        Public ReadOnly Property Taille() As Integer
            Get
                ' Counts sampled points, not control points, and depends on Valider having filled
                ' Lieu.
                Return Lieu.Count
            End Get
        End Property

#End Region

#Region "Nouvelles propriétés pour les courbes de bézier"

        Default Public ReadOnly Property Points(ByVal Indice As Integer) As Coordonnées
            Get
                ' Indexes are 1-based. Out-of-range indexes return a Coordonnées with zero
                ' coordinates instead of raising an error.
                If Indice < 1 Or Indice > Lieu.Count Then Exit Property
                Return Lieu(Indice)
            End Get
        End Property

        Public ReadOnly Property Item(ByVal Indice As Integer) As Coordonnées
            Get
                Return Points(Indice)
            End Get
        End Property

        Public ReadOnly Property NbPoints() As Integer
            Get
                Return Lieu.Count
            End Get
        End Property

        Public ReadOnly Property Intervalles() As Integer
            Get
                Dim Nb As Integer = Lieu.Count - 1
                ' At least one interval is reported, even when Lieu holds zero or one point.
                If Nb < 1 Then Nb = 1
                Return Nb
            End Get
        End Property

        Public ReadOnly Property PointU(ByVal u As Double) As Coordonnées
            Get
                'Vérifier qu’il y a au moins deux points dans la sélection
                Dim Ordre As Short = Réseau.Count - 1
                ' The order is the number of control points minus one. Fewer than two points
                ' return a zero Coordonnées.
                If Ordre < 1 Then Exit Property
                Dim Pt As New Coordonnées
                Dim Coef, Fctr As Double
                Dim k As Short
                For k = 0 To Ordre
                    ' Bernstein weights C(n,k)·u^k·(1−u)^(n−k) over the control points. With three
                    ' points at u = 0.5 the weights are 0.25, 0.5 and 0.25, so the point is a
                    ' quarter of each end plus half of the middle.
                    Fctr = Fact(Ordre) / (Fact(k) * Fact(Ordre - k))
                    Coef = Fctr * u ^ k * (1 - u) ^ (Ordre - k)
                    Pt.X += Coef * Réseau.Item(k + 1).X
                    Pt.Y += Coef * Réseau.Item(k + 1).Y
                    Pt.Z += Coef * Réseau.Item(k + 1).Z
                Next
                Return Pt
            End Get
        End Property

        Public ReadOnly Property Upoint(ByVal Pt As Coordonnées) As Double
            Get
                'Initialisations
                Dim Epsilon As Double = 1000000
                'Points temporaires d’appel aux droites
                'Création de la droite
                For J As Integer = 1 To Lieu.Count - 1
                    ' Each Lieu segment becomes a temporary Droite, and Pt is projected onto it.
                    ' Only projections inside the segment (0 ≤ u ≤ 1) compete, and the one with
                    ' the smallest DistPD wins.
                    Dim Drt As New Droite(0, 1)
                    Drt.Pt0 = Points(J)
                    Drt.Pt1 = Points(J + 1)
                    'Détermination de la nouvelle epsilon
                    'Si elle est meilleure
                    Dim u As Double = Drt.Upoint(Pt)
                    If u >= 0 And u <= 1 Then
                        Dim neps As Double = DistPD(Pt, Drt)
                        If neps < Epsilon Then
                            Epsilon = neps
                            ' The result is a fraction of the polyline's segment count, not the
                            ' Bézier parameter. For example, 5 points (4 segments) with the best
                            ' foot at u = 0.5 on segment J = 2 give (2 + 0.5 − 1)/4 = 0.375.
                            Upoint = (J + u - 1) / (Lieu.Count - 1)
                        End If
                    End If
                Next
                ' When no segment projection won and the result is still 0, the nearest sampled
                ' vertex R gives (R − 1)/(Count − 1).
                If Upoint = 0 Then
                    Dim R As Integer = 0
                    For Each S As Coordonnées In Lieu
                        R += 1
                        Dim neps As Double = DistPP(Pt, S)
                        If neps < Epsilon Then
                            Epsilon = neps
                            Upoint = (R - 1) / (Lieu.Count - 1)
                        End If
                    Next
                End If
            End Get
        End Property

        Public ReadOnly Property Parallèle(ByVal Distance As Double, ByVal Où As Coordonnées, ByVal Dess1 As Dessin) As CourbeLT
            Get
                'Créer la courbe de résultat
                Dim Rsl As New CourbeLT(Lieu)
                'Renvoyer le résultat réactualisé
                Return Rsl.Parallèle(Distance, Où, Dess1)
            End Get
        End Property

        Public ReadOnly Property MiCô() As CourbeLT
            Get
                ' Hands the sampled polyline to a CourbeLT and carries over visibility. Parallèle
                ' takes the same route and then delegates the offset to CourbeLT.
                Dim Rst As New CourbeLT(Lieu)
                Rst.Visible = Visible
                Return Rst
            End Get
        End Property

        Public ReadOnly Property ProjPoint(ByVal Pt As Coordonnées) As Coordonnées
            Get
                'Initialisations
                Dim Epsilon As Double = 1000000
                'Points temporaires d’appel aux droites
                'Création de la droite
                For J As Integer = 1 To Lieu.Count - 1
                    ' Same segment scan as Upoint, but it returns the foot point itself on the
                    ' winning segment.
                    Dim Drt As New Droite(0, 1)
                    Drt.Pt0 = Lieu.Item(J)
                    Drt.Pt1 = Lieu.Item(J + 1)
                    'Détermination de la nouvelle epsilon
                    'Si elle est meilleure
                    Dim u As Double = Drt.Upoint(Pt)
                    If u >= 0 And u <= 1 Then
                        Dim neps As Double = DistPD(Pt, Drt)
                        If neps < Epsilon Then
                            Epsilon = neps
                            ProjPoint = Drt.PointU(u)
                        End If
                    End If
                Next
                ' If Epsilon still holds its start value, no in-segment projection was found, and
                ' the nearest Lieu vertex is returned. An empty Lieu returns a zero Coordonnées.
                If Epsilon = 1000000 Then
                    For Each S As Coordonnées In Lieu
                        Dim neps As Double = DistPP(Pt, S)
                        If neps < Epsilon Then
                            Epsilon = neps
                            ProjPoint = S
                        End If
                    Next
                End If
            End Get
        End Property

#End Region

    End Structure

    'Surface de Bézier
    Partial Structure SurfaceBézier

        Public CouleurRéseaux As Drawing.Color
        Public StyleContours() As Single
        Public StyleIsos() As Single

        Public Largeur As Single

        Public Sub New(ByVal Résx As Collection)
            ' Keeps the given Collection object itself as Réseaux, since Collection is a reference
            ' type, so later changes to Résx show up in the surface. Colours are set to black,
            ' styles to continuous and width to 1.
            Réseaux = Résx
            CouleurContours = Drawing.Color.Black
            CouleurRéseaux = Drawing.Color.Black
            CouleurIsos = Drawing.Color.Black
            StyleContours = StyleContinu
            StyleIsos = StyleContinu
            Largeur = 1
        End Sub

    End Structure

#End Region

End Module
