' Builds surfaces from lists of Bézier control nets, and estimates the tangents of curves through
' given points. Every net's curve is evaluated at a shared parameter u, and those points become
' the control net of a cross curve (IsoU), which PointUV then follows at v. Valider must run
' before UVPoint or the fallback branch of IsoV, because both read the Trame grid it fills.
' CourbeLT.Tangenter rebuilds its tangent collections from Lieu on every call.
Option Strict Off

Imports System.Math

Partial Module ModuleGéométrie

    Partial Public Structure SurfaceBézier

        ''' <summary>
        ''' Each item is a collection of control points passed to New Bézier. Valider needs at least
        ''' two of them.
        ''' </summary>
        Public Réseaux As Collection
        ''' <summary>
        ''' Grid filled by Valider. The first index follows the u passed to every net's curve, and
        ''' the second follows the parameter along the resulting cross curve.
        ''' </summary>
        Public Trame(,) As Coordonnées
        Public CouleurContours As Color
        Public CouleurIsos As Color
        Public Visible As Boolean

        ''' <summary>
        ''' An argument left at -1 becomes the largest Intervalles among the validated curves in
        ''' that direction. With fewer than two nets it returns False and leaves Trame untouched.
        ''' </summary>
        Function Valider(Optional ByVal InterU As Integer = -1,
                         Optional ByVal InterV As Integer = -1) As Boolean

        Dim Bzr, Courbe_V As Bézier

            Dim Isos As New Collection

            If Réseaux.Count < 2 Then Exit Function

            Valider = True

            If InterU = -1 Then
                For Each Réseau In Réseaux
                    Bzr = New Bézier(Réseau)
                    Bzr.Valider()
                    If Bzr.Intervalles > InterU Then InterU = Bzr.Intervalles
                Next
            End If

            ' The bound overshoots 1 by half a step so that rounding in the summed Step never
            ' drops v = 1. With InterU = 4, v runs 0, 0.25, 0.5, 0.75, 1, giving five cross curves
            ' and a first Trame bound of 4.
            For v = 0 To 1 + 0.5 / InterU Step 1 / InterU

                Dim Pts As New Collection
                For Each Réseau In Réseaux                  'Pour chaque réseau,
                    Bzr = New Bézier(Réseau)                'On construit une courbe
                    Pts.Add(Bzr.PointU(v))                  'Et on y ajoute un point
                Next
                Courbe_V = New Bézier(Pts)

                Isos.Add(Courbe_V)

            Next

            If InterV = -1 Then
                For Each Courbe_V In Isos
                    Courbe_V.Valider()
                    If Courbe_V.Intervalles > InterV Then InterV = Courbe_V.Intervalles
                Next
            End If

            ' Collection is 1-based, hence Isos(up + 1) below. Each cross curve gets InterV + 1
            ' samples, from 0 to 1.
            ReDim Trame(Isos.Count - 1, InterV)

            For up = 0 To Isos.Count - 1
                For vp = 0 To InterV
                    Dim v As Double = vp / InterV
                    Trame(up, vp) = Isos(up + 1).PointU(v)
                Next
            Next

        End Function


        ''' <summary>
        ''' Default property, so S(u) calls it. The curve is rebuilt from the nets each time rather
        ''' than read from Trame.
        ''' </summary>
        Default Public ReadOnly Property IsoU(ByVal u As Double) As Bézier

            Get
                Dim Courbe As New Bézier(New Collection)
                With Courbe.Réseau
                    For i = 1 To Réseaux.Count
                        Dim Bzr As New Bézier(Réseaux(i))
                        .Add(Bzr.PointU(u))
                    Next
                End With
                Courbe.Valider()
                Courbe.Style = StyleMixte
                Courbe.Visible = True

                Return Courbe
            End Get

        End Property

        Public ReadOnly Property IsoV(ByVal v As Double)

            Get
            ' The first net sets the reference count, and any net of another size sends control to
            ' the Surface label.
            Dim N As Integer = Réseaux(1).count

                For Each Réseau As Collection In Réseaux
                    If Réseau.Count <> N Then GoTo Surface
                Next

                ' The control grid is transposed, so net w gathers the w-th point of every net.
                ' S(v) then gives a curve running across the original nets.
                Dim S As New SurfaceBézier(New Collection)
                For w = 1 To N
                    Dim R As New Collection
                    For Each Réseau As Collection In Réseaux
                        R.Add(Réseau(w))
                    Next
                    S.Réseaux.Add(R)
                Next
                Return S(v)

Surface:        Dim Srf As New Surface(New Collection)
                Dim U As Double
                ' Med is half the first Trame bound, so Valider must have run. A bound of 8 gives
                ' Med = 4 and U = 0, 1/3, 2/3, 1. Med needs to be at least 2.
                Dim Med As Integer = CInt(UBound(Trame, 1) / 2)

                For i = 1 To Med
                    U = (i - 1) / (Med - 1)
                    Srf.Génératrices.Add(IsoU(U))
                Next i

                Return Srf(v)
            End Get

        End Property

        Public ReadOnly Property UVPoint(ByVal Pt As Coordonnées) As Collection

            Get
            ' This is a nearest-sample search over all of Trame. Any point closer than 10^7 wins,
            ' and ties keep the first point found. The indices are divided by the bounds to return
            ' u and v in 0..1.
            Dim Dst, UT, VT, DT As Double

                Dst = 10 ^ 7

                Dim UV As New Collection

                For u = 0 To UBound(Trame, 1)
                    For v = 0 To UBound(Trame, 2)
                        DT = DistPP(Pt, Trame(u, v))
                        If DT < Dst Then
                            Dst = DT
                            UT = u / UBound(Trame, 1)
                            VT = v / UBound(Trame, 2)
                        End If
                    Next
                Next

                UV.Add(UT)
                UV.Add(VT)

                Return UV
            End Get

        End Property

        Public ReadOnly Property PointUV(ByVal u As Double, ByVal v As Double) As Coordonnées

        Get
            ' Evaluated from the nets, so it needs no prior Valider.
            Return IsoU(u).PointU(v)
        End Get

        End Property

        Public Property Couleur As Color
            Get
                Return CouleurIsos
            End Get
            Set(ByVal value As Color)
                ' Setting the colour changes both colours, while reading it returns only the iso
                ' colour.
                CouleurContours = value
                CouleurIsos = value
            End Set
        End Property

    End Structure

    <System.Serializable()>
Partial Public Structure CourbeLT
    'Courbes à tangentes imposées
    'Lieu de points Pi
    'Points de contrôle Ti

    Public Couleur As Color
    Public CouleurTg As Color
    Public Style() As Single
    Public Largeur As Single
    Public Visible As Boolean
    Public Lien As Long

    ''' <summary>
    ''' Tangentes0(k) and Tangentes1(k) are the start and end tangents of the segment from Lieu(k)
    ''' to Lieu(k + 1), so each collection ends with Lieu.Count - 1 items.
    ''' </summary>
    Function Tangenter() As Boolean
        'Estime les tangentes pour la construction LT
    Dim Pt, Pti, Pc, Pti1 As Coordonnées, Dx, Dy, Dz, Dx1, Dy1, Dz1, Coef, Coef1 As Double

        Tangenter = True

        ' Reset on each call so that tangents never pile up; an early False leaves them empty.
        Tangentes0 = New Collection : Tangentes1 = New Collection

        If Lieu.Count < 2 Then Return False

        If Lieu.Count = 2 Then
            Pt = New Coordonnées
            Pt.X = Lieu(2).X - Lieu(1).X
            Pt.Y = Lieu(2).Y - Lieu(1).Y
            Pt.Z = Lieu(2).Z - Lieu(1).Z
            Tangentes0.Add(Pt)
            Tangentes1.Add(Pt)
            Exit Function
        End If

        ' The start tangent is extrapolated from the central difference at Lieu(2). For x = 0, 2,
        ' 4 it gives 2*2 + (0 - 4)/2 = 2, and the end tangent below gives (4 - 0)/2 = 2.
        Dx = 2 * (Lieu(2).x - Lieu(1).x) + ((Lieu(1).x - Lieu(3).x) / 2)
        Dy = 2 * (Lieu(2).y - Lieu(1).y) + ((Lieu(1).y - Lieu(3).y) / 2)
        Dz = 2 * (Lieu(2).z - Lieu(1).z) + ((Lieu(1).z - Lieu(3).z) / 2)
        Tangentes0.Add(New Coordonnées(Dx, Dy, Dz))

        Dx = (Lieu(3).x - Lieu(1).x) / 2
        Dy = (Lieu(3).y - Lieu(1).y) / 2
        Dz = (Lieu(3).z - Lieu(1).z) / 2
        Tangentes1.Add(New Coordonnées(Dx, Dy, Dz))

        ' This loop runs only with four or more points. Each tangent follows the chord joining its
        ' end's two neighbours, scaled by VectC.Longueur over that chord vector's Longueur.
        For i = 2 To Lieu.Count - 2

            Pti = Lieu(i - 1)
            Pt = Lieu(i)
            Pti1 = Lieu(i + 1)
            Pc = Lieu(i + 2)

            Dim Vect1, Vect2, VectC As Vecteur

            Vect1 = New Vecteur(Pti, Pti1)
            Vect2 = New Vecteur(Pc, Pt)
            VectC = New Vecteur(Pt, Pti1)
            Coef = Vect1.Longueur / VectC.Longueur
            Coef1 = Vect2.Longueur / VectC.Longueur

            Dx = (Pti1.X - Pti.X) / Coef
            Dy = (Pti1.Y - Pti.Y) / Coef
            Dz = (Pti1.Z - Pti.Z) / Coef

            Dx1 = (Pc.X - Pt.X) / Coef1
            Dy1 = (Pc.Y - Pt.Y) / Coef1
            Dz1 = (Pc.Z - Pt.Z) / Coef1

            Tangentes0.Add(New Coordonnées(Dx, Dy, Dz))
            Tangentes1.Add(New Coordonnées(Dx1, Dy1, Dz1))

        Next i

        ' The last segment mirrors the first, and its end tangent is negated to point forward. For
        ' x = 0, 2, 4 it gives -(2*(-2) + 2) = 2.
        Dx = (Lieu(Lieu.Count).x - Lieu(Lieu.Count - 2).x) / 2
        Dy = (Lieu(Lieu.Count).y - Lieu(Lieu.Count - 2).y) / 2
        Dz = (Lieu(Lieu.Count).z - Lieu(Lieu.Count - 2).z) / 2

        Tangentes0.Add(New Coordonnées(Dx, Dy, Dz))

        Dx = 2 * (Lieu(Lieu.Count - 1).x - Lieu(Lieu.Count).x) + ((Lieu(Lieu.Count).x - Lieu(Lieu.Count - 2).x) / 2)
        Dy = 2 * (Lieu(Lieu.Count - 1).y - Lieu(Lieu.Count).y) + ((Lieu(Lieu.Count).y - Lieu(Lieu.Count - 2).y) / 2)
        Dz = 2 * (Lieu(Lieu.Count - 1).z - Lieu(Lieu.Count).z) + ((Lieu(Lieu.Count).z - Lieu(Lieu.Count - 2).z) / 2)

        Tangentes1.Add(New Coordonnées(-Dx, -Dy, -Dz))

        ' When the first and last points coincide, both end tangents are turned onto the unit
        ' direction VC but keep their own lengths.
        If DistPP(Lieu(1), Lieu(Lieu.Count)) < 10 ^ -6 Then

            Dim iT As Integer = Tangentes1.Count
            Dim CT, CT1 As Coordonnées
            Dim VT, VT1 As Vecteur
            CT = Tangentes0(1)
            CT1 = Tangentes1(iT)

            VT = New Vecteur(CT.X, CT.Y, CT.Z)
            VT1 = New Vecteur(CT1.X, CT1.Y, CT1.Z)
            Dim VC As New Vecteur(VT, VT1)
            VC.Longueur = 1
            Dim ln, ln1 As Double
            ln = Sqrt(CT.X ^ 2 + CT.Y ^ 2 + CT.Z ^ 2)
            ln1 = Sqrt(CT1.X ^ 2 + CT1.Y ^ 2 + CT1.Z ^ 2)
            CT.X = VC.X * ln
            CT.Y = VC.Y * ln
            CT.Z = VC.Z * ln
            CT1.X = VC.X * ln1
            CT1.Y = VC.Y * ln1
            CT1.Z = VC.Z * ln1
            ' The Before argument puts CT back at the front; CT1 is appended back at the end.
            Tangentes0.Remove(1)
            Tangentes0.Add(CT, , 1)
            Tangentes1.Remove(iT)
            Tangentes1.Add(CT1)
        End If


    End Function

    End Structure

End Module
