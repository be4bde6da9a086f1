Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class QuatreVues
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds entity numbers (Rep values), not the objects themselves, for the entities used while
    ''' building a surface.
    ''' </summary>

    'MENU_CREATION  --------------  CERCLE Axe+R -------------------
    'Modification: 1.54betaD
    Private Sub MnuCréationCercleAxeRayon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationCercleAxeRayon.Click
        Mode = "Cercle Axe+Point"
        AfficheInfoBulle("Cercle Axe+Point")
        HelpProvider1.SetHelpKeyword(Me, "Cercle Axe + point (3D)")
    End Sub

    'MENU_CREATION  --------------  CERCLE 3 PTS -------------------
    'Modification: 1.54betaD
    Private Sub MnuCréationCercle3Points_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationCercle3Points.Click
        Mode = "Cercle 3 Points"
        AfficheInfoBulle("Cercle 3 Points")
        HelpProvider1.SetHelpKeyword(Me, "Cercle 3 points (3D)")
    End Sub

    'MENU_CREATION  --------------  CERCLE CONCENTRIQUE -------------------
    'Modification: 1.54beta F
    Private Sub MnuCréationCercleConcentrique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationCercleConcentrique.Click
        Mode = "Cercle concentrique"
        AfficheInfoBulle("Cercle concentrique")
        HelpProvider1.SetHelpKeyword(Me, "Cercle concentrique (3D)")
    End Sub

    'MENU_CREATION -------- Plan par un point / droite----------------
    'NV 1.54B
    Private Sub MnuCréationPlanDirection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationPlanDirection.Click
        Mode = "Plan (Point & droite)"
        AfficheInfoBulle("Plan perpendiculaire à une direction" & Chr(13) & "... et passant par un point")
        HelpProvider1.SetHelpKeyword(Me, "Orientation et point")
    End Sub

    'Menu création plan 3 points
    Private Sub MnuCréationPlan3points_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationPlan3points.Click
        Mode = "Plan 3 points"
        AfficheInfoBulle("Plan défini par 3 points" & Chr(13) & "Sélectionner les points")
        HelpProvider1.SetHelpKeyword(Me, "Plan 3 points")
    End Sub

    'MenU CREATION---------------PLAN PAR UN CERCLE --------------
    Private Sub MnuCréationPlanCercle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationPlanCercle.Click
        Mode = "Plan de cercle"
        AfficheInfoBulle("Plan contenant un cercle" & Chr(13) & "Sélectionner le cercle")
        HelpProvider1.SetHelpKeyword(Me, "Plan de cercle")
    End Sub

    'MENU_CREATION -------- Plan parallèle--------------
    'nv 5.4
    Private Sub MnuCréationPlanParallèle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationPlanParallèle.Click
        Mode = "Plan parallèle"
        AfficheInfoBulle("Sélectionner un plan et un point")
        HelpProvider1.SetHelpKeyword(Me, "Plan parallèle")
    End Sub

    'MENU_CREATION -------- Plan perpendiculaire à une droite ou un cercle----------------
    'NV 3.8
    Private Sub MnuCréationPlanPerpendiculaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationPlanPerpendiculaire.Click
        Mode = "Plan perpendiculaire"
        AfficheInfoBulle("Cliquer sur une droite, un cercle," & Chr(13) & "ou une courbe")
        HelpProvider1.SetHelpKeyword(Me, "Plan perpendiculaire")
    End Sub

    'MENU_CREATION -------- Plan par un point / droite----------------
    Private Sub PlanPointDroite(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' The line comes first and waits in Droite1: it gives the normal. The point then fixes
        ' the plane.
        If Not Droite1Prise() Then Exit Sub
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Géométrie.Add(New Plan(Point1.Coor, New Vecteur(Droite1.Pt0, Droite1.Pt1)))
        Droite1 = New Droite
        PetitPoucet()
        Me.Refresh()
    End Sub

    'Plan 3 points
    Private Sub Plan3Points(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim Pln As Plan
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' The first two points wait in Point2 and Point3.
        If Not Points2Et3Pris() Then Exit Sub
        ' Aligned or repeated points make a hidden plane, which is not kept.
        Pln = New Plan(Point2.Coor, Point3.Coor, Point1.Coor)
        If Pln.Visible Then
            Géométrie.Add(Pln)
            PetitPoucet()
        End If
        Point2 = New Point3D
        Point3 = New Point3D
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'PLAN PAR UN CERCLE
    Private Sub PlanCercle()
        Dim Msg As String = "Cercle"
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Cercle" Then
            Géométrie.Add(CType(Géométrie(Rep), Cercle).Plan)
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    'Plan parallèle
    Private Sub PlanParallèle(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' The plane comes first and waits in Plan1, then the point the parallel passes through.
        If Not Plan1Pris() Then Exit Sub
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Géométrie.Add(New Plan(Point1.Coor, New Vecteur(Plan1.a, Plan1.b, Plan1.c)))
        Plan1 = New Plan
        PetitPoucet()
        Me.Refresh()
    End Sub

    'Plan perpendiculaire à une droite, un cercle ou une courbe
    Private Sub PlanPerpendiculaire()
        Dim Msg As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Dim Normale As Vecteur
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Rien" Then Exit Sub
        ' Repère leaves Où on the element, under the click: the plane passes there, normal to the
        ' element.
        Normale = Tangente(Géométrie(Rep), Où)
        If Normale.Longueur = 0 Then Exit Sub
        Géométrie.Add(New Plan(Où, Normale))
        PetitPoucet()
        Me.Refresh()
    End Sub

    'MENU_OUTILS -------------- OPTIONS ---------------------------
    'Modification: 1.54betaD
    Private Sub MnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOptions.Click
        HelpProvider1.SetHelpKeyword(Me, "Options")
        Dim Options As New FeuilleOptions
        Options.ShowDialog()
        Options.Dispose()
        ' Cadrage runs after the dialog closes, so changed options are applied to the views.
        Cadrage()
    End Sub

    ''' <summary>
    ''' The same text is set on all four views so the hint appears whichever view the pointer is
    ''' over. When tooltips are turned off, RemoveAll clears any earlier text.
    ''' </summary>
    Public Sub AfficheInfoBulle(ByVal Texte As String)
        If InfoBulle = True Then
            ToolTip1.SetToolTip(VueF.PictureBox1, Texte)
            ToolTip1.SetToolTip(VueG.PictureBox1, Texte)
            ToolTip1.SetToolTip(VueD.PictureBox1, Texte)
            ToolTip1.SetToolTip(VueP.PictureBox1, Texte)
            ToolTip1.Active = True
        Else : ToolTip1.RemoveAll()
        End If
    End Sub

    Private Sub BarrEtat_PanelClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.StatusBarPanelClickEventArgs)
        MsgBox("Case cliquée = " & e.StatusBarPanel.Text)
    End Sub


    'MENU_GEOMETRIE MODIFIER CERCLE ----------------------------------
    'Modification: 1.54betaF
    Private Sub MnuModifCercleRepérage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleRepérage.Click
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & Chr(13) & "Shift = valeurs numériques")
    End Sub

    '-------------------------------------------------------------------------
    'CENTRE
    'Modification: 1.54betaF
    Private Sub MnuModifCercleCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleCentre.Click
        Mode = "Editer centre"
        AfficheInfoBulle("Sélectionner un point" & Chr(13) & "comme nouveau centre")
        HelpProvider1.SetHelpKeyword(Me, "Modifier le centre d' un cercle")
    End Sub

    '-------------------------------------------------------------------------
    'RAYON
    'Modification 1.54betaF, 3D point entrée numérique axelisé sur la perpendiculaire
    Private Sub MnuModifCercleRayon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleRayon.Click
        Dim R As Double
        AfficheInfoBulle("Modifier le rayon d' un cercle")
        HelpProvider1.SetHelpKeyword(Me, "Modifier le rayon d' un cercle")
        Dim LungEd As New EditeurLongueur
        LungEd.Text = "RAYON"
        LungEd.Nombre = Cercle1.Rayon
        If LungEd.ShowDialog = DialogResult.OK Then
            R = LungEd.Nombre
            ' A zero or negative radius is ignored, as is Cancel. In both cases the circle is not
            ' changed or redrawn.
            If R > 0 Then
                Cercle1.Rayon = R
                Cercle1.Valider(36)
                RangerEdité(Cercle1)
                ' The selection is cleared before Voir, so only the edited circle is shown as
                ' selected.
                EntitésSélectionnées = New Collection
                Voir(Cercle1)
            End If
        End If
        LungEd.Dispose()
    End Sub

    '-------------------------------------------------------------------------
    'ORIGINE
    'Modification: 1
    Private Sub MnuModifCercleOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleOrigine.Click
        Mode = "Editer Origine Cercle"
        AfficheInfoBulle("Sélectionner un point" & Chr(13) & "comme Origine du cercle")
        HelpProvider1.SetHelpKeyword(Me, "Modifier l' origine d' un arc de cercle")
    End Sub

    '-------------------------------------------------------------------------
    'EXTREMITE
    'Modification: 1
    Private Sub MnuModifCercleExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleExtrémité.Click
        Mode = "Editer Extrémité Cercle"
        AfficheInfoBulle("Sélectionner un point" & Chr(13) & "comme Extrémité du cercle")
        HelpProvider1.SetHelpKeyword(Me, "Modifier l' extrémité d' un arc de cercle")
    End Sub

    '-------------------------------------------------------------------------
    'SENS
    'Modificaton: 1.54betaE
    Private Sub MnuModifCercleSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleSens.Click
        Dim a As Double
        ' Swapping the start and end angles reverses the direction of travel while the arc covers
        ' the same points.
        a = Cercle1.Alpha0
        Cercle1.Alpha0 = Cercle1.Alpha1
        Cercle1.Alpha1 = a
        Cercle1.Valider(36)
        RangerEdité(Cercle1)
        HelpProvider1.SetHelpKeyword(Me, "Modifier le sens d' un cercle")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

    'CONTOUR FERME
    Private Sub MnuModifCercleFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleFermer.Click
        ' 0 to 2π makes the arc a full closed circle, whatever its previous angles.
        Cercle1.Alpha0 = 0
        Cercle1.Alpha1 = Deux_Pi
        Cercle1.Valider(36)
        RangerEdité(Cercle1)
        HelpProvider1.SetHelpKeyword(Me, "Fermer un cercle")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

    'AJOUT 1.54betaI COMPLEMENT
    Private Sub MnuModifCercleComplément_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleComplément.Click
        Dim a As Double
        Dim i As Integer
        ' The complement keeps the arc's direction and covers the rest of the turn. i is the sign
        ' of the sweep. For example, 0 to π/2 gives i = 1, so the new arc runs from π/2 to 2π,
        ' which is the remaining 3π/2. If Alpha0 equals Alpha1 then i is 0, and the two angles are
        ' only swapped.
        i = Math.Sign(Cercle1.Alpha1 - Cercle1.Alpha0)
        a = Cercle1.Alpha0
        Cercle1.Alpha0 = Cercle1.Alpha1
        Cercle1.Alpha1 = a + Deux_Pi * i
        Cercle1.Valider(36)
        RangerEdité(Cercle1)
        HelpProvider1.SetHelpKeyword(Me, "Modifier le sens d' un cercle")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

    'Pointage d'un point dans les vues (jumeau 3D de Planche.Defpoint), résultat dans Point1
    ''' <summary>
    ''' True once Point1 holds a whole point: an existing point, end or centre near the click, a
    ''' point typed with Shift, or one placed from two views. A click fills the axes the clicked view
    ''' shows (the test of VueBougée); while one is missing, reference lines (Rappel) through the
    ''' partial point show where to click in another view, and the result is False.
    ''' </summary>
    Private Function PointageOK(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Boolean
        Dim Constructions As String = "Point Origine Extrémité Centre"
        Dim ÉditeurDePoint As EditeurPoint

        If Shift Then
            Shift = False
            ÉditeurDePoint = New EditeurPoint
            ÉditeurDePoint.Text = "Position du point"
            ÉditeurDePoint.Aide("Point coordonnées (3D)")
            ' An axis already given by a first view is offered as it is.
            If ValidX Then ÉditeurDePoint.ValX = Point1.X Else ÉditeurDePoint.ValX = X
            If ValidY Then ÉditeurDePoint.valY = Point1.Y Else ÉditeurDePoint.valY = Y
            If ValidZ Then ÉditeurDePoint.valZ = Point1.Z Else ÉditeurDePoint.valZ = Z
            If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                Point1 = New Point3D(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ)
                ÉditeurDePoint.Dispose()
            Else
                ÉditeurDePoint.Dispose()
                Return False
            End If
        Else
            ' Repère replaces Constructions with the kind found, and moves Où onto the end or
            ' centre it snapped to.
            Rep = Repère(Constructions, Où, Près, Sauf, Dans)
            Select Case Constructions
                Case "Point"
                    Point1 = CType(Géométrie(Rep), Point3D)
                Case "Origine", "Extrémité", "Centre"
                    Point1 = New Point3D(Où)
                Case Else
                    ' A new point starts from the click, so its unset axes are already defined.
                    If Not (ValidX Or ValidY Or ValidZ) Then Point1 = New Point3D(X, Y, Z)
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then
                        Point1.X = X
                        ValidX = True
                    End If
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then
                        Point1.Y = Y
                        ValidY = True
                    End If
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then
                        Point1.Z = Z
                        ValidZ = True
                    End If
                    If Not (ValidX And ValidY And ValidZ) Then
                        EffaceRappel()
                        LignRapL = New Rappel(Vue.Matrice, Point1.Coor)
                        Voir(LignRapL)
                        Return False
                    End If
            End Select
        End If

        ' The point is whole: the next pick starts with no axis entered.
        ValidX = False
        ValidY = False
        ValidZ = False
        EffaceRappel()
        Me.Refresh()
        Return True
    End Function

    ''' <summary>
    ''' True when the line a tool starts from is already in Droite1 (Visible). Otherwise the click
    ''' picks it, if it is on a line, and the result is False: the click is spent.
    ''' </summary>
    Private Function Droite1Prise() As Boolean
        Dim Msg As String = "Droite"
        If Droite1.Visible Then Return True
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Droite" Then
            Droite1 = CType(Géométrie(Rep), Droite)
            Voir(Droite1)
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the plane a tool starts from is already in Plan1 (Visible); otherwise the click
    ''' picks it, as Droite1Prise does a line.
    ''' </summary>
    Private Function Plan1Pris() As Boolean
        Dim Msg As String = "Plan"
        If Plan1.Visible Then Return True
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Plan" Then
            Plan1 = CType(Géométrie(Rep), Plan)
            Voir(Plan1)
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the first two points of a three-point tool wait in Point2 and Point3, Point1 (just
    ''' picked) being the third. Otherwise Point1 goes to the first of them still free, shown, and
    ''' the result is False: the click is spent.
    ''' </summary>
    Private Function Points2Et3Pris() As Boolean
        If Not Point2.Visible Then
            Point2 = Point1
            Voir(Point2)
            Return False
        End If
        If Not Point3.Visible Then
            Point3 = Point1
            Voir(Point3)
            Return False
        End If
        Return True
    End Function

    'Ajoute un point à la géométrie
    Private Sub PointPointage(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim I As Integer
        ' Every existing Point3D is excluded from picking, so a click gives a new point instead of
        ' snapping to an old one. The test uses the full type name string, so renaming the
        ' namespace or module stops the exclusion.
        For I = 1 To Géométrie.Count
            If Géométrie(I).GetType.ToString = "Vallevo.ModuleGéométrie+Point3D" Then
                Sauf.Add(I)
            End If
        Next

        If PointageOK(Vue, X, Y, Z) Then
            ' The point is added before PetitPoucet is called, so PetitPoucet already sees it in
            ' Géométrie.
            Géométrie.Add(Point1)
            EntitésSélectionnées = New Collection
            Me.Refresh()
            PetitPoucet()
        End If
        ' Sauf is emptied whether or not the pick succeeded, so the exclusion does not carry over
        ' to later picks.
        Sauf = New Collection
    End Sub

    ''' <summary>
    ''' Direction of a line, circle or curve at its point P (Où as Repère leaves it, on the
    ''' element): the line itself; on a circle the chord of its arc just around P; on a curve the
    ''' chord from the vertex before to the vertex after the vertex of its polyline (Points, or Lieu
    ''' for a Bézier curve) nearest P.
    ''' </summary>
    Private Function Tangente(ByVal Elément As Object, ByVal P As Coordonnées) As Vecteur
        Dim Polyligne As Collection
        Dim I, Proche As Integer
        Dim Distance, D As Double

        If TypeOf Elément Is Droite Then
            Dim Drt As Droite = Elément
            Return New Vecteur(Drt.Pt0, Drt.Pt1)
        End If
        If TypeOf Elément Is Cercle Then
            Dim Crcl As Cercle = Elément
            Dim Alpha As Double = Crcl.AlphaPoint(P)
            Return New Vecteur(Crcl.PointAlpha(Alpha - 0.001), Crcl.PointAlpha(Alpha + 0.001))
        End If
        If TypeOf Elément Is Bézier Then
            Polyligne = Elément.Lieu
        Else
            Polyligne = Elément.Points
        End If
        Proche = 1
        Distance = DistPP(P, Polyligne(1))
        For I = 2 To Polyligne.Count
            D = DistPP(P, Polyligne(I))
            If D < Distance Then
                Distance = D
                Proche = I
            End If
        Next
        Dim Avant As Coordonnées = Polyligne(Math.Max(Proche - 1, 1))
        Dim Après As Coordonnées = Polyligne(Math.Min(Proche + 1, Polyligne.Count))
        Return New Vecteur(Avant, Après)
    End Function

    ''' <summary>
    ''' Sight line of the click: through Où, along the depth of the clicked view (column 2 of
    ''' MatriceVisée), so that it holds every point drawn under the click.
    ''' </summary>
    Private Function LigneDeVisée() As Droite
        LigneDeVisée = New Droite(0, 1)
        LigneDeVisée.Pt0 = Où
        LigneDeVisée.Pt1 = New Coordonnées(Où.X + MatriceVisée(0, 2), Où.Y + MatriceVisée(1, 2), Où.Z + MatriceVisée(2, 2))
    End Function

    'MENU_CREATION  --------------POINT MILIEU -------------------
    Private Sub PointMilieu()
        Dim Msg As String = "Droite"
        Dim Drt As Droite
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Droite" Then
            Drt = CType(Géométrie(Rep), Droite)
            ' Milieu is the middle of the drawn part, between u0 and u1.
            Géométrie.Add(New Point3D(Drt.Milieu))
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    'MENU_CREATION  --------------POINT CENTRE -------------------
    Private Sub PointCentre()
        Dim Msg As String = "Cercle"
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Cercle" Then
            Géométrie.Add(CType(Géométrie(Rep), Cercle).Centre)
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    'MENU_CREATION  --------------POINT EXTREMITE -------------------
    Private Sub PointExtrémité()
        Dim Msg As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Dim Bout As Coordonnées
        Rep = Repère(Msg, Où, Près, , Dans)
        ' Repère leaves Où on the element, under the click: the end nearer to it is kept.
        If Not ExtrémitéProche(Msg, Rep, Où, Bout) Then Exit Sub
        Géométrie.Add(New Point3D(Bout))
        PetitPoucet()
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------POINT PROJETE -------------------
    Private Sub ProjectionElément()
        Dim Msg As String
        Dim P As Coordonnées
        ' The point comes first and waits in Point1, then the element it is projected on.
        If Not Point1.Visible Then
            Msg = "Point"
            Rep = Repère(Msg, Où, Près, , Dans)
            If Msg = "Point" Then
                Point1 = CType(Géométrie(Rep), Point3D)
                Voir(Point1)
            End If
            Exit Sub
        End If
        Msg = "Droite Plan Cercle Courbe de Bézier Courbe JaltaRio"
        Rep = Repère(Msg, Où, Près, , Dans)
        Select Case Msg
            Case "Droite"
                P = ProjectPtDrt(Point1.Coor, CType(Géométrie(Rep), Droite))
            Case "Plan"
                P = ProjectPtPln(Point1.Coor, CType(Géométrie(Rep), Plan))
            Case "Rien"
                Exit Sub
            Case Else
                ' A circle, a Bézier curve or a CourbeLT: the nearest point on the element.
                P = Géométrie(Rep).ProjPoint(Point1.Coor)
        End Select
        Géométrie.Add(New Point3D(P))
        Point1 = New Point3D
        PetitPoucet()
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------POINT INTERSECTION -------------------
    Private Sub PointIntersection()
        Dim Msg As String = "Droite Plan Courbe de Bézier Courbe JaltaRio"
        Dim Pln As Plan
        Dim Autre As Object = Nothing
        Dim Points As New Collection
        Dim P, Proche As Coordonnées
        Dim Distance As Double

        ' The first element waits in Elément1 and is kept out of the second pick.
        Rep = Repère(Msg, Où, Près, Sauf, Dans)
        If Msg = "Rien" Then Exit Sub
        If Elément1 Is Nothing Then
            Elément1 = Géométrie(Rep)
            Sauf.Add(Rep)
            Voir(Elément1)
            Exit Sub
        End If
        Elément2 = Géométrie(Rep)

        ' A plane with a line or a curve, in either order, or two lines. Any other pair gives no
        ' point.
        If TypeOf Elément1 Is Plan And Not TypeOf Elément2 Is Plan Then
            Pln = Elément1
            Autre = Elément2
        ElseIf TypeOf Elément2 Is Plan And Not TypeOf Elément1 Is Plan Then
            Pln = Elément2
            Autre = Elément1
        End If
        If TypeOf Autre Is Droite Then
            Dim Drt As Droite = Autre
            ' A line parallel to the plane does not meet it.
            If ProdScal(New Vecteur(Pln.a, Pln.b, Pln.c), New Vecteur(Drt.Pt0, Drt.Pt1)) <> 0 Then
                Points.Add(Drt(Drt.Uplan(Pln)))
            End If
        ElseIf TypeOf Autre Is CourbeLT Then
            Points = IntCrbPln(Autre, Pln)
        ElseIf TypeOf Autre Is Bézier Then
            Points = IntBzrPln(Autre, Pln)
        ElseIf TypeOf Elément1 Is Droite And TypeOf Elément2 Is Droite Then
            ' Two lines that do not meet give the middle of their common perpendicular.
            Dim Perp As Droite = PerpendiculaireCommune(Elément1, Elément2)
            If Perp.Visible Then Points.Add(Milieu(Perp.Pt0, Perp.Pt1))
        End If

        ' A curve may cross the plane more than once: the crossing drawn nearest the click in the
        ' clicked view is kept (Visée drops the depth).
        If Points.Count > 0 Then
            Proche = Points(1)
            Distance = DistPP(Visée(Proche), Visée(Où))
            For Each P In Points
                If DistPP(Visée(P), Visée(Où)) < Distance Then
                    Distance = DistPP(Visée(P), Visée(Où))
                    Proche = P
                End If
            Next
            Géométrie.Add(New Point3D(Proche))
            PetitPoucet()
        End If
        Elément1 = Nothing
        Elément2 = Nothing
        Sauf = New Collection
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------POINT DANS UN PLAN -------------------
    Private Sub PointSurPlan()
        ' The plane comes first and waits in Plan1.
        If Not Plan1Pris() Then Exit Sub
        ' The next click gives the point of the plane under it in the clicked view, where the
        ' sight line meets the plane. A plane seen edge on gives none.
        Dim Ligne As Droite = LigneDeVisée()
        If ProdScal(New Vecteur(Plan1.a, Plan1.b, Plan1.c), New Vecteur(Ligne.Pt0, Ligne.Pt1)) = 0 Then Exit Sub
        Géométrie.Add(New Point3D(Ligne(Ligne.Uplan(Plan1))))
        Plan1 = New Plan
        PetitPoucet()
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------POINT SUR UN ELEMENT -------------------
    Private Sub SurElément()
        Dim Msg As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio Plan"
        Dim P As Coordonnées
        Rep = Repère(Msg, Où, Près, , Dans)
        Select Case Msg
            Case "Rien"
                Exit Sub
            Case "Plan"
                ' Where the sight line of the click meets the plane, unless it is seen edge on.
                Dim Pln As Plan = CType(Géométrie(Rep), Plan)
                Dim Ligne As Droite = LigneDeVisée()
                If ProdScal(New Vecteur(Pln.a, Pln.b, Pln.c), New Vecteur(Ligne.Pt0, Ligne.Pt1)) = 0 Then Exit Sub
                P = Ligne(Ligne.Uplan(Pln))
            Case Else
                ' Repère leaves Où on the line, circle or curve, under the click.
                P = Où
        End Select
        Géométrie.Add(New Point3D(P))
        PetitPoucet()
        Me.Refresh()
    End Sub


    'MENU_CREATION  --------------COURBE DE BEZIER -------------------
    Private Sub CourbeBézier(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' Each point joins the net; Enter (QuatreVues_KeyDown) stores the curve.
        Bézier1.Réseau.Add(Point1.Coor)
        ' A Bézier net needs at least two points before the curve is drawn.
        If Bézier1.Réseau.Count > 1 Then
            EntitésSélectionnées = New Collection
            Bézier1.Valider()
            Voir(Bézier1)
        Else
            Voir(Point1)
        End If
    End Sub

    'MENU_CREATION  --------------COURBE MICOSURF (LIEU DE POINTS) -------------------
    Private Sub CourbeDalrator(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' Each point joins the locus; Enter (QuatreVues_KeyDown) stores the curve.
        CourbeLT1.Lieu.Add(Point1.Coor)
        CourbeLT1.Tangenter()
        CourbeLT1.Valider()
        ' The curve is shown only from three points on; before that only the new point is.
        If CourbeLT1.Lieu.Count > 2 Then
            EntitésSélectionnées = New Collection
            Voir(CourbeLT1)
        Else
            Voir(Point1)
        End If
    End Sub

    'MENU_CREATION  --------------COURBE HELICE -------------------
    Private Sub CourbeHélice(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim LungEd As EditeurLongueur
        Dim EdVal As EditeurValeur
        Dim Pas As Double
        Dim Spires As Double
        Dim Hélice As CourbeLT

        ' The axis comes first and waits in Droite1, then the point the helix starts from.
        If Not Droite1Prise() Then Exit Sub
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Voir(Point1)

        ' The pitch is the advance along the axis for one turn; it starts at the axis length.
        LungEd = New EditeurLongueur
        LungEd.Text = "PAS"
        LungEd.Aide("Hélice")
        LungEd.Nombre = Droite1.Longueur
        If LungEd.ShowDialog = DialogResult.OK Then
            Pas = LungEd.Nombre
            EdVal = New EditeurValeur
            EdVal.Text = "NOMBRE DE SPIRES"
            EdVal.Aide("Hélice")
            EdVal.Nombre = 1
            If EdVal.ShowDialog = DialogResult.OK Then
                Spires = EdVal.Nombre
                ' The helix advances by twelfths of a turn; less than one twelfth gives no curve.
                Hélice = New CourbeLT(Droite1, Point1.Coor, Pas, Spires)
                If Hélice.Lieu.Count > 1 Then
                    Hélice.Visible = True
                    Géométrie.Add(Hélice)
                    PetitPoucet()
                End If
            End If
            EdVal.Dispose()
        End If
        LungEd.Dispose()
        Droite1 = New Droite
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------COURBES PAR INTERSECTION -------------------
    'Modification: 1.54betaD
    Private Sub CourbesIntersection()
        Dim Msg As String = ""
        Dim Courbes As New Collection
        Dim C As CourbeLT

        'Message invite
        If Not Plan1.Visible Then Msg &= "Plan "
        If Not Surface1.Visible Then Msg &= "Surface JaltaRio"
        If Not SurfaceBézier1.Visible Then Msg &= "Surface Bézier"
        ' Msg lists only the kinds still missing, and Select Case then compares it with a single
        ' kind. So Repère is relied on to replace Msg with the kind of the entity it found.
        Rep = Repère(Msg, Où, Près, , Dans)

        'Réinitialisation du plan et/ou surface
        Select Case Msg
            Case "Plan"
                Plan1 = CType(Géométrie(Rep), Plan)
                Plan1.Visible = True
                Voir(Plan1)
            Case "Surface JaltaRio"
                Surface1 = CType(Géométrie(Rep), Surface)
                Surface1.Visible = True
                Voir(Surface1)
            Case "Surface Bézier"
                SurfaceBézier1 = CType(Géométrie(Rep), SurfaceBézier)
                SurfaceBézier1.Visible = True
                Voir(SurfaceBézier1)
        End Select

        'RECHERCHE DE(S) INTERSECTION(S)
        If Plan1.Visible Then
            If Surface1.Visible Then Courbes = IntSurfPln(Surface1, Plan1)
            If SurfaceBézier1.Visible Then Courbes = IntSurfPln(SurfaceBézier1, Plan1)
            If Surface1.Visible Or SurfaceBézier1.Visible Then
                For Each C In Courbes
                    Géométrie.Add(C)
                Next
                PetitPoucet()
                Me.Refresh()
                'Annulation des dernières intersections
                Surface1 = New Surface
                SurfaceBézier1 = New SurfaceBézier
                Plan1 = New Plan
            End If
        End If
    End Sub

    'MENU_CREATION  --------------CERCLE AXE + POINT -------------------
    Private Sub CercleAxePoint(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' The axis comes first and waits in Droite1, then a point of the circle.
        If Not Droite1Prise() Then Exit Sub
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' The centre is the foot of the point on the axis and the radius its distance to the axis,
        ' so a point on the axis gives no circle.
        Cercle1 = New Cercle(Droite1, Point1)
        If Cercle1.Rayon > 0 Then
            Géométrie.Add(Cercle1)
            PetitPoucet()
        End If
        Droite1 = New Droite
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------CERCLE 3 POINTS -------------------
    Private Sub Cercle3Points(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' The first two points wait in Point2 and Point3.
        If Not Points2Et3Pris() Then Exit Sub
        ' This constructor leaves the circle hidden, and its radius at 0 when the points are not
        ' distinct or are aligned, which it tells the user.
        Cercle1 = New Cercle(Point2, Point3, Point1)
        If Cercle1.Rayon > 0 Then
            Cercle1.Visible = True
            Géométrie.Add(Cercle1)
            PetitPoucet()
        End If
        Point2 = New Point3D
        Point3 = New Point3D
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------CERCLE CONCENTRIQUE -------------------
    'Modification: 1.54betaF
    Private Sub CercleConcentrique()
        Dim Msg As String = "Cercle"
        Dim R As Double
        Dim LungEd As EditeurLongueur

        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Cercle" Then
            Cercle1 = CType(Géométrie(Rep), Cercle)
            Voir(Cercle1)
            LungEd = New EditeurLongueur
            LungEd.Text = "RAYON"
            LungEd.Aide("Cercle concentrique (3D)")

            ' The loop asks again until the radius is positive and differs from the current one,
            ' so a concentric circle is never a copy. Cancel clears the selection and Cercle1 and
            ' leaves without adding anything.
            Do
                LungEd.Nombre = Cercle1.Rayon
                If LungEd.ShowDialog = DialogResult.OK Then
                    R = LungEd.Nombre
                Else
                    R = 1
                    EntitésSélectionnées = New Collection
                    Cercle1 = New Cercle
                    Me.Refresh()
                    LungEd.Dispose()
                    Exit Sub
                End If
            Loop Until R > 0 And R <> Cercle1.Rayon
            LungEd.Dispose()

            If R > 0 And R <> Cercle1.Rayon Then
                Cercle1.Rayon = R
                Cercle1.Valider(36)
                Cercle1.Visible = True
                Géométrie.Add(Cercle1)
                PetitPoucet()
                Me.Refresh()
            End If
        End If
    End Sub

    'MENU_INFOGRAPHE -------- EDITER UNE SURFACE --------------
    'Modification 1.54B
    Private Sub SurfaceBézier()
        Dim Msg As String = "Courbe de Bézier"
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Courbe de Bézier" Then
            Voir(Géométrie(Rep))
            ' Only the curve's Réseau is added to the surface. The entity number goes into
            ' Construction, so it can be found again later.
            SurfaceBézier1.Réseaux.Add(Géométrie(Rep).Réseau)
            Construction.Add(Rep)
        End If
    End Sub

    'MENU_GEOMETRIE -------- LIGNE ISO U --------------------
    'Modification: 1.54betae, Utilisation de la fonction IsoU
    Private Sub CourbeIsoU()
        Dim vu As Double
        Dim EdVal As New EditeurValeur
        Dim Msg As String = "Surface JaltaRio Surface Bézier"
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Surface JaltaRio" Then
            Surface1 = CType(Géométrie(Rep), Surface)
            Voir(Surface1)
            EdVal.Text = "0 <= u <= 1"
            EdVal.Nombre = 0.5
            If EdVal.ShowDialog = DialogResult.OK Then
                vu = EdVal.Nombre
                ' Values outside 0 to 1 are clamped rather than rejected. For example, 1.3 becomes
                ' 1 and -0.2 becomes 0.
                If vu < 0 Then vu = 0
                If vu > 1 Then vu = 1.0#
                CourbeLT1 = Surface1(vu)
                Géométrie.Add(CourbeLT1)
                PetitPoucet()
                Me.Refresh()
            Else : EntitésSélectionnées = New Collection
                Me.Refresh()
                EdVal.Dispose()
                Exit Sub
            End If
        End If

        If Msg = "Surface Bézier" Then
            SurfaceBézier1 = CType(Géométrie(Rep), SurfaceBézier)
            Voir(SurfaceBézier1)
            EdVal.Text = "0 <= u <= 1"
            EdVal.Nombre = 0.5
            If EdVal.ShowDialog = DialogResult.OK Then
                vu = EdVal.Nombre
                If vu < 0 Then vu = 0
                If vu > 1 Then vu = 1.0#
                Bézier1 = SurfaceBézier1(vu)
                Géométrie.Add(Bézier1)
                PetitPoucet()
                Me.Refresh()
            Else : EntitésSélectionnées = New Collection
                Me.Refresh()
                EdVal.Dispose()
                Exit Sub
            End If
        End If
        EdVal.Dispose()
    End Sub

    'MENU_GEOMETRIE -------- LIGNE ISO V --------------------
    'Modification: 1.54beta, Ajout Courbe LT
    Private Sub CourbeIsoV()
        Dim vu As Double
        Dim EdVal As New EditeurValeur
        Dim Msg As String = "Surface JaltaRio Surface Bézier"
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Surface JaltaRio" Then
            Surface1 = CType(Géométrie(Rep), Surface)
            Voir(Surface1)
            EdVal.Text = "0 <= v <= 1"
            EdVal.Nombre = 0.5
            If EdVal.ShowDialog = DialogResult.OK Then
                vu = EdVal.Nombre
                ' Same clamping as for u: anything outside 0 to 1 is brought to the nearest bound.
                If vu < 0 Then vu = 0
                If vu > 1 Then vu = 1.0#
                CourbeLT1 = Surface1.IsoV(vu)
                Géométrie.Add(CourbeLT1)
                PetitPoucet()
                Me.Refresh()
            Else : EntitésSélectionnées = New Collection
                Me.Refresh()
                EdVal.Dispose()
                Exit Sub
            End If
        End If

        If Msg = "Surface Bézier" Then
            SurfaceBézier1 = CType(Géométrie(Rep), SurfaceBézier)
            Voir(SurfaceBézier1)
            EdVal.Text = "0 <= v <= 1"
            EdVal.Nombre = 0.5
            If EdVal.ShowDialog = DialogResult.OK Then
                vu = EdVal.Nombre
                If vu < 0 Then vu = 0
                If vu > 1 Then vu = 1.0#
                ' IsoV on a Bézier surface can return either a Bézier or a CourbeLT. Each is added
                ' only if it is Visible. Any other type is not added, but the display is still
                ' refreshed.
                Dim objet As Object = SurfaceBézier1.IsoV(vu)
                If objet.GetType.ToString = "Vallevo.ModuleGéométrie+Bézier" Then
                    Bézier1 = objet
                    If Bézier1.Visible Then Géométrie.Add(Bézier1)
                Else
                    If objet.GetType.ToString = "Vallevo.ModuleGéométrie+CourbeLT" Then
                        CourbeLT1 = objet
                        If CourbeLT1.Visible Then Géométrie.Add(CourbeLT1)
                    End If
                End If
                PetitPoucet()
                Me.Refresh()
            Else : EntitésSélectionnées = New Collection
                Me.Refresh()
                EdVal.Dispose()
                Exit Sub
            End If
        End If
        EdVal.Dispose()
    End Sub

    '----------------------------------------------------------------------
    'MENU_GEOMETRIE --------AJOUTER GENERATRICE ----------------------
    'Modification: 1.54betaD
    Private Sub SurfaceDalrator()
        Dim Msg As String = "Courbe JaltaRio Courbe de Bézier Droite Cercle"
        Rep = Repère(Msg, Où, Près, , Dans)
        ' "Rien" means nothing was picked. Leaving here avoids reading Géométrie(Rep) with no
        ' valid entity number.
        If Msg = "Rien" Then Exit Sub

        Voir(Géométrie(Rep))
        ' The picked entity itself is added as a generator, and its entity number is recorded in
        ' Construction.
        Surface1.Génératrices.Add(Géométrie(Rep))
        Construction.Add(Rep)
    End Sub

    ''' <summary>
    ''' Points along a path for the generatrices of a pipe or a moulding: the two ends of a line,
    ''' the points of a circle, the locus of a Bézier curve or of a CourbeLT.
    ''' </summary>
    Private Function Parcours(ByVal Chemin As Object) As Collection
        If TypeOf Chemin Is Droite Then
            Dim Drt As Droite = Chemin
            Parcours = New Collection
            Parcours.Add(Drt.Origine.Coor)
            Parcours.Add(Drt.Extrémité.Coor)
        ElseIf TypeOf Chemin Is Cercle Then
            Parcours = Chemin.Points
        Else
            Parcours = Chemin.Lieu
        End If
    End Function

    ''' <summary>
    ''' Stores the surface through the generatrices when they make one (Surface.Valider); Surface1
    ''' is left empty either way.
    ''' </summary>
    Private Sub AjouterSurface(ByVal Génératrices As Collection)
        Surface1 = New Surface(Génératrices)
        If Surface1.Valider() Then
            Surface1.Visible = True
            Géométrie.Add(Surface1)
            PetitPoucet()
        End If
        Surface1 = New Surface(New Collection)
    End Sub

    'MENU_GEOMETRIE -------- TUYAU --------------------
    Private Sub Tuyau()
        Dim Msg As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Dim LungEd As EditeurLongueur
        Dim Diamètre As Double
        Dim Chemin As Collection
        Dim Génératrices As New Collection
        Dim Section, Précédente As Cercle
        Dim Axe As Droite
        Dim P As Coordonnées
        Dim T As Vecteur
        Dim I As Integer

        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Rien" Then Exit Sub
        Voir(Géométrie(Rep))
        LungEd = New EditeurLongueur
        LungEd.Text = "DIAMETRE"
        LungEd.Aide("Tuyau")
        If LungEd.ShowDialog = DialogResult.OK Then Diamètre = LungEd.Nombre
        LungEd.Dispose()
        If Diamètre <= 0 Then
            EntitésSélectionnées = New Collection
            Me.Refresh()
            Exit Sub
        End If

        ' One circle of the diameter at each point of the path, square to the path there (the
        ' chord from the point before to the point after).
        Chemin = Parcours(Géométrie(Rep))
        For I = 1 To Chemin.Count
            P = Chemin(I)
            T = New Vecteur(CType(Chemin(Math.Max(I - 1, 1)), Coordonnées), CType(Chemin(Math.Min(I + 1, Chemin.Count)), Coordonnées))
            If T.Longueur > 0 Then
                Axe = New Droite(0, 1)
                Axe.Pt0 = P
                Axe.Pt1 = New Coordonnées(P.X + T.X, P.Y + T.Y, P.Z + T.Z)
                Section = New Cercle(Axe, New Point3D(P), Diamètre / 2)
                ' Each circle starts facing the start of the one before, so the surface does not
                ' twist where the circles' own frames turn.
                If Génératrices.Count > 0 Then
                    Section.Alpha0 = Section.AlphaPoint(Précédente.PointU(0))
                    Section.Alpha1 = Section.Alpha0 + Deux_Pi
                    Section.Valider()
                End If
                Génératrices.Add(Section)
                Précédente = Section
            End If
        Next
        AjouterSurface(Génératrices)
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_GEOMETRIE -------- REVOLUTION --------------------
    Private Sub Révolution()
        Dim Msg As String
        Dim Génératrices As New Collection
        Dim Rotation As Déplacement
        Dim K As Integer

        ' The axis comes first and waits in Droite1, kept out of the pick of the curve turned
        ' about it.
        If Not Droite1.Visible Then
            Msg = "Droite"
            Rep = Repère(Msg, Où, Près, , Dans)
            If Msg = "Droite" Then
                Droite1 = CType(Géométrie(Rep), Droite)
                Sauf.Add(Rep)
                Voir(Droite1)
            End If
            Exit Sub
        End If
        Msg = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Rep = Repère(Msg, Où, Près, Sauf, Dans)
        If Msg = "Rien" Then Exit Sub
        ' Thirteen copies turned by steps of 30°: the last one, a whole turn, closes the surface on
        ' the first.
        For K = 0 To 12
            Rotation = New Déplacement(Droite1, K * Math.PI / 6)
            Génératrices.Add(Monter(Géométrie(Rep), Rotation.Matrice, Rotation.Vecteur))
        Next
        AjouterSurface(Génératrices)
        Droite1 = New Droite
        Sauf = New Collection
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_GEOMETRIE -------- MOULURE --------------------
    Private Sub Moulure()
        Dim Msg As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Dim Chemin As Collection
        Dim Génératrices As New Collection
        Dim Départ, P As Coordonnées
        Dim Translation(2, 2) As Double
        Dim I As Integer

        Rep = Repère(Msg, Où, Près, Sauf, Dans)
        If Msg = "Rien" Then Exit Sub
        ' The path comes first and waits in Elément1, then the profile.
        If Elément1 Is Nothing Then
            Elément1 = Géométrie(Rep)
            Sauf.Add(Rep)
            Voir(Elément1)
            Exit Sub
        End If
        ' The profile is carried, without turning, from the start of the path to each of its
        ' points.
        For I = 0 To 2
            Translation(I, I) = 1
        Next
        Chemin = Parcours(Elément1)
        Départ = Chemin(1)
        For Each P In Chemin
            Génératrices.Add(Monter(Géométrie(Rep), Translation, New Vecteur(Départ, P)))
        Next
        AjouterSurface(Génératrices)
        Elément1 = Nothing
        Sauf = New Collection
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

End Class
