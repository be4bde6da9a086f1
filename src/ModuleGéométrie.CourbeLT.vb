Partial Module ModuleGéométrie
    '==========================================================
    '*** COURBES (Intervalles Lagrangiens & Polylignes)
    '==========================================================

    ''' <summary> Structure utilisée pour gérer les coubres
    ''' </summary>
    Partial Public Structure CourbeLT

        ' ======================= VARIABLES, PROPRIETES
        '=== Lieu = collection d'objets "Coordonnees" (X,Y,Z)
        '=== Tangentes = collections d'objets "Coordonnees" (X,Y,Z)

        ''' <summary> Lieu de passage (points par lesquels passe la courbe)
        ''' </summary>
        Public Lieu As Collection

        ''' <summary> Tangentes en début d'intervalle
        ''' </summary>
        Public Tangentes0 As Collection 'vecteurs tangents à la courbe en début de chaque intervalle de la courbe

        ''' <summary> Tangentes en fin d'intervalle
        ''' </summary>
        Public Tangentes1 As Collection 'vecteurs tangents à la courbe en fin de chaque intervalle de la courbe

        ''' <summary>
        ''' Only Valider and ValiderRapide fill this, so it must be rebuilt after Lieu or the
        ''' tangents change, for example after Approximer.
        ''' </summary>
        Public Points As Collection

        ' ======================= METHODES

        ''' <summary> Crée une collection de points ("Points") équivalente à la courbe
        ''' </summary>
        Public Sub Valider()

            Points = New Collection
            Select Case Lieu.Count
                Case 0 'courbe vide, pas de point à ajouter
                Case 1 'ajoute un point à la collection
                    Points.Add(Lieu(1))
                Case Else 'création en fonction des données
                    Points.Add(Lieu(1))
                    Dim U As Double = 0
                    Dim a, b, c As Coordonnées
                    Dim I As Integer
                    Dim V1, V2, V3 As Vecteur
                    ' The loop stops once less than one minimal step of 0.004 is left before U =
                    ' 1.
                    Do While U < 0.996

                        I = 0
                        Do
                            I += 1
                            a = PointU(U)
                            b = PointU(U + I * 0.002)
                            c = PointU(U + I * 0.004)
                            V1 = New Vecteur(a, b)
                            V1.Longueur = 1
                            V2 = New Vecteur(b, c)
                            V2.Longueur = 1
                            ' The cross product of two unit chords has length sin(angle), so the
                            ' step keeps growing until the chords turn by more than 1 degree or
                            ' reach U = 1.
                            V3 = ProdVect(V1, V2)
                        Loop Until V3.Longueur > Math.Sin(Math.PI / 180) Or U + I * 0.004 >= 1 'ajuste le pas courant

                        ' A point at or past U = 1 is skipped because PointU(1) is always added
                        ' after the loop, which avoids a duplicate end point.
                        If U + I * 0.004 < 1 Then Points.Add(c) 'Ajoute le dernier point évalué

                        U += I * 0.004

                    Loop
                    Points.Add(PointU(1))
            End Select

        End Sub

        ''' <summary> Crée une collection de points ("Points") équivalente à la courbe.
        ''' Moins précis mais plus rapide que la méthode "Valider"
        ''' </summary>
        Public Sub ValiderRapide()
            ' pas de vérification de planéité de la courbe, seguement 100 points évalués (longueur de polyligne approx.)
            Points = New Collection
            ' The step is accumulated in floating point, so this gives about 100 points from U = 0
            ' to 0.99, and U = 1 is added below.
            For U As Double = 0 To 0.999 Step 0.01 'choix ici de la précision
                Points.Add(PointU(U))
            Next
            Points.Add(PointU(1))
        End Sub

        ''' <summary> Modifie la courbe : passe le nombre d'intervalles de la courbe par 2
        ''' </summary>
        Public Sub Approximer()

            ' The Integer conversion rounds half to even, so 5 points give 3, 4 points give 2 and
            ' 6 points give 4.
            Dim NbInterv As Integer = (Lieu.Count + 1) / 2

            Dim Tg As New Coordonnées 'vecteur tangent à la courbe
            For I As Integer = 2 To NbInterv
                ' When the segment count is odd, the last segment has no partner and stays as it
                ' is.
                If I <= Tangentes0.Count Then
                    ' Indices shift after each removal, so this drops every other original point:
                    ' P1..P5 becomes P1, P3, P5.
                    Lieu.Remove(I)
                    Tg = Tangentes0(I - 1)
                    Tangentes0.Remove(I - 1)
                    ' The merged segment covers two old local parameter ranges, so tangents are
                    ' doubled to keep the same derivative with respect to the new local parameter.
                    Tg.X *= 2 'multiplie la longueur des tangentes par 2: 
                    Tg.Y *= 2
                    Tg.Z *= 2
                    ' This puts the doubled start tangent back at position I - 1, and the next
                    ' line drops the start tangent of the absorbed segment.
                    Tangentes0.Add(Tg, , I - 1)
                    Tangentes0.Remove(I)
                    Tg = Tangentes1(I)
                    Tangentes1.Remove(I)
                    Tg.X *= 2
                    Tg.Y *= 2
                    Tg.Z *= 2
                    Tangentes1.Add(Tg, , I)
                    ' This keeps the doubled end tangent of the second merged segment and drops
                    ' the end tangent of the first.
                    Tangentes1.Remove(I - 1)
                End If
            Next

        End Sub

        Public ReadOnly Property Intervalles As Integer
            Get
                Dim Int As Integer = Points.Count - 1
                ' This is at least 1 even when Points is empty or holds one point.
                If Int < 1 Then Int = 1
                Return Int
            End Get
        End Property


        Public ReadOnly Property Coor(ByVal U As Double) As Coordonnées
            Get
                Return PointU(U)
            End Get
        End Property

        Public ReadOnly Property Item(ByVal U As Double) As Coordonnées
            Get
                Return PointU(U)
            End Get
        End Property

        Default Public ReadOnly Property PointU(ByVal U As Double) As Coordonnées
            'calcule et renvoie un point du "Lieu" en fonction du paramètre de Cubique de Lagrange U de la courbe
            Get
                Dim Rx0, Rx1, Ry0, Ry1, Rz0, Rz1 As Double
                Dim I As Integer
                Dim Ucpl, xcpl, ycpl, zcpl As Double
                Dim Pt As Coordonnées

                If U < 0 Then U = 0
                If U > 1 Then U = 1
                If U = 0 Then
                    PointU = Lieu(1)
                ElseIf U = 1 Then
                    PointU = Lieu(Lieu.Count)
                Else

                    ' The curve has Lieu.Count - 1 segments and U maps linearly across them, so
                    ' with 5 points and U = 0.6 this gives I = Int(2.4) + 1 = 3 and Ucpl = 0.4.
                    I = Int((Lieu.Count - 1) * U) + 1 'numéro de l'intervalle de courbe
                    If I < 1 Then I = 1
                    If I > Tangentes0.Count Then I = Tangentes0.Count

                    Ucpl = (U * (Lieu.Count - 1) - (I - 1)) 'coords. adimen. de la cpl généralisée par rapport à U

                    ' These cubic coefficients give Lieu(I) at Ucpl = 0 and Lieu(I + 1) at Ucpl =
                    ' 1, with Tangentes0(I) and Tangentes1(I) as the derivatives there, taken with
                    ' respect to the local parameter.
                    Rx0 = Tangentes0(I).x + Tangentes1(I).x + 2 * Lieu(I).x - 2 * Lieu(I + 1).x
                    Rx1 = Lieu(I + 1).x - (Rx0 + Tangentes0(I).x + Lieu(I).x)
                    Ry0 = Tangentes0(I).y + Tangentes1(I).y + 2 * Lieu(I).y - 2 * Lieu(I + 1).y
                    Ry1 = Lieu(I + 1).y - (Ry0 + Tangentes0(I).y + Lieu(I).y)
                    Rz0 = Tangentes0(I).z + Tangentes1(I).z + 2 * Lieu(I).z - 2 * Lieu(I + 1).z
                    Rz1 = Lieu(I + 1).z - (Rz0 + Tangentes0(I).z + Lieu(I).z)

                    ' calcul du polynome pour calculer les coord. du point par rapport à U
                    xcpl = Rx0 * Ucpl ^ 3 + Rx1 * Ucpl ^ 2 + CDbl(Tangentes0(I).x) * Ucpl + CDbl(Lieu(I).x)
                    ycpl = Ry0 * Ucpl ^ 3 + Ry1 * Ucpl ^ 2 + CDbl(Tangentes0(I).y) * Ucpl + CDbl(Lieu(I).y)
                    zcpl = Rz0 * Ucpl ^ 3 + Rz1 * Ucpl ^ 2 + CDbl(Tangentes0(I).z) * Ucpl + CDbl(Lieu(I).z)

                    Pt = New Coordonnées(xcpl, ycpl, zcpl)
                    PointU = Pt
                End If
            End Get
        End Property

        ReadOnly Property Upoint(ByVal Pt As Coordonnées) As Double
            'retourne la valeur U du Lieu de la courbe équivalente au point qui se projette sur cette courbe en Pt
            Get
                Dim U As Double
                Dim Rx0, Rx1, Ry0, Ry1, Rz0, Rz1 As Double
                Dim I As Integer
                ' Each axis is solved separately for the projected coordinate, and every root
                ' inside a segment becomes a candidate U.
                Dim Uprj As Coordonnées: Uprj = Me.ProjPoint(Pt)
                Dim ListeU As New Collection

                'recherche la liste des valeurs de U pour l'abscisse Uprj.x
                For I = 1 To Lieu.Count - 1

                    Rx0 = Tangentes0(I).x + Tangentes1(I).x + 2 * Lieu(I).x - 2 * Lieu(I + 1).x
                    Rx1 = Lieu(I + 1).x - (Rx0 + Tangentes0(I).x + Lieu(I).x)
                    Ry0 = Tangentes0(I).y + Tangentes1(I).y + 2 * Lieu(I).y - 2 * Lieu(I + 1).y
                    Ry1 = Lieu(I + 1).y - (Ry0 + Tangentes0(I).y + Lieu(I).y)
                    Rz0 = Tangentes0(I).z + Tangentes1(I).z + 2 * Lieu(I).z - 2 * Lieu(I + 1).z
                    Rz1 = Lieu(I + 1).z - (Rz0 + Tangentes0(I).z + Lieu(I).z)

                    'recherche les valeurs P0<> U<>0 et P1<> u<>1 du polynome de X
                    For Each Util As Double In RacineDegré3(Rx0, Rx1, Tangentes0(I).x, Lieu(I).x - Uprj.x)
                        If Util >= 0 And Util <= 1 Then 'détecte les sols à  l'intérieur de l'intervalle [0-1]
                            ' The local root is mapped to the global U, so with 5 points, I = 3
                            ' and Util = 0.4 this gives (3 - 0.6) / 4 = 0.6.
                            ListeU.Add(((I + (Util - 1)) / (Lieu.Count - 1)), , , ) ' ajoute le sol dans la liste
                        End If
                    Next

                    'recherche les valeurs P0<> U<>0 et P1<> U<>1 du polynome de Y
                    For Each Util As Double In RacineDegré3(Ry0, Ry1, Tangentes0(I).y, Lieu(I).y - Uprj.y)
                        If Util >= 0 And Util <= 1 Then 'détecte les sols à  l'intérieur de l'intervalle [0-1]
                            ListeU.Add(((I + (Util - 1)) / (Lieu.Count - 1)), , , ) ' ajoute le sol dans la liste
                        End If
                    Next

                    'recherche les valeurs P0<> U<>0 et P1<> U<>1 du polynome de Z
                    For Each Util As Double In RacineDegré3(Rz0, Rz1, Tangentes0(I).z, Lieu(I).z - Uprj.z)
                        If Util >= 0 And Util <= 1 Then 'detecte les racines des polynomes à  l'intérieur de l'intervalle [0-1]
                            'calcule la valeur de U du point cherché St par rapport à la collection des points de la courbe
                            'et l'ajoute à une liste "ListeU" en vue de sa vérification: Une des valeurs de la liste correspond à la
                            'donnée cherchée
                            ListeU.Add(((I + (Util - 1)) / (Lieu.Count - 1)), , , ) ' ajoute le sol dans la liste
                        End If
                    Next

                Next

                'compare distances SP respectives de la liste des valeurs de U
                Dim DSPmini As Double = 1000000

                Dim DSP As Double
                ' Candidates are ranked by their distance to Pt itself; when there is none, or all
                ' lie 1,000,000 or more away, U stays 0.
                For Each Util As Double In ListeU
                    DSP = DistPP(Pt, Me.PointU(Util))
                    If DSP < DSPmini Then
                        DSPmini = DSP
                        U = Util
                    End If
                Next
                'retourne la valeur U du point projeté le plus proche de Pt
                Return U
            End Get
        End Property


        ReadOnly Property ProjPoint(ByVal Pt As Coordonnées) As Coordonnées
            'retourne un point de la courbe en approximant sa position sur la courbe par rapport à Pt
            Get
                Dim Mini As Double = 1000000
                Dim Ptc As Coordonnées

                For I As Integer = 1 To Points.Count - 1
                    Dim Dr = New Droite(0, 1)
                    Dr.Pt0 = Points(I)
                    Dr.Pt1 = Points(I + 1)
                    Dim Upr = Dr.Upoint(Pt)
                    If Upr >= 0 And Upr <= 1 Then
                        Dim d = DistPD(Pt, Dr)
                        If d < Mini Then
                            Mini = d
                            Ptc = Dr(Upr)
                        End If
                    End If
                Next
                ' This applies when no chord contains the foot of the perpendicular from Pt; with
                ' empty Points, Ptc is returned unassigned.
                If Mini = 1000000 Then 'recherche à partir des vertex de la courbe
                    Dim ptcv As Coordonnées
                    For Each ptcv In Points
                        Dim d = DistPP(Pt, ptcv)
                        If d < Mini Then
                            Mini = d
                            Ptc = ptcv
                        End If
                    Next
                End If

                Return Ptc
            End Get
        End Property

    End Structure

End Module
