' Creates points and circles from clicks and numeric dialogs, and applies menu edits to lines,
' circles and curves already drawn. Defpoint turns a click into a point; Repère picks an element
' of Géométrie, narrowing Msg to the kind it found, or "Rien" if none. Commands that need several
' clicks keep their earlier picks in form fields such as Point1, Point2, Cercle1, Droite1 and Où1
' to Où3, and use Visible to tell a filled field from an empty one. Each command resets those
' fields when it finishes, so the next use starts again at the first pick. New elements are
' appended to Géométrie, while menu edits work on Droite1, Cercle1 or CourbeLT1 or only set Mode
' for the pick that follows.
#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports Vallevo.ModuleGéométrie

#End Region


Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Créer, modifier, supprimer une entité géométrique 1 "


#Region "  Point 2D "

    'Point par pointage (ou SHIFT = numérique, par Defpoint)
    Private Sub PointPointage(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' Géométrie is walked from 1 to Count, so its indices, and the ones stored in Sauf, are
        ' 1-based Collection positions.
        Dim I As Integer
        ' The points already drawn are left out of the pick, so a click near one gives a new point
        ' instead of the old one; ends, centres and the lines or circles under the click still
        ' catch it.
        For I = 1 To Géométrie.Count
            If TypeOf Géométrie(I) Is Point3D Then Sauf.Add(I)
        Next
        ' The new point is appended only when Defpoint returns True.
        If Defpoint(X, Y, Z, H, V) Then
            ' Appending at the end leaves the positions collected in Sauf pointing at the same
            ' elements.
            Géométrie.Add(New Point3D(X, Y, Z))
            PetitPoucet()
            Me.Refresh()
        End If
        ' Defpoint leaves Sauf as it was on Cancel, so it is emptied here either way.
        Sauf = New Collection
    End Sub

    'Point au milieu d'une droite
    Private Sub PointMilieu()
        ' Msg goes into Repère as the list of kinds that may be picked and comes back as the kind
        ' found. The test on it is what makes the cast that follows valid.
        Dim Msg As String = "Droite"
        ' Rep is then used as the position of the picked element in Géométrie.
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Droite" Then
            ' Milieu is the middle of the drawn part, between u0 and u1.
            Géométrie.Add(New Point3D(CType(Géométrie(Rep), Droite).Milieu))
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    'Point au centre d'un cercle
    Private Sub PointCentre()
        Dim Msg As String = "Cercle"
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Cercle" Then
            ' The point is built from the coordinates of the circle's centre.
            Géométrie.Add(New Point3D(CType(Géométrie(Rep), Cercle).Centre.Coor))
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    'Point à l'extrémité d'une droite, d'un arc ou d'une courbe : celle qui est la plus proche du clic
    Private Sub PointExtrémité()
        ' Kinds are separated by spaces in this filter, and some kinds are several words long.
        Dim Msg As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Dim Bout As Coordonnées
        Rep = Repère(Msg, Où, Près, , Dans)
        ' Repère has left Où on the element, under the click.
        If Not ExtrémitéProche(Msg, Rep, Où, Bout) Then Exit Sub
        Géométrie.Add(New Point3D(Bout))
        PetitPoucet()
        Me.Refresh()
    End Sub

    'Point projeté : un point, puis l'élément sur lequel on le projette
    Private Sub PointProjeté()
        ' Two calls make one projection: the first stores the point, the second picks the element
        ' and adds the result.
        Dim Msg As String
        Dim P As Coordonnées
        ' The point comes first and waits in Point1 (not yet Visible after MenuInitialise).
        If Not Point1.Visible Then
            Msg = "Point"
            Rep = Repère(Msg, Où, Près, , Dans)
            If Msg = "Point" Then
                ' The cast is done only after Msg has confirmed that a point was picked; any other
                ' pick leaves Point1 empty and waits.
                Point1 = CType(Géométrie(Rep), Point3D)
                Voir(Point1)
            End If
            Exit Sub
        End If
        Msg = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Rep = Repère(Msg, Où, Près, , Dans)
        ' Only an empty pick is rejected, because the filter already limits Msg to kinds whose
        ' ProjPoint is called below.
        If Msg = "Rien" Then Exit Sub
        ' The foot on the whole line, or the nearest point of the circle or curve.
        P = Géométrie(Rep).ProjPoint(Point1.Coor)
        Géométrie.Add(New Point3D(P))
        ' A fresh Point3D, not Visible, puts the command back to its first step.
        Point1 = New Point3D
        PetitPoucet()
        Me.Refresh()
    End Sub

#End Region

#Region " Droite 2D "
    ''' <summary>
    ''' Asks for a new length, pre-filled with the current one, and scales the line about its
    ''' origin. Cancel leaves the line unchanged.
    ''' </summary>
    Private Sub MnuModifDroiteLongueur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteLongueur.Click
        Dim DiagEdit As New EditeurLongueur
        DiagEdit.Text = "LONGUEUR"
        DiagEdit.Aide("Longeur (modifier une droite en 2D)")
        Dim Longueur1, Longueur2 As Double
        ' A zero or negative entry brings the dialog back with the old length.
        Do
            DiagEdit.Nombre = Droite1.Longueur
            If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Longueur2 = DiagEdit.Nombre
            Else
                Longueur2 = 1
                Me.Refresh()
                DiagEdit.Dispose()
                Exit Sub
            End If
        Loop Until Longueur2 > 0
        ' The drawn span is first reset to the defining points, from u = 0 at Origine to u = 1 at
        ' Extrémité, so the length is measured and set along that whole segment.
        Droite1.Pt0 = Droite1.Origine.Coor
        Droite1.u0 = 0
        Droite1.Pt1 = Droite1.Extrémité.Coor
        Droite1.u1 = 1
        ' Longueur1 is read after the reset, so it is the length from Origine to Extrémité.
        Longueur1 = Droite1.Longueur
        ' A zero-length line has no direction to scale along; Pt1 is then left at the origin.
        If Longueur1 > 0 Then
            ' Pt0 stays fixed and Pt1 moves along the same direction. Example: Pt0 (0,0,0), Pt1
            ' (3,4,0), Longueur1 5 and Longueur2 10 give Pt1 (6,8,0).
            Droite1.Pt1.X = Droite1.Pt0.X + Longueur2 * (Droite1.Pt1.X - Droite1.Pt0.X) / Longueur1
            Droite1.Pt1.Y = Droite1.Pt0.Y + Longueur2 * (Droite1.Pt1.Y - Droite1.Pt0.Y) / Longueur1
            Droite1.Pt1.Z = Droite1.Pt0.Z + Longueur2 * (Droite1.Pt1.Z - Droite1.Pt0.Z) / Longueur1
        End If
        ' As in the other menu edits, the selection is emptied, the edited element goes to
        ' RangerEdité, and Voir shows it.
        EntitésSélectionnées = New Collection
        RangerEdité(Droite1)
        Voir(Droite1)
        DiagEdit.Dispose()
    End Sub

    Private Sub MnuModifDroiteSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteSens.Click
        ' Only the drawn ends are swapped; Origine, Extrémité, u0 and u1 are left as they are.
        Dim Pt As Coordonnées = Droite1.Pt0
        Droite1.Pt0 = Droite1.Pt1
        Droite1.Pt1 = Pt
        EntitésSélectionnées = New Collection
        RangerEdité(Droite1)
        Voir(Droite1)
    End Sub

    ''' <summary>
    ''' Nothing of the line changes here; the handler only records Mode, shows the prompt and sets
    ''' the help keyword.
    ''' </summary>
    Private Sub MnuModifDroiteOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteOrigine.Click
        Mode = "Editer Origine Droite"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "comme Origine de la droite")
        Me.HelpProvider1.SetHelpKeyword(Me, "Origine (modifier une droite en 2D)")
    End Sub

    ''' <summary>
    ''' Like the Origine command, this only sets Mode, the prompt and the help keyword.
    ''' </summary>
    Private Sub MnuModifDroiteExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteExtrémité.Click
        Mode = "Editer Extrémité Droite"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "comme Extrémité de la droite")
        Me.HelpProvider1.SetHelpKeyword(Me, "Extrémité (modifier une droite en 2D)")
    End Sub
#End Region

#Region " Cercle 2D "

    ''' <summary>
    ''' A full circle of the sheet: centred on Centre, of radius R, about the axis normal to the
    ''' sheet (the depth of Dessin1.Matrice), in the current colour and style.
    ''' </summary>
    Private Function CercleDePlanche(ByVal Centre As Coordonnées, ByVal R As Double) As Cercle
        Dim Axe As New Droite(0, 1)
        ' Déplace takes Centre into the frame of the sheet. One unit is added to its depth there,
        ' and Replace takes the result back, so the axis runs from Centre one unit along the
        ' normal of the sheet.
        Dim C As Coordonnées = Déplace(Centre, Dessin1.Matrice)
        Axe.Pt0 = Centre
        Axe.Pt1 = Replace(New Coordonnées(C.X, C.Y, C.Z + 1), Dessin1.Matrice)
        ' The constructor makes it whole, from 0 to 2π, and Visible, in the default colour and style.
        Return New Cercle(Axe, New Point3D(Centre), R)
    End Function

    'Création de cercle, centre + point : le centre attend dans Point1
    Private Sub CercleCentrePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' The first valid click stores the centre in Point1; the second gives a point of the
        ' circle.
        Dim R As Double
        If Not Defpoint(X, Y, Z, H, V) Then Exit Sub
        If Not Point1.Visible Then
            Point1 = New Point3D(X, Y, Z)
            Voir(Point1)
            Exit Sub
        End If
        ' The radius is the distance from the centre to the second click. Example: centre (0,0,0)
        ' and click (3,4,0) give R = 5.
        R = DistPP(Point1.Coor, New Coordonnées(X, Y, Z))
        ' A second click on the centre gives no circle; the centre keeps waiting.
        If R = 0 Then Exit Sub
        Géométrie.Add(CercleDePlanche(Point1.Coor, R))
        ' The centre field is emptied only after a circle is added.
        Point1 = New Point3D
        PetitPoucet()
        Me.Refresh()
    End Sub

    'Création de cercle, centre + rayon numérique
    Private Sub CercleCentreRayon(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' R starts at 0, so the first dialog shows 0, and after a rejected entry it shows that
        ' entry.
        Dim R As Double
        Dim LungEd As EditeurLongueur
        If Not Defpoint(X, Y, Z, H, V) Then Exit Sub
        ' The centre is marked while the dialog is open.
        Voir(New Point3D(X, Y, Z))
        LungEd = New EditeurLongueur
        LungEd.Text = "RAYON"
        LungEd.Aide("Centre et rayon (cercle 2D)")
        ' The editor asks again until the radius is positive; Cancel adds nothing.
        Do
            LungEd.Nombre = R
            If LungEd.ShowDialog = DialogResult.OK Then
                R = LungEd.Nombre
            Else
                LungEd.Dispose()
                EntitésSélectionnées = New Collection
                Me.Refresh()
                Exit Sub
            End If
        Loop Until R > 0
        LungEd.Dispose()
        ' The circle is centred on the clicked point itself.
        Géométrie.Add(CercleDePlanche(New Coordonnées(X, Y, Z), R))
        PetitPoucet()
        Me.Refresh()
    End Sub

    'Création de cercle concentrique : un cercle, puis un point du nouveau cercle (SHIFT = rayon numérique)
    Private Sub CercleConcentrique(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' Shift makes the second step ask for a radius instead of taking one from a click.
        Dim Msg As String = "Cercle"
        Dim R As Double
        Dim LungEd As EditeurLongueur
        ' The circle comes first and waits in Cercle1 (not yet Visible after MenuInitialise).
        If Not Cercle1.Visible Then
            Rep = Repère(Msg, Où, Près, , Dans)
            If Msg = "Cercle" Then
                Cercle1 = CType(Géométrie(Rep), Cercle)
                Voir(Cercle1)
            End If
            Exit Sub
        End If
        ' Shift is cleared at once, so the next click is a plain pick again.
        If Shift Then
            Shift = False
            LungEd = New EditeurLongueur
            LungEd.Text = "RAYON"
            LungEd.Aide("Concentrique (cercle 2D)")
            LungEd.Nombre = Cercle1.Rayon
            ' Cancel leaves R at 0, which the test below rejects.
            If LungEd.ShowDialog = DialogResult.OK Then R = LungEd.Nombre
            LungEd.Dispose()
        ElseIf Defpoint(X, Y, Z, H, V) Then
            R = DistPP(Cercle1.Centre.Coor, New Coordonnées(X, Y, Z))
        End If
        ' Cancel, a point on the centre or the circle's own radius give no new circle.
        If R <= 0 Or R = Cercle1.Rayon Then Exit Sub
        ' The copy keeps the plane, centre and arc of the picked circle; its points are rebuilt.
        Cercle1.Rayon = R
        Cercle1.Valider(36)
        ' The new circle takes the default colour, width 1 and the continuous style, not those of
        ' the picked circle.
        Cercle1.Couleur = CouleurParDéfaut
        Cercle1.Largeur = 1
        Cercle1.Style = StyleContinu
        Géométrie.Add(Cercle1)
        ' An empty Cercle puts the command back to picking a circle.
        Cercle1 = New Cercle
        PetitPoucet()
        Me.Refresh()
    End Sub

    'Création de cercle, trois points : les deux premiers attendent dans Point1 et Point2
    Private Sub Cercle3points(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' The first two valid clicks are stored in Point1 and Point2; the third builds the circle.
        If Not Defpoint(X, Y, Z, H, V) Then Exit Sub
        If Not Point1.Visible Then
            Point1 = New Point3D(X, Y, Z)
            Voir(Point1)
            Exit Sub
        End If
        If Not Point2.Visible Then
            Point2 = New Point3D(X, Y, Z)
            Voir(Point2)
            Exit Sub
        End If
        ' This constructor tells the user when the points are not distinct or are aligned, and
        ' then leaves the radius at 0.
        Cercle1 = New Cercle(Point1, Point2, New Point3D(X, Y, Z))
        ' Only a circle with a positive radius is added.
        If Cercle1.Rayon > 0 Then
            Cercle1.Visible = True
            Géométrie.Add(Cercle1)
            PetitPoucet()
        End If
        ' The three fields are reset whether or not a circle was made, so a failed try starts
        ' again from the first point.
        Point1 = New Point3D
        Point2 = New Point3D
        Cercle1 = New Cercle
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'Création de cercle tangent à 3 droites
    Private Sub MnuCercleTangent3droites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercleTangent3droites.Click
        ' Only records Mode, empties the three lines and prompts the user; the circle is built on
        ' the picks that follow.
        Mode = "Cercle tangent 3 Droites"
        D1 = New Droite
        D2 = New Droite
        D3 = New Droite
        HelpProvider1.SetHelpKeyword(Me, "Tangent à 3 droites (cercle 2D)")
        AfficheInfoBulle("Création de cercle tangent:" & vbCr & "Sélectionner 3 droites")
    End Sub

    ''' <summary>
    ''' Each click picks a line into the first of D1, D2, D3 still empty (not Visible), and its
    ''' clicked point into Où1, Où2, Où3. At the third, the circle touches the three lines in the
    ''' angles that hold the clicks: its centre is where the bisectors of D1, D2 and of D2, D3 meet.
    ''' </summary>
    Private Sub Cercle3droites(ByRef Da As Droite, ByRef Db As Droite, ByRef Dc As Droite)
        Dim Msg As String = "Droite"
        ' Every transform below uses this one matrix, so the lines, clicks, centre and radius are
        ' all worked in the same sheet frame.
        Dim M(,) As Double = Dessin1.Matrice
        Dim B1, B2 As Droite
        Dim Centre As Coordonnées
        Dim R As Double
        Rep = Repère(Msg, Où, Près, , Dans)
        ' A pick that is not a line is ignored, and the lines already held stay.
        If Msg <> "Droite" Then Exit Sub
        If Not Da.Visible Then
            Da = CType(Géométrie(Rep), Droite)
            Où1 = Où
            Voir(Da)
            Exit Sub
        End If
        If Not Db.Visible Then
            Db = CType(Géométrie(Rep), Droite)
            Où2 = Où
            Voir(Db)
            Exit Sub
        End If
        Dc = CType(Géométrie(Rep), Droite)
        Où3 = Où
        ' The bisectors are found on the sheet, where Intersect2droites works.
        B1 = Bissectrice(Monter(Da, M), Déplace(Où1, M), Monter(Db, M), Déplace(Où2, M))
        B2 = Bissectrice(Monter(Db, M), Déplace(Où2, M), Monter(Dc, M), Déplace(Où3, M))
        Centre = Intersect2droites(B1, B2, Déplace(Où1, M))
        ' The centre is on both bisectors, so it is equally far from all three lines, and the
        ' distance to the first line is the radius. Example: lines x = 0, y = 0 and x + y = 2,
        ' clicked inside their triangle, give centre (0.586, 0.586) and R = 2 − √2 ≈ 0.586.
        R = DistPD(Centre, Monter(Da, M))
        If R > 0 Then
            ' Replace takes the centre back out of the sheet frame before the circle is built.
            Géométrie.Add(CercleDePlanche(Replace(Centre, M), R))
            PetitPoucet()
        End If
        ' The lines are emptied whatever the outcome, so the next pick starts a new circle.
        Da = New Droite
        Db = New Droite
        Dc = New Droite
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' A point (or a centre) picked first is the centre, and the element picked next sets the
    ''' radius. A line or circle picked first waits in Droite1 or Cercle1 with its clicked point in
    ''' Où1; with a second line or circle and a radius from the editor, the circle touches both,
    ''' on the sides of the clicks.
    ''' </summary>
    Private Sub CercleTangent2(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Msg As String
        Dim E1, E2 As Object
        Dim Centre As Coordonnées
        Dim R As Double
        Dim LungEd As EditeurLongueur
        ' The first step runs while none of the three fields is filled; which one gets filled
        ' decides which branch the second pick takes.
        If Not (Point1.Visible Or Droite1.Visible Or Cercle1.Visible) Then
            Msg = "Point Centre Droite Cercle"
            Rep = Repère(Msg, Où, Près, , Dans)
            Select Case Msg
                Case "Point", "Centre"
                    ' Point1 is made from Où, the position Repère returned, whether a point or a
                    ' centre was picked.
                    Point1 = New Point3D(Où)
                    Voir(Point1)
                Case "Droite"
                    Droite1 = CType(Géométrie(Rep), Droite)
                    Où1 = Où
                    Voir(Droite1)
                Case "Cercle"
                    Cercle1 = CType(Géométrie(Rep), Cercle)
                    Où1 = Où
                    Voir(Cercle1)
            End Select
            Exit Sub
        End If
        Msg = "Droite Cercle"
        Rep = Repère(Msg, Où, Près, , Dans)
        ' The second pick may be a line or a circle in every case.
        If Msg = "Rien" Then Exit Sub
        E2 = Géométrie(Rep)
        If Point1.Visible Then
            ' Centre given: the radius reaches the element.
            Centre = Point1.Coor
            ' The circle reaches just to the element. Example: centre (0,0,0) and the line y = 3
            ' give R = 3.
            R = DistPtElément(Centre, E2)
        Else
            ' Only one of Droite1 and Cercle1 can be filled at this step, so E1 is the one that is
            ' Visible.
            If Droite1.Visible Then E1 = Droite1 Else E1 = Cercle1
            Voir(E2)
            LungEd = New EditeurLongueur
            LungEd.Text = "RAYON"
            LungEd.Aide("Tangent (cercle 2D)")
            ' Cancel leaves R at 0, so no circle is added and the fields are still reset.
            If LungEd.ShowDialog = DialogResult.OK Then R = LungEd.Nombre
            LungEd.Dispose()
            If R > 0 Then
                If TypeOf E1 Is Droite And TypeOf E2 Is Droite Then
                    ' Two lines have their own construction; the line-and-circle and
                    ' circle-and-circle pairs go through the parallels below.
                    Centre = CercleTangent2droites(E1, Où1, E2, Où, R, Dessin1).Centre.Coor
                Else
                    ' The centre lies on the parallels at R from both elements, each on the side
                    ' of the click made on the other.
                    Centre = Intersection(E1.Parallèle(R, Où, Dessin1), E2.Parallèle(R, Où1, Dessin1), Dessin1, Milieu(Où1, Où))
                    ' Parallels that miss give only their nearest point: no circle of this radius touches both.
                    If Math.Abs(DistPtElément(Centre, E1) - R) > Près Or Math.Abs(DistPtElément(Centre, E2) - R) > Près Then
                        MsgBox("Pas de cercle tangent de ce rayon", MsgBoxStyle.Information, "ATTENTION")
                        R = 0
                    End If
                End If
            End If
        End If
        ' A centre lying on the element also gives R = 0 and no circle.
        If R > 0 Then
            Géométrie.Add(CercleDePlanche(Centre, R))
            PetitPoucet()
        End If
        ' All first-step fields are emptied, so a failed try starts again from the first pick.
        Point1 = New Point3D
        Droite1 = New Droite
        Cercle1 = New Cercle
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only sets Mode and the prompt; the centre is moved on a later pick.
    ''' </summary>
    Private Sub MnuModifCercleCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleCentre.Click
        Mode = "Editer centre"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "comme nouveau centre")
        Me.HelpProvider1.SetHelpKeyword(Me, "Centre (modifier un cercle en 2D)")
    End Sub

    ''' <summary>
    ''' Asks for a new radius, pre-filled with the current one. Cancel or a value that is not
    ''' positive leaves the circle unchanged.
    ''' </summary>
    Private Sub MnuMidifCercleRayon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMidifCercleRayon.Click
        AfficheInfoBulle("Modifier le rayon d' un cercle")
        Me.HelpProvider1.SetHelpKeyword(Me, "Rayon (modifier un cercle en 2D)")
        Dim DiagEdit As New EditeurLongueur
        DiagEdit.Text = "RAYON"
        ' The keyword set just above is passed to the dialog's help.
        DiagEdit.Aide(Me.HelpProvider1.GetHelpKeyword(Me))
        DiagEdit.Nombre = Cercle1.Rayon
        Dim Valeur As Double
        If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Valeur = DiagEdit.Nombre
            If Valeur > 0 Then
                Cercle1.Rayon = Valeur
                ' Valider(36) follows each change of radius or angles in this file, after the new
                ' values are set.
                Cercle1.Valider(36)

                EntitésSélectionnées = New Collection
                RangerEdité(Cercle1)
                Voir(Cercle1)
            End If
        End If
        DiagEdit.Dispose()
    End Sub

    Private Sub MnuModifCercleOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleOrigine.Click
        Mode = "Editer Origine Cercle"
        AfficheInfoBulle("Définir un point" & vbCr & "comme Origine du cercle")
        Me.HelpProvider1.SetHelpKeyword(Me, "Origine (modifier un cercle en 2D)")
    End Sub

    ''' <summary>
    ''' The clicked point sets the start angle through Cercle1.Angle; the end angle is kept.
    ''' </summary>
    Private Sub EditerOrigineCercle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Cercle1.Alpha0 = Cercle1.Angle(New Coordonnées(X, Y, Z))
        Cercle1.Valider(36)
        EntitésSélectionnées = New Collection
        RangerEdité(Cercle1)
        Voir(Cercle1)
        ' Mode goes back to circle editing, so the next pick chooses another part of the same
        ' circle.
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    Private Sub MnuModifCercleExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleExtrémité.Click
        Mode = "Editer Extrémité Cercle"
        AfficheInfoBulle("Définir un point" & vbCr & "comme Extrémité du cercle")
        Me.HelpProvider1.SetHelpKeyword(Me, "Extrémité (modifier un cercle en 2D)")
    End Sub

    Private Sub EditerExtrémitéCercle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        ' Same as the origin edit, but for the end angle; the start angle is kept.
        Cercle1.Alpha1 = Cercle1.Angle(New Coordonnées(X, Y, Z))
        Cercle1.Valider(36)
        EntitésSélectionnées = New Collection
        RangerEdité(Cercle1)
        Voir(Cercle1)
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    Private Sub MnuModifCercleSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleSens.Click
        ' Swapping the angles reverses the direction of the arc. Example: an arc from 0 to π/2
        ' becomes one from π/2 to 0.
        Dim Alpha As Double = Cercle1.Alpha0
        Cercle1.Alpha0 = Cercle1.Alpha1
        Cercle1.Alpha1 = Alpha
        Cercle1.Valider(36)
        Me.HelpProvider1.SetHelpKeyword(Me, "Inverser le sens (cercle 2D)")
        EntitésSélectionnées = New Collection
        RangerEdité(Cercle1)
        Voir(Cercle1)
    End Sub

    Private Sub MnuModifCercleFermé_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleFermé.Click
        ' The arc becomes the whole turn, from 0 to 2π, whatever its angles were.
        Cercle1.Alpha0 = 0
        Cercle1.Alpha1 = 2 * Math.PI
        Cercle1.Valider(36)
        Me.HelpProvider1.SetHelpKeyword(Me, "Fermer (modifier un cercle en 2D)")
        EntitésSélectionnées = New Collection
        RangerEdité(Cercle1)
        Voir(Cercle1)
    End Sub

    Private Sub MnuModifCercleComplément_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleComplément.Click
        ' Sens keeps the direction of the arc. The new arc starts where the old one ended and
        ' stops at the old start plus a full turn that way. Example: 0 to π/2 becomes π/2 to 2π,
        ' the remaining 3π/2. When both angles are equal, Sens is 0 and the arc stays empty.
        Dim Sens As Integer = Math.Sign(Cercle1.Alpha1 - Cercle1.Alpha0)
        Dim Alpha As Double = Cercle1.Alpha0
        Cercle1.Alpha0 = Cercle1.Alpha1
        Cercle1.Alpha1 = Alpha + 2 * Math.PI * Sens
        Cercle1.Valider(36)
        Me.HelpProvider1.SetHelpKeyword(Me, "Complément (modifier un cercle en 2D)")
        EntitésSélectionnées = New Collection
        RangerEdité(Cercle1)
        Voir(Cercle1)
    End Sub

#End Region

#Region "  Courbe JaltaRio "

    'EditerCourbeJaltaRio  "Editer une courbe MiCôSystème en 2D"
    Private Sub EditerCourbeJaltaRio()
        Me.HelpProvider1.SetHelpKeyword(Me, "Editer une courbe MiCôSystème en 2D")
        ' The branch below depends on TypEdit, read after this call: 0 for an entry of Tangentes0,
        ' 1 for an entry of Tangentes1, 2 for a point of Lieu, each at position IdEdit.
        RepèreDansCourbeLt(CourbeLT1)
        ' Without Shift, the call only sets Mode for a pick with the mouse.
        If Shift Then
            Dim DiagEdit As New EditeurHV
            Shift = False
            Dim PtEd As Coordonnées
            Select Case TypEdit
                Case 0
                    ' The tangent is shown in the sheet frame, and the dialog edits only its
                    ' horizontal and vertical parts.
                    PtEd = Déplace(CourbeLT1.Tangentes0(IdEdit), Dessin1.Matrice, Nothing)
                    DiagEdit.Aide("Modifier les tangentes d' une courbe en 2D")
                    DiagEdit.Text = "Tangente --> N°" & IdEdit
                    DiagEdit.PositionHorizontale = PtEd.X
                    DiagEdit.PositionVerticale = PtEd.Y
                    DiagEdit.Echelle = Dessin1.EchDessin
                    DiagEdit.Matrice = Dessin1.Matrice
                    DiagEdit.Profondeur = 0
                    If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' A depth of 0 is put back, because this is a direction and not a
                        ' position.
                        PtEd = New Coordonnées(DiagEdit.PositionHorizontale, DiagEdit.PositionVerticale, 0)
                        PtEd = ModuleGéométrie.Replace(PtEd, Dessin1.Matrice, Nothing)
                        ' Items in a Collection cannot be assigned, so the entry is removed and a
                        ' new one is added with Before set to IdEdit.
                        CourbeLT1.Tangentes0.Remove(IdEdit)
                        CourbeLT1.Tangentes0.Add(New Coordonnées(PtEd.X, PtEd.Y, PtEd.Z), , IdEdit)
                        Dim R1, R2 As Double
                        ' The entering tangent at IdEdit is paired with the leaving tangent of the
                        ' point before it. That neighbour keeps its length and takes the new
                        ' direction, so the curve stays smooth there. The first point has no
                        ' neighbour.
                        If IdEdit - 1 > 0 Then
                            R1 = Math.Sqrt(CourbeLT1.Tangentes0.Item(IdEdit).X ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit).Y ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit).Z ^ 2)
                            R2 = Math.Sqrt(CourbeLT1.Tangentes1.Item(IdEdit - 1).X ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit - 1).Y ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit - 1).Z ^ 2)
                            ' Example: a new tangent (3,4,0) has R1 5; a neighbour of length 10
                            ' becomes (6,8,0). A zero tangent has no direction and leaves the
                            ' neighbour as it is.
                            If R1 > 0 Then
                                PtEd.X = CourbeLT1.Tangentes0.Item(IdEdit).X * R2 / R1
                                PtEd.Y = CourbeLT1.Tangentes0.Item(IdEdit).Y * R2 / R1
                                PtEd.Z = CourbeLT1.Tangentes0.Item(IdEdit).Z * R2 / R1
                                CourbeLT1.Tangentes1.Remove(IdEdit - 1)
                                CourbeLT1.Tangentes1.Add(PtEd, , IdEdit - 1)
                            End If
                        End If
                        ' The curve is rebuilt before its entry at Iédit in Géométrie is replaced
                        ' by the same remove-and-add.
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
                Case 1
                    PtEd = Déplace(CourbeLT1.Tangentes1(IdEdit), Dessin1.Matrice, Nothing)
                    DiagEdit.Aide("Modifier les tangentes d' une courbe en 2D")
                    DiagEdit.Text = "Tangente <-- N°" & IdEdit
                    DiagEdit.PositionHorizontale = PtEd.X
                    DiagEdit.PositionVerticale = PtEd.Y
                    DiagEdit.Echelle = Dessin1.EchDessin
                    DiagEdit.Matrice = Dessin1.Matrice
                    DiagEdit.Profondeur = 0
                    If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PtEd = New Coordonnées(DiagEdit.PositionHorizontale, DiagEdit.PositionVerticale, 0)
                        PtEd = ModuleGéométrie.Replace(PtEd, Dessin1.Matrice, Nothing)
                        CourbeLT1.Tangentes1.Remove(IdEdit)
                        CourbeLT1.Tangentes1.Add(New Coordonnées(PtEd.X, PtEd.Y, PtEd.Z), , IdEdit)
                        Dim R1, R2 As Double
                        ' Here the leaving tangent at IdEdit is paired with the entering tangent
                        ' of the next point. The last point has none, and Count is the bound.
                        If IdEdit + 1 <= CourbeLT1.Tangentes1.Count Then
                            R1 = Math.Sqrt(CourbeLT1.Tangentes1.Item(IdEdit).X ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit).Y ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit).Z ^ 2)
                            R2 = Math.Sqrt(CourbeLT1.Tangentes0.Item(IdEdit + 1).X ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit + 1).Y ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit + 1).Z ^ 2)
                            If R1 > 0 Then
                                PtEd.X = CourbeLT1.Tangentes1.Item(IdEdit).X * R2 / R1
                                PtEd.Y = CourbeLT1.Tangentes1.Item(IdEdit).Y * R2 / R1
                                PtEd.Z = CourbeLT1.Tangentes1.Item(IdEdit).Z * R2 / R1
                                CourbeLT1.Tangentes0.Remove(IdEdit + 1)
                                CourbeLT1.Tangentes0.Add(PtEd, , IdEdit + 1)
                            End If
                        End If
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
                Case 2
                    ' A point of Lieu is edited at the sheet's own depth, Dessin1.Profondeur, so
                    ' it goes back onto the plane of the sheet.
                    PtEd = Déplace(CourbeLT1.Lieu(IdEdit), Dessin1.Matrice, Nothing)
                    DiagEdit.Aide("Modifier un point du lieu sur une courbe en 2D")
                    DiagEdit.Text = "Point N°" & IdEdit
                    DiagEdit.PositionHorizontale = PtEd.X
                    DiagEdit.PositionVerticale = PtEd.Y
                    DiagEdit.Echelle = Dessin1.EchDessin
                    DiagEdit.Matrice = Dessin1.Matrice
                    DiagEdit.Profondeur = Dessin1.Profondeur
                    If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PtEd = New Coordonnées(DiagEdit.PositionHorizontale, DiagEdit.PositionVerticale, Dessin1.Profondeur)
                        PtEd = ModuleGéométrie.Replace(PtEd, Dessin1.Matrice, Nothing)
                        CourbeLT1.Lieu.Remove(IdEdit)
                        CourbeLT1.Lieu.Add(New Coordonnées(PtEd.X, PtEd.Y, PtEd.Z), , IdEdit)
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
            End Select
            ' The dialog is disposed on every Shift path, whether or not it was shown.
            DiagEdit.Dispose()
        Else
            Mode = "Editer Courbe LT Down"
        End If
    End Sub

    Private Sub MenuModifCourbeJaltaRio_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModifCourbeJaltaRio.Popup
        ' The replace item is offered only when the pick fell on a point of Lieu.
        RepèreDansCourbeLt(CourbeLT1)
        If TypEdit = 2 Then
            Me.MnuModifMiCôChanger.Visible = True
            Me.MnuModifMiCôChanger.Text = "Remplacer le point N°" & IdEdit
        Else
            Me.MnuModifMiCôChanger.Visible = False
        End If
        AfficheInfoBulle("Modifier la courbe MiCôSystème")
        Me.HelpProvider1.SetHelpKeyword(Me, "Editer une courbe MiCôSystème en 2D")
    End Sub
    ''' <summary>
    ''' Only sets Mode and the prompt; the point of Lieu at IdEdit is replaced on a later pick.
    ''' </summary>
    Private Sub MnuModifMiCôChanger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifMiCôChanger.Click
        Mode = "Remplacer Point Courbe JaltaRio"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "Pour remplacer le point N°" & IdEdit)
        Me.HelpProvider1.SetHelpKeyword(Me, "Modifier un point du lieu sur une courbe en 2D")

    End Sub

    Private Sub MnuModifMiCôInverser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifMiCôInverser.Click
        Dim Pt1, Pt0 As Coordonnées
        ' New collections are filled in reverse and then swapped in, because the old ones are
        ' still read during the loops.
        Dim CLieu, CTg0, CTg1 As New Collection
        Dim I As Integer
        For I = 1 To CourbeLT1.Lieu.Count
            CLieu.Add(CourbeLT1.Lieu(CourbeLT1.Lieu.Count + 1 - I))
        Next
        ' Reversing the curve also swaps and negates the tangents. Example: with points A, B, C,
        ' the new first point is C, and its leaving tangent is minus the old entering tangent at
        ' C. Tangentes0 and Tangentes1 are both read up to Tangentes0.Count.
        For I = 1 To CourbeLT1.Tangentes0.Count
            Pt0 = CourbeLT1.Tangentes0.Item(CourbeLT1.Tangentes0.Count + 1 - I)
            CTg1.Add(New Coordonnées(-Pt0.X, -Pt0.Y, -Pt0.Z))
            Pt1 = CourbeLT1.Tangentes1.Item(CourbeLT1.Tangentes1.Count + 1 - I)
            CTg0.Add(New Coordonnées(-Pt1.X, -Pt1.Y, -Pt1.Z))
        Next
        CourbeLT1.Lieu = CLieu
        CourbeLT1.Tangentes0 = CTg0
        CourbeLT1.Tangentes1 = CTg1
        CourbeLT1.Valider()
        EntitésSélectionnées = New Collection
        RangerEdité(CourbeLT1)
        Voir(CourbeLT1)
        AfficheInfoBulle("Inverser le sens de la courbe")
        Me.HelpProvider1.SetHelpKeyword(Me, "Inverser le sens d' une courbe MiCôSystème en 2D")
    End Sub

#End Region

#Region " Courbe Bézier "

    Private Sub MenuModifCourbeBézier_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModifCourbeBézier.Popup
        ' IdEdit, read right after RepèreDansBézier, numbers the point offered for replacement in
        ' the menu text.
        RepèreDansBézier(Bézier1)
        MnuModifBézierRemplacer.Text = "Remplacer le point N°" & IdEdit
        AfficheInfoBulle("Modifier la courbe de Bézier")

    End Sub

    ''' <summary>
    ''' Only sets Mode and the prompt; the control point is replaced on a later pick.
    ''' </summary>
    Private Sub MnuModifBézierRemplacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifBézierRemplacer.Click
        Mode = "Remplacer Point Courbe Bézier"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "Pour remplacer le point N°" & IdEdit)
        Me.HelpProvider1.SetHelpKeyword(Me, "Modifier un point du réseau sur une courbe de Bézier (2D)")
    End Sub
#End Region

#End Region

End Class
