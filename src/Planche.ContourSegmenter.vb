' Builds ordered contours from picked elements and carries out the cut, limit and fillet commands
' on the drawing's Géométrie collection. ContourZone starts from the first element of a collection
' of lines, circles, Bézier and CourbeLT curves. It then keeps taking the remaining element whose
' nearer end lies within 1 of the chain's last point, and AjouteContour appends that element's
' points in the direction that continues the chain. Segmenter, Limiter and Raccorder are two-click
' commands: the first click, kept in Point1 and Iédit, chooses the element, and Segmenter and
' Limiter share PrendreÀCouper for it. The second click completes the command, which then writes
' the edited elements back at their indices and clears Point1 and the selection.
Option Strict Off
Option Explicit On
Imports System.Math
Imports Microsoft.VisualBasic

Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

    '=========================================================================
    Private Function AjouteContour(ByVal Elément As Object, ByRef ContourZone As Collection, ByVal DS1 As Dessin) As Coordonnées

        ' When the chain already has points, its last point P sets the direction: the element's
        ' end nearer to P is taken as joined to it, and points are appended from that end outward.
        ' The far end, passed through Replace with DS1.Matrice, is returned as the point the next
        ' element must meet.
        If ContourZone.Count > 0 Then
            Dim Point1 As Point3D = ContourZone(ContourZone.Count)
            Dim P As Coordonnées = Point1.Coor
            ' Types are told apart by their full name string, nested in ModuleGéométrie; any other
            ' kind of element adds no point and leaves the function's return value unset.
            Select Case Elément.GetType.ToString
                Case "Vallevo.ModuleGéométrie+Droite"
                    Dim D As Droite = Monter(Elément, DS1.Matrice)
                    ' For a line only the far end is added, since the near end is taken as the
                    ' point already last in the chain. Example: P = (0,0), origin (0.2,0), end
                    ' (5,0): the origin is nearer, so (5,0) is appended and returned.
                    If DistPP(P, D.Origine.Coor) < DistPP(P, D.Extrémité.Coor) Then
                        ContourZone.Add(New Point3D(D.Extrémité.Coor))
                        AjouteContour = (Replace(D.Extrémité.Coor, DS1.Matrice))
                    Else
                        ContourZone.Add(New Point3D(D.Origine.Coor))
                        AjouteContour = (Replace(D.Origine.Coor, DS1.Matrice))

                    End If
                Case "Vallevo.ModuleGéométrie+Cercle"
                    Dim C As Cercle = Monter(Elément, DS1.Matrice)
                    ' The arc's ends are compared through its end angles Alpha0 and Alpha1; when
                    ' the Alpha0 end is nearer, Points is walked forward, otherwise backward, and
                    ' every point of Points is added, the near one included.
                    If DistPP(P, C.PointAlpha(C.Alpha0)) < DistPP(P, C.PointAlpha(C.Alpha1)) Then
                        For i = 1 To C.Points.Count
                            ContourZone.Add(New Point3D(C.Points(i))) 'point3D
                        Next i
                        AjouteContour = (Replace(C.Points(C.Points.Count), DS1.Matrice))
                    Else
                        For i = C.Points.Count To 1 Step -1
                            ContourZone.Add(New Point3D(C.Points(i))) 'point3D
                        Next i
                        AjouteContour = (Replace(C.Points(1), DS1.Matrice))
                    End If
                Case "Vallevo.ModuleGéométrie+Bézier"
                    Dim B As Bézier = Monter(Elément, DS1.Matrice)
                    ' The same rule applies to the sampled points Lieu, whose first and last
                    ' entries are the ends compared.
                    If DistPP(P, B.Lieu(1)) < DistPP(P, B.Lieu(B.Lieu.Count)) Then
                        For i = 1 To B.Lieu.Count
                            ContourZone.Add(New Point3D(B.Lieu(i))) 'point3D
                        Next i
                        AjouteContour = (Replace(B.Lieu(B.Lieu.Count), DS1.Matrice))
                    Else
                        For i = B.Lieu.Count To 1 Step -1
                            ContourZone.Add(New Point3D(B.Lieu(i))) 'point3D
                        Next i
                        AjouteContour = (Replace(B.Lieu(1), DS1.Matrice))
                    End If
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    Dim CB As CourbeLT = Monter(Elément, DS1.Matrice)
                    If DistPP(P, CB.Points(1)) < DistPP(P, CB.Points(CB.Points.Count)) Then
                        For i = 1 To CB.Points.Count
                            ContourZone.Add(New Point3D(CB.Points(i))) 'point3D
                        Next i
                        AjouteContour = (Replace(CB.Points(CB.Points.Count), DS1.Matrice))
                    Else
                        For i = CB.Points.Count To 1 Step -1
                            ContourZone.Add(New Point3D(CB.Points(i))) 'point3D
                        Next i
                        AjouteContour = (Replace(CB.Points(1), DS1.Matrice))
                    End If
            End Select
        Else
            ' For the first element of the chain, all its points go in their stored order, a line
            ' giving both origin and end, and the last one is returned.
            Select Case Elément.GetType.ToString
                Case "Vallevo.ModuleGéométrie+Droite"
                    Dim D As Droite = Monter(Elément, DS1.Matrice)
                    ContourZone.Add(New Point3D(D.Origine.Coor))
                    ContourZone.Add(New Point3D(D.Extrémité.Coor))
                    AjouteContour = (Replace(D.Extrémité.Coor, DS1.Matrice))
                Case "Vallevo.ModuleGéométrie+Cercle"
                    Dim C As Cercle = Monter(Elément, DS1.Matrice)
                    For i = 1 To C.Points.Count
                        ContourZone.Add(New Point3D(C.Points(i))) 'Point3D
                    Next i
                    AjouteContour = (Replace(C.Points(C.Points.Count), DS1.Matrice))
                Case "Vallevo.ModuleGéométrie+Bézier"
                    Dim B As Bézier = Monter(Elément, DS1.Matrice)
                    For i = 1 To B.Lieu.Count
                        ContourZone.Add(New Point3D(B.Lieu(i))) 'Point3D
                    Next i
                    AjouteContour = (Replace(B.Lieu(B.Lieu.Count), DS1.Matrice))
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    Dim CB As CourbeLT = Monter(Elément, DS1.Matrice)
                    For i = 1 To CB.Points.Count
                        ContourZone.Add(New Point3D(CB.Points(i))) 'Point3D
                    Next i
                    AjouteContour = (Replace(CB.Points(CB.Points.Count), DS1.Matrice))
            End Select
        End If
    End Function

    '=========================================================================
    Private Function ContourZone(ByVal Contour As Collection, ByVal DS1 As Dessin) As Collection


        ' The function name is its result: this new collection is what AjouteContour fills through
        ' its ByRef argument below.
        ContourZone = New Collection
        'Retourner le contour ordonné
        Dim P1 As Coordonnées
        Dim Dist As Double
        Dim Elément
        Dim Imin As Integer
        ' The first element of Contour starts the chain and is removed; since Contour is a
        ' Collection object, these removals empty the caller's collection too, one element per
        ' step.
        P1 = AjouteContour(Contour(1), ContourZone, DS1)
        Contour.Remove(1)
        'Ordonner le contour
        While Contour.Count > 0
            ' Each pass looks for the remaining element with an end nearest P1; 1e9 is an upper
            ' bound that any real distance beats.
            Dist = 1000000000.0#
            Imin = 0
            For i = 1 To Contour.Count
                Elément = Contour(i)
                ' Both ends of each element are tested, so an element can join by either end; on a
                ' tie the strict test keeps the earlier index. Ends are read from the elements as
                ' stored, not through Monter.
                Select Case Elément.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Droite"
                        Dim D As Droite = Elément
                        If DistPP(P1, D.Origine.Coor) < Dist Then
                            Dist = DistPP(P1, D.Origine.Coor)
                            Imin = i
                        End If
                        If DistPP(P1, D.Extrémité.Coor) < Dist Then
                            Dist = DistPP(P1, D.Extrémité.Coor)
                            Imin = i
                        End If
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        Dim C As Cercle = Elément
                        If DistPP(P1, C.PointAlpha(C.Alpha0)) < Dist Then
                            Dist = DistPP(P1, C.PointAlpha(C.Alpha0))
                            Imin = i
                        End If
                        If DistPP(P1, C.PointAlpha(C.Alpha1)) < Dist Then
                            Dist = DistPP(P1, C.PointAlpha(C.Alpha1))
                            Imin = i
                        End If
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim B As Bézier = Elément
                        If DistPP(P1, B.Lieu(1)) < Dist Then
                            Dist = DistPP(P1, B.Lieu(1))
                            Imin = i
                        End If
                        If DistPP(P1, B.Lieu(B.Lieu.Count)) < Dist Then
                            Dist = DistPP(P1, B.Lieu(B.Lieu.Count))
                            Imin = i
                        End If
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Dim CB As CourbeLT = Elément
                        If DistPP(P1, CB.Points(1)) < Dist Then
                            Dist = DistPP(P1, CB.Points(1))
                            Imin = i
                        End If
                        If DistPP(P1, CB.Points(CB.Points.Count)) < Dist Then
                            Dist = DistPP(P1, CB.Points(CB.Points.Count))
                            Imin = i
                        End If
                End Select
            Next i
            ' The nearest end must lie closer than 1 to the chain's end. Example: P1 = (10,0), a
            ' line with ends (10.5,0) and (10,8): Dist = 0.5, so it is appended from (10.5,0) and
            ' P1 becomes (10,8) as Replace gives it. With a gap of 1 or more the message shows and
            ' the points gathered so far are returned, Contour keeping the unused elements.
            If Dist < 1.0# And Imin > 0 And Imin <= Contour.Count Then
                Elément = Contour(Imin)
                P1 = AjouteContour(Elément, ContourZone, DS1)
                Contour.Remove(Imin)
            Else
                MsgBox("Les éléments sélectionnés ne définissent pas un contour fermé", MsgBoxStyle.Information, "ZONE")
                Exit Function
            End If
        End While

    End Function


    '=========================================================================
    ''' <summary>
    ''' The first click of Segmenter and Limiter: the line, circle or MiCô curve picked (among
    ''' Entités) becomes the one edited (Iédit), the point clicked on it waits in Point1, and Bulle
    ''' tells what the second click gives. Anything else picked is left.
    ''' </summary>
    Private Sub PrendreÀCouper(ByVal Bulle As String)
        Dim Nature As String = Entités
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        ' Repère rewrites Nature to the kind found under the click, which is why it is tested
        ' after the call; its result Rep indexes Géométrie.
        If Nature <> "Droite" And Nature <> "Cercle" And Nature <> "Courbe JaltaRio" Then Exit Sub
        Iédit = Rep
        ' Point1 stays set until Segmenter or Limiter resets it to a new empty Point3D, and its
        ' Visible flag is what those commands read to tell the first click from the second.
        Point1 = New Point3D(Où)
        EntitésSélectionnées = New Collection
        Voir(Géométrie(Rep))
        AfficheInfoBulle(Bulle)
    End Sub

    '=========================================================================
    ''' <summary>
    ''' Segmenter: the first click picks the line, circle or MiCô curve to cut (among Entités; a
    ''' Bézier has no limiter) and where it is clicked; the second gives the cut point, as Defpoint
    ''' gives it. The element keeps, at its place Iédit, the part on the side of the first click, and
    ''' the other part is added after it.
    ''' </summary>
    Private Sub Segmenter(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not Point1.Visible Then
            PrendreÀCouper("SEGMENTER : Pointer le point de coupure")
            Exit Sub
        End If
        ' If Defpoint gives no point, the first pick stays, so another click can still give the
        ' cut point.
        If Defpoint(X, Y, Z, H, V) = False Then Exit Sub
        Dim Coupure As New Coordonnées(X, Y, Z)
        ' Two copies of the element, each cut on its own side of Coupure.
        Dim E1 As Object = Géométrie(Iédit)
        Dim E2 As Object = Géométrie(Iédit)
        ' The last argument picks the side kept around Coupure: False keeps the part toward
        ' Point1, True the other part.
        E1.limiter(Coupure, Point1.Coor, False)
        E2.limiter(Coupure, Point1.Coor, True)
        ' Removing and re-inserting puts the cut element back at the same index. Example: with 5
        ' elements and Iédit = 3, 4 remain and Add before 3 restores it at 3; with Iédit = 5, 4
        ' remain and Before 5 would be out of range for a Collection, so it is appended instead.
        Géométrie.Remove(Iédit)
        If Iédit > Géométrie.Count Then Géométrie.Add(E1) Else Géométrie.Add(E1, , Iédit)
        Géométrie.Add(E2)
        PetitPoucet()
        ' Clearing Point1 and the selection makes the next click start a new pick.
        Point1 = New Point3D
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    '=========================================================================
    ''' <summary>
    ''' Limiter: the first click picks the line, circle or MiCô curve (among Entités) on the part to
    ''' keep; the second gives the limit: the crossing with the line, circle or curve clicked, or else
    ''' the point Defpoint gives. The element, cut there, is written back at its place Iédit.
    ''' </summary>
    Private Sub Limiter(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Nature As String
        Dim Limite As Coordonnées
        If Not Point1.Visible Then
            PrendreÀCouper("LIMITER : Sélectionner l'élément limite" & vbCr & "ou pointer le point limite")
            Exit Sub
        End If
        Nature = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        ' Iédit is excluded from the pick so the element being cut cannot be taken as its own
        ' limit; Sauf is emptied right after so later picks are not affected.
        Sauf = New Collection
        Sauf.Add(Iédit)
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        Sauf = New Collection
        ' Repère sets Nature to Rien when nothing is under the click; the limit is then the point
        ' Defpoint gives instead of a crossing.
        If Nature <> "Rien" Then
            Limite = Intersection(Géométrie(Iédit), Géométrie(Rep), Dessin1, Où)
        Else
            If Defpoint(X, Y, Z, H, V) = False Then Exit Sub
            Limite = New Coordonnées(X, Y, Z)
        End If
        Dim E As Object = Géométrie(Iédit)
        ' The same side rule as in Segmenter applies: False keeps the part toward the first click,
        ' and only that part is written back.
        E.limiter(Limite, Point1.Coor, False)
        Géométrie.Remove(Iédit)
        If Iédit > Géométrie.Count Then Géométrie.Add(E) Else Géométrie.Add(E, , Iédit)
        PetitPoucet()
        Point1 = New Point3D
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    '=========================================================================
    ''' <summary>
    ''' Raccorder: two clicks pick two lines, each on the part to keep, then the radius is typed.
    ''' The arc of that radius tangent to both (CercleTangent2droites, its centre in the angle that
    ''' holds both clicks) is added, and each line is cut at its tangent point and written back at its
    ''' place.
    ''' </summary>
    Private Sub Raccorder(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Nature As String = "Droite"
        Dim R As Double
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        If Nature = "Rien" Then Exit Sub
        ' On the first click the line is remembered in Iédit and Point1 and added to Sauf, so the
        ' second click cannot pick the same line; Sauf is cleared only at the end of the command.
        If Not Point1.Visible Then
            Iédit = Rep
            Point1 = New Point3D(Où)
            Sauf.Add(Rep)
            EntitésSélectionnées = New Collection
            Voir(Géométrie(Rep))
            Exit Sub
        End If
        Voir(Géométrie(Rep))
        Dim LungEd As New EditeurLongueur
        LungEd.Text = "RAYON"
        LungEd.Aide("Raccorder")
        ' The dialog opens with the last value, 0 at first, and reopens while the radius is 0.
        ' Cancel sets R to -1, which ends the loop, and any R not above 0 leaves the lines
        ' untouched while the selection is still cleared below.
        Do
            LungEd.Nombre = R
            If LungEd.ShowDialog() = DialogResult.OK Then
                R = LungEd.Nombre
            Else
                R = -1
            End If
        Loop Until R <> 0
        LungEd.Dispose()
        If R > 0 Then
            Dim A As Droite = Géométrie(Iédit)
            Dim B As Droite = Géométrie(Rep)
            Dim Arc As Cercle = CercleTangent2droites(A, Point1.Coor, B, Où, R, Dessin1)
            ' The tangent points are the feet of the perpendiculars from the arc centre onto each
            ' line. Each line is then cut there, keeping the side of its own click: Point1 for A,
            ' Où for B.
            Dim T1 As Coordonnées = A.ProjPoint(Arc.Centre.Coor)
            Dim T2 As Coordonnées = B.ProjPoint(Arc.Centre.Coor)
            A.limiter(T1, Point1.Coor, False)
            B.limiter(T2, Où, False)
            ' The arc is the short way from one tangent point to the other.
            Dim Alpha0 As Double = Arc.AlphaPoint(T1)
            Dim Alpha1 As Double = Arc.AlphaPoint(T2)
            ' Example: Alpha0 = 0.1 and Alpha1 = 6.0 differ by 5.9, more than π, so Alpha1 becomes
            ' about -0.28 and the arc spans about 0.38 rad instead of 5.9.
            If Alpha1 - Alpha0 > Math.PI Then Alpha1 -= 2 * Math.PI
            If Alpha0 - Alpha1 > Math.PI Then Alpha1 += 2 * Math.PI
            Arc.Alpha0 = Alpha0
            Arc.Alpha1 = Alpha1
            Arc.Valider(36)
            ' A goes back at Iédit before B is handled, so the collection has its count and order
            ' again when Rep is used as an index; the arc is appended last.
            Géométrie.Remove(Iédit)
            If Iédit > Géométrie.Count Then Géométrie.Add(A) Else Géométrie.Add(A, , Iédit)
            Géométrie.Remove(Rep)
            If Rep > Géométrie.Count Then Géométrie.Add(B) Else Géométrie.Add(B, , Rep)
            Géométrie.Add(Arc)
            PetitPoucet()
        End If
        Point1 = New Point3D
        Sauf = New Collection
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

End Class
