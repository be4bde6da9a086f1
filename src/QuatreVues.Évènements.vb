' Event handlers for the four-view form. A menu click records the tool as a text Mode, sets the
' tooltip and the help keyword, and opening any creation menu first resets the tool state through
' MenuInitialise. The construction routines are called once per click. Across clicks they keep
' what has been picked so far in form fields such as Point2, Droite1 and Plan1. When the last pick
' arrives, they add the result to Géométrie, call PetitPoucet, reset those fields and refresh.
' VueBougée edits the entity being dragged, VueStopée ends that drag, and the Enter key stores the
' curve or surface built click by click.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class QuatreVues
	Inherits System.Windows.Forms.Form
#Region "Déclarations"

#End Region

#Region "Handlers"

    ''' <summary>
    ''' Each of the six creation-menu popups below calls MenuInitialise, so opening any of these
    ''' menus drops the picks of the previous tool before the new one is chosen.
    ''' </summary>
    Private Sub MenuPoint_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPoint.Popup
        MenuInitialise()
    End Sub

    Private Sub MenuCourbe_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCourbe.Popup
        MenuInitialise()
    End Sub

	Private Sub MenuSurface_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSurface.Popup
		MenuInitialise()
	End Sub

	Private Sub MenuDroite_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDroite.Popup
		MenuInitialise()
	End Sub

	Private Sub MenuCercle_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCercle.Popup
		MenuInitialise()
	End Sub

	Private Sub MenuPlan_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlan.Popup
		MenuInitialise()
	End Sub

    ''' <summary>
    ''' Resets the tool state before a new tool starts. A point, curve or surface still being built
    ''' is dropped; Enter (QuatreVues_KeyDown) is the way to keep one. A reset entity has Visible =
    ''' False, which the multi-click tools read as "not picked yet".
    ''' </summary>
    Private Sub MenuInitialise()
        ' The three collections are replaced by new ones. The highlight set, the list Repère must
        ' skip (Sauf) and the construction list all start empty.
        EntitésSélectionnées = New Collection
        Sauf = New Collection
        Construction = New Collection
        Point1 = New Point3D
        Point2 = New Point3D
        Point3 = New Point3D
        Droite1 = New Droite
        Cercle1 = New Cercle
        Plan1 = New Plan
        Bézier1 = New Bézier(0, 1)
        ' The curve and surface builders start from empty collections. QuatreVues_KeyDown stores
        ' nothing until enough entries have been added to them.
        CourbeLT1 = New CourbeLT(New Collection)
        Surface1 = New Surface(New Collection)
        SurfaceBézier1 = New SurfaceBézier(New Collection)
        PointsBalancement = New Collection
        Elément1 = Nothing
        Elément2 = Nothing
        ' A point placed from two views starts again with no axis entered.
        ValidX = False
        ValidY = False
        ValidZ = False
        LignRapL = Nothing
        ' The redraw removes the highlights of the dropped picks at once.
        Me.Refresh()
    End Sub

	Private Sub MnuPointPointage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointPointage.Click
		' Only the mode is set and no tooltip is shown. The point itself comes from later clicks
		' in the views.
		Mode = "Point pointage"
		ValidX = False
		ValidY = False
		ValidZ = False
		HelpProvider1.SetHelpKeyword(Me, "Point pointage (3D)")
	End Sub

    Private Sub MnuCréationPointCoordonnées_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationPointCoordonnées.Click
        ' Modal editor for typing a point's three coordinates.
        Dim ÉditeurDePoint As New EditeurPoint
        HelpProvider1.SetHelpKeyword(Me, "Point coordonnées (3D)")
        ÉditeurDePoint.Text = "Point coordonnées"
        ÉditeurDePoint.Aide("Point coordonnées (3D)")
        ' The editor opens on the origin, so its boxes show the values it holds.
        ÉditeurDePoint.ValX = 0
        ÉditeurDePoint.valY = 0
        ÉditeurDePoint.valZ = 0
        ' The point is added at once; Cancel adds nothing.
        If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
            ' The new point is built from the three values as they were when the dialog closed.
            Géométrie.Add(New Point3D(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ))
            PetitPoucet()
            Me.Refresh()
        End If
        ÉditeurDePoint.Dispose()
    End Sub

	Private Sub MnuPointMilieu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointMilieu.Click
		' Mode is compared as exact text, as in VueBougée and QuatreVues_KeyDown, so any change to
		' one of these strings must be matched where it is read.
		Mode = "Point Milieu"
		AfficheInfoBulle("Point milieu d'un segment de droite")
		HelpProvider1.SetHelpKeyword(Me, "Point milieu d'un segment (3D)")
	End Sub

	Private Sub MnuPointCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointCentre.Click
		Mode = "Point Centre"
		AfficheInfoBulle("Centre d'un cercle:" & vbCr & "Sélectionner le cercle")
		HelpProvider1.SetHelpKeyword(Me, "Point centre d'un cercle (3D)")
	End Sub

    Private Sub MnuPointExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointExtrémité.Click
        Mode = "Point Extrémité"
        AfficheInfoBulle("Extrémité d'une droite, d'un arc de cercle" & vbCr & " ...ou d'une courbe")
        HelpProvider1.SetHelpKeyword(Me, "Point extrémité (3D)")
    End Sub

    Private Sub MnuPointProjection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointProjection.Click
        Mode = "Point projeté"
        AfficheInfoBulle("Projection d'un point")
        HelpProvider1.SetHelpKeyword(Me, "Point projection (3D)")
    End Sub

    Private Sub MnuPointIntersection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointIntersection.Click
        Mode = "Point Intersection"
        AfficheInfoBulle("Point d'intersection")
        HelpProvider1.SetHelpKeyword(Me, "Point intersection (3D)")
    End Sub

    Private Sub MnuPointDansPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointDansPlan.Click
        Mode = "Point/Plan"
        AfficheInfoBulle("Point dans un plan")
        HelpProvider1.SetHelpKeyword(Me, "Point dans un plan (3D)")
    End Sub

    Private Sub MnuCréationDroite2Points_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationDroite2Points.Click
        Mode = "Droite 2 points"
        AfficheInfoBulle("Segment de droite défini par 2 points")
        HelpProvider1.SetHelpKeyword(Me, "Droite 2 points (3D)")
    End Sub

    Private Sub MnuCréationDroiteParallèle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationDroiteParallèle.Click
        Mode = "Droite parallèle"
        AfficheInfoBulle("Droite parallèle" & vbCr & "passant par un point")
        HelpProvider1.SetHelpKeyword(Me, "Droite parallèle (3D)")
    End Sub

	Private Sub mnuCréationDroitePerpendiculaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCréationDroitePerpendiculaire.Click
		Mode = "Droite perpendiculaire"
		AfficheInfoBulle("Droite perpendiculaire" & vbCr & "passant par un point")
		HelpProvider1.SetHelpKeyword(Me, "Droite perpendiculaire (3D)")
	End Sub

	Private Sub MnuCréationDroiteTangente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationDroiteTangente.Click
		Mode = "Droite Tangente"
		AfficheInfoBulle("Droite tangente" & vbCr & "à une courbe")
		HelpProvider1.SetHelpKeyword(Me, "Droite tangente (3D)")
	End Sub

    Private Sub MnuCréationDroiteIntersection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCréationDroiteIntersection.Click
        Mode = "Droite intersection"
        AfficheInfoBulle("Droite intersection" & vbCr & "Sélectionner 2 plans" & vbCr & "ou le référentiel X,Y,Z")
        HelpProvider1.SetHelpKeyword(Me, "Droite intersection")
    End Sub

    'MENU_CREATION  --------------DROITE 2 POINTS -------------------
    Private Sub Droite2Points(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' Called for each click in a view while this tool is active. When PointageOK fails, the
        ' click is ignored and nothing changes; otherwise Point1 holds the point just picked.
        Dim Drt As Droite
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' The first point waits in Point2 for the second.
        If Not Point2.Visible Then
            Point2 = Point1
            Voir(Point2)
            Exit Sub
        End If
        ' Two equal points make no line.
        If DistPP(Point2.Coor, Point1.Coor) > 0 Then
            ' Pt0 is the first click and Pt1 the second. Example: clicks at (0,0,0) and then
            ' (10,0,0) give Pt0 = (0,0,0) and Pt1 = (10,0,0).
            Drt = New Droite(0, 1)
            Drt.Pt0 = Point2.Coor
            Drt.Pt1 = Point1.Coor
            Géométrie.Add(Drt)
            PetitPoucet()
        End If
        ' Point2 is reset so the next click starts a new segment rather than continuing from the
        ' last end.
        Point2 = New Point3D
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------DROITE PARALLELE -------------------
    Private Sub DroiteParallèle(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' The line comes first and waits in Droite1, then the point the parallel passes through.
        If Not Droite1Prise() Then Exit Sub
        ' Reached only once a line is held. This click then supplies Point1.
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' The parallel has the same length, with its middle on the point.
        Géométrie.Add(DroitePara(Droite1, Point1))
        ' Droite1 is reset so the next click picks a new line rather than reusing this one.
        Droite1 = New Droite
        PetitPoucet()
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------DROITE PERPENDICULAIRE -------------------
    Private Sub DroitePerpendiculaire(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' Msg lists the types the pick accepts. After Repère it holds the type found, which
        ' decides whether Droite1 or Plan1 is filled. Any other answer fills neither, and the
        ' click is spent.
        Dim Msg As String = "Droite Plan"
        Dim Pied As Coordonnées
        Dim Drt As Droite
        ' The line or plane comes first and waits in Droite1 or Plan1, then the point the
        ' perpendicular starts from.
        If Not (Droite1.Visible Or Plan1.Visible) Then
            ' Rep is the position in Géométrie of the entity found near the click.
            Rep = Repère(Msg, Où, Près, , Dans)
            If Msg = "Droite" Then
                Droite1 = CType(Géométrie(Rep), Droite)
                Voir(Droite1)
            ElseIf Msg = "Plan" Then
                Plan1 = CType(Géométrie(Rep), Plan)
                Voir(Plan1)
            End If
            Exit Sub
        End If
        ' Reached only when a line or plane is held. This click supplies the start point.
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' The perpendicular runs from the point to its foot on the line or the plane, so a point
        ' lying on them gives none.
        If Droite1.Visible Then
            ' A line held takes precedence. The first pick fills only one of the two, so this
            ' order matters only if both were set.
            Pied = ProjectPtDrt(Point1.Coor, Droite1)
        Else
            Pied = ProjectPtPln(Point1.Coor, Plan1)
        End If
        ' Example: for the point (0,0,5) and the plane z = 0, the foot is (0,0,0), and the new
        ' segment runs from (0,0,5) down to it.
        If DistPP(Point1.Coor, Pied) > 0 Then
            Drt = New Droite(0, 1)
            Drt.Pt0 = Point1.Coor
            Drt.Pt1 = Pied
            Géométrie.Add(Drt)
            PetitPoucet()
        End If
        ' Both holders are reset whichever was used, and also when no segment was made.
        Droite1 = New Droite
        Plan1 = New Plan
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------DROITE TANGENTE -------------------
    Private Sub DroiteTangente()
        ' The types the tangent tool accepts. The answer "Rien" means no accepted element is near
        ' the click.
        Dim Msg As String = "Cercle Courbe de Bézier Courbe JaltaRio"
        ' Elément is an Object, so Longueur is resolved at run time, which Option Strict Off
        ' allows. Each accepted type has to expose it.
        Dim Elément As Object
        Dim T As Vecteur
        Dim Drt As Droite
        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg = "Rien" Then Exit Sub
        Elément = Géométrie(Rep)
        ' Repère leaves Où on the element, under the click: the tangent touches it there, and runs
        ' a quarter of the element's length on each side, so its middle is the point of contact.
        T = Tangente(Elément, Où)
        If T.Longueur = 0 Then Exit Sub
        ' Example: an element of length 40 gives T of length 10, so the tangent runs from Où − T
        ' to Où + T and is 20 long.
        T.Longueur = Elément.Longueur / 4
        Drt = New Droite(0, 1)
        Drt.Pt0 = New Coordonnées(Où.X - T.X, Où.Y - T.Y, Où.Z - T.Z)
        Drt.Pt1 = New Coordonnées(Où.X + T.X, Où.Y + T.Y, Où.Z + T.Z)
        Géométrie.Add(Drt)
        PetitPoucet()
        Me.Refresh()
    End Sub

    'MENU_CREATION  --------------DROITE INTERSECTION DE 2 PLANS -------------------
    Private Sub DroiteIntersection()
        Dim Msg As String = "Plan"
        Dim Drt As Droite
        ' Sauf holds the first plane once it is picked, so the second pick cannot return the same
        ' plane.
        Rep = Repère(Msg, Où, Près, Sauf, Dans)
        ' A click that finds no plane changes nothing. The first plane, if already held, stays
        ' waiting.
        If Msg <> "Plan" Then Exit Sub
        ' The first plane waits in Plan1 and is kept out of the second pick.
        If Not Plan1.Visible Then
            Plan1 = CType(Géométrie(Rep), Plan)
            Sauf.Add(Rep)
            Voir(Plan1)
            Exit Sub
        End If
        ' Parallel planes give a hidden line, which is not kept.
        Drt = Int2Pln(Plan1, CType(Géométrie(Rep), Plan))
        If Drt.Visible Then
            Géométrie.Add(Drt)
            PetitPoucet()
        End If
        ' Plan1, Sauf and the highlights are reset whether or not a line was found.
        Plan1 = New Plan
        Sauf = New Collection
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    Private Sub MnuCourbeBézier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeBézier.Click
        ' The Enter handler stores Bézier1 under this exact mode name.
        Mode = "Courbe de Bézier"
        AfficheInfoBulle("Points du réseau définissant une courbe de Bézier" & vbCr & "<Return> ou <Entrée> pour valider")
        HelpProvider1.SetHelpKeyword(Me, "Courbe de bézier (3D)")
    End Sub

    Private Sub MnuCourbeLieu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeLieu.Click
        ' The Enter handler stores CourbeLT1 under this exact mode name.
        Mode = "Courbe JaltaRio"
        AfficheInfoBulle("Lieu de points définissant une courbe")
        HelpProvider1.SetHelpKeyword(Me, "Courbe MiCôSystème (3D)")
    End Sub

    Private Sub MnuCourbeIsoU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeIsoU.Click
        Mode = "Iso U"
        AfficheInfoBulle("Courbe Iso U")
    End Sub

    Private Sub MnuCourbeIsoV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeIsoV.Click
        Mode = "Iso V"
        AfficheInfoBulle("Courbe Iso V")
    End Sub

    Private Sub MnuCourbeIntersection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCourbeIntersection.Click
        Mode = "Courbe intersection"
        AfficheInfoBulle("Courbe d'intersection")
        HelpProvider1.SetHelpKeyword(Me, "Section plane")
    End Sub

    Private Sub MnuCourbeHélice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeHélice.Click
        Mode = "Courbe hélice"
        AfficheInfoBulle("Courbe en hélice")
        HelpProvider1.SetHelpKeyword(Me, "Hélice")
    End Sub

    Private Sub MnuSurfaceBézier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSurfaceBézier.Click
        ' The Enter handler stores SurfaceBézier1 under this exact mode name.
        Mode = "Carreau de Bézier"
        AfficheInfoBulle("Sélectionner les courbes de Bézier" & vbCr & "définissant un carreau")
        HelpProvider1.SetHelpKeyword(Me, "Carreau de Bézier")
    End Sub

    Private Sub MnuSurfaceLieux_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSurfaceLieux.Click
        ' The Enter handler stores Surface1 under this exact mode name.
        Mode = "Surface JaltaRio"
        AfficheInfoBulle("Sélectionner les courbes définissant une surface")
        HelpProvider1.SetHelpKeyword(Me, "Surface MiCôsurf")
    End Sub

    Private Sub MnuSurfaceTuyau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSurfaceTuyau.Click
        Mode = "Tuyau"
        AfficheInfoBulle("Tuyau" & vbCr & "Axe et diamètre")
        HelpProvider1.SetHelpKeyword(Me, "Tuyau")
    End Sub

    Private Sub MnuSurfaceMoulure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSurfaceMoulure.Click
        Mode = "Moulure"
        AfficheInfoBulle("Moulure" & vbCr & "Parcours et profil")
        HelpProvider1.SetHelpKeyword(Me, "Moulure")
    End Sub

    Private Sub MnuSurfaceRévolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSurfaceRévolution.Click
        Mode = "Révolution"
        AfficheInfoBulle("Révolution" & vbCr & "Axe et génératrice")
        HelpProvider1.SetHelpKeyword(Me, "Révolution")
    End Sub

#Region "Events"

    ''' <summary>
    ''' Adds the entity to the highlight set and redraws. No key is given, so adding the same entity
    ''' twice lists it twice.
    ''' </summary>
    Sub Voir(ByVal EntitéGéométrique)
        EntitésSélectionnées.Add(EntitéGéométrique)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Called while the mouse drags in a view, with the pointer already in model coordinates. Each
    ''' edit mode changes only the axes the view shows. World axis i is written when Matrice(i,0) or
    ''' Matrice(i,1) is nonzero. Example: in a view whose matrix row for Y is (0, 0, ±1), a drag
    ''' changes X and Z and leaves Y as it was.
    ''' </summary>
    Private Sub VueBougée(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim T0, T1, P As Coordonnées
        Dim V As Vecteur
        Select Case Mode
            Case "Editer Courbe LT Down"
                T0 = New Coordonnées
                T1 = New Coordonnées
                ' TypEdit chooses the handle. 0 is the start tangent of segment IdEdit, 1 is its
                ' end tangent, and any other value is the point Lieu(IdEdit) itself.
                If TypEdit = 0 Then
                    ' An IdEdit past the end of the list is ignored.
                    If CourbeLT1.Tangentes0.Count < IdEdit Then Exit Sub
                    T0 = CourbeLT1.Tangentes0.Item(IdEdit)
                    If IdEdit - 1 > 0 Then T1 = CourbeLT1.Tangentes1.Item(IdEdit - 1)
                    ' The start tangent is twice the offset from its point, so the pointer sits at
                    ' Lieu(IdEdit) + T0/2. Example: a point at X = 10 dragged to X = 13 gives T0.X
                    ' = 6.
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then T0.X = 2 * (X - CourbeLT1.Lieu(IdEdit).X)
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then T0.Y = 2 * (Y - CourbeLT1.Lieu(IdEdit).Y)
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then T0.Z = 2 * (Z - CourbeLT1.Lieu(IdEdit).z)
                    ' Example: with T0 = (6,0,0) and a previous end tangent of length B = 4, the
                    ' result is T1 = (4,0,0).
                    Dim A As Double = Math.Sqrt(T0.X ^ 2 + T0.Y ^ 2 + T0.Z ^ 2)
                    Dim B As Double = Math.Sqrt(T1.X ^ 2 + T1.Y ^ 2 + T1.Z ^ 2)
                    ' The previous segment's end tangent keeps its own length B but takes the
                    ' direction of T0, so the curve stays smooth through this point. For IdEdit =
                    ' 1 there is no previous segment and T1 is left unused; a zero T0 has no
                    ' direction and leaves T1 as it is.
                    If IdEdit - 1 > 0 And A > 0 Then
                        T1.X = T0.X * B / A
                        T1.Y = T0.Y * B / A
                        T1.z = T0.Z * B / A
                    End If
                    ' Collection items cannot be replaced in place. The old one is removed and the
                    ' new one inserted before the index IdEdit, to take the old one's place.
                    CourbeLT1.Tangentes0.Remove(IdEdit)
                    CourbeLT1.Tangentes0.Add(T0, , IdEdit)
                    If IdEdit - 1 > 0 Then
                        CourbeLT1.Tangentes1.Remove(IdEdit - 1)
                        CourbeLT1.Tangentes1.Add(T1, , IdEdit - 1)
                    End If
                ElseIf TypEdit = 1 Then
                    If CourbeLT1.Tangentes1.Count < IdEdit Then Exit Sub
                    T1 = CourbeLT1.Tangentes1.Item(IdEdit)
                    ' The next segment's start tangent is read only if that segment exists.
                    ' Otherwise T0 stays a zero vector.
                    If IdEdit + 1 <= CourbeLT1.Tangentes0.Count Then T0 = CourbeLT1.Tangentes0.Item(IdEdit + 1)
                    ' The end tangent of segment IdEdit belongs to the following point and is
                    ' negated. The pointer sits at Lieu(IdEdit + 1) − T1/2. Example: a point at X
                    ' = 20 with the pointer at X = 18 gives T1.X = 4.
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then T1.X = -2 * (X - CourbeLT1.Lieu(IdEdit + 1).X)
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then T1.Y = -2 * (Y - CourbeLT1.Lieu(IdEdit + 1).Y)
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then T1.Z = -2 * (Z - CourbeLT1.Lieu(IdEdit + 1).z)
                    Dim A As Double = Math.Sqrt(T0.X ^ 2 + T0.Y ^ 2 + T0.Z ^ 2)
                    Dim B As Double = Math.Sqrt(T1.X ^ 2 + T1.Y ^ 2 + T1.Z ^ 2)
                    ' The next segment's start tangent keeps its length A and takes the direction
                    ' of T1, so both sides of the shared point stay aligned. A zero T1 leaves it
                    ' as it is.
                    If IdEdit + 1 <= CourbeLT1.Tangentes0.Count And B > 0 Then
                        T0.X = T1.X * A / B
                        T0.Y = T1.Y * A / B
                        T0.Z = T1.Z * A / B
                        CourbeLT1.Tangentes0.Remove(IdEdit + 1)
                        CourbeLT1.Tangentes0.Add(T0, , IdEdit + 1)
                    End If
                    CourbeLT1.Tangentes1.Remove(IdEdit)
                    CourbeLT1.Tangentes1.Add(T1, , IdEdit)
                Else
                    ' Moving a point of the curve: only the view's axes take the pointer's values.
                    If CourbeLT1.Lieu.Count < IdEdit Then Exit Sub
                    P = CourbeLT1.Lieu(IdEdit)
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then P.X = X
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then P.Y = Y
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then P.Z = Z
                    CourbeLT1.Lieu.Remove(IdEdit)
                    CourbeLT1.Lieu.Add(P, , IdEdit)
                End If
                ' After any of the three edits, the curve is revalidated, stored back by
                ' RangerEdité and made the only highlighted entity.
                CourbeLT1.ValiderRapide()
                RangerEdité(CourbeLT1)
                EntitésSélectionnées = New Collection
                Voir(CourbeLT1)
                Me.Refresh()
            Case "Editer Bézier Down"
                Dim B As Coordonnées = New Coordonnées
                ' IdEdit is the index in Réseau of the net point being dragged.
                B = Bézier1.Réseau.Item(IdEdit)
                If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then B.X = X
                If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then B.Y = Y
                If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then B.Z = Z
                Bézier1.Réseau.Remove(IdEdit)
                Bézier1.Réseau.Add(B, , IdEdit)
                Bézier1.Valider()
                RangerEdité(Bézier1)
                EntitésSélectionnées = New Collection
                Voir(Bézier1)
                Me.Refresh()
            Case "Editer Droite Down"
                ' TypEdit 0 moves Pt0, 1 moves Pt1, and any other value moves the whole segment.
                If TypEdit = 0 Then
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then Droite1.Pt0.X = X
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then Droite1.Pt0.Y = Y
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then Droite1.Pt0.Z = Z
                    Droite1.u0 = 0
                ElseIf TypEdit = 1 Then
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then Droite1.Pt1.X = X
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then Droite1.Pt1.Y = Y
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then Droite1.Pt1.Z = Z
                    Droite1.u1 = 1
                Else
                    ' V is taken before either end moves, so the segment keeps its length and
                    ' direction while its middle follows the pointer on the view's axes. Example:
                    ' ends (0,0,0) and (4,2,0), with a top-view pointer at (10,10), give a segment
                    ' whose middle is at (10,10,0).
                    V = New Vecteur(Droite1.Pt0, Droite1.Pt1)
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then Droite1.Pt0.X = X - V.X / 2
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then Droite1.Pt0.Y = Y - V.Y / 2
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then Droite1.Pt0.Z = Z - V.Z / 2
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then Droite1.Pt1.X = X + V.X / 2
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then Droite1.Pt1.Y = Y + V.Y / 2
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then Droite1.Pt1.Z = Z + V.Z / 2
                End If
                RangerEdité(Droite1)
                EntitésSélectionnées = New Collection
                Voir(Droite1)
                Me.Refresh()
            Case "Editer Cercle Down"
                If TypEdit = 0 Then
                    ' The pointer's values are written straight into Vecteur's components, not as
                    ' an offset from the circle's centre.
                    If Vue.Matrice(0, 0) <> 0 Or Vue.Matrice(0, 1) <> 0 Then Cercle1.Vecteur.X = X
                    If Vue.Matrice(1, 0) <> 0 Or Vue.Matrice(1, 1) <> 0 Then Cercle1.Vecteur.Y = Y
                    If Vue.Matrice(2, 0) <> 0 Or Vue.Matrice(2, 1) <> 0 Then Cercle1.Vecteur.Z = Z
                    Cercle1.Valider(36)
                Else
                End If
                ' Every other TypEdit leaves the circle unchanged, but it is still stored back and
                ' redrawn.
                RangerEdité(Cercle1)
                EntitésSélectionnées = New Collection
                Voir(Cercle1)
                Me.Refresh()
            Case "Editer cadrage"
                ' In the framing mode a drag only calls Recadrer.
                Recadrer()
        End Select
    End Sub

    Private Sub VueStopée()
        ' Each drag mode goes back to its resting name. VueBougée handles none of the resting
        ' names, so further mouse moves edit nothing until a drag mode is set again.
        If Mode = "Editer Courbe LT Down" Then Mode = "Editer Courbe JaltaRio"
        If Mode = "Editer Bézier Down" Then Mode = "Editer Courbe Bézier"
        If Mode = "Editer Droite Down" Then Mode = "Editer Droite"
        If Mode = "Editer Cercle Down" Then Mode = "Editer Cercle"
        If Mode = "Editer cadrage" Then Mode = "Recadrer"
    End Sub

    Private Sub VueFocalisée()
        Dim P As Coordonnées
        Dim C As Control
        Dim Vue As Vue
        ' Each view is re-centred so that the focal point lands in its middle.
        For Each C In Me.Controls
            If TypeOf C Is Vue Then
                Vue = CType(C, Vue)
                P = Déplace(Focal.Coor, Vue.Matrice, New Vecteur)
                ' H0 is chosen so that H0 + P.X × Echelle is half the width. Example: width 400,
                ' P.X = 2 and Echelle = 50 give H0 = 100.
                Vue.H0 = Vue.Width / 2 - P.X * Echelle
                Vue.V0 = Vue.Height / 2 - P.Y * Echelle
            End If
        Next
        Me.Refresh()
    End Sub

    Private Sub VuePivotée(ByVal Rotation As Déplacement)
        Dim C As Control, P As Coordonnées
        Dim Vue As Vue
        For Each C In Me.Controls
            If TypeOf C Is Vue Then
                Vue = CType(C, Vue)
                ' Each view gets its own new matrix, never one array shared by the four.
                Dim Mat(2, 2) As Double
                ' The rotation is applied on top of the view's current matrix, so successive
                ' rotations add up.
                ProdMat(Mat, Rotation.Matrice, Vue.Matrice)
                Vue.Matrice = Mat
                ' After the rotation each view is re-centred on the focal point, as in
                ' VueFocalisée.
                P = Déplace(Focal.Coor, Vue.Matrice, New Vecteur)
                Vue.H0 = Vue.Width / 2 - P.X * Echelle
                Vue.V0 = Vue.Height / 2 - P.Y * Echelle
            End If
        Next
        ' An error raised by Refresh is skipped here rather than ending the handler.
        On Error Resume Next
        Me.Refresh()
    End Sub

    Private Sub vueZoomée()
        Dim C As Control, P As Coordonnées
        Dim Vue As Vue
        For Each C In Me.Controls
            If TypeOf C Is Vue Then
                Vue = CType(C, Vue)
                ' With the new Echelle, the same re-centring keeps the focal point in the middle
                ' of each view.
                P = Déplace(Focal.Coor, Vue.Matrice, New Vecteur)
                Vue.H0 = Vue.Width / 2 - P.X * Echelle
                Vue.V0 = Vue.Height / 2 - P.Y * Echelle
            End If
        Next
        ' The picking distance is in model units and shrinks as the zoom grows. Example: PréciRep
        ' 5 and Echelle 10 give Près = 0.5.
        Près = PréciRep / Echelle
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each of the four views routes the end of a drag to VueStopée.
    ''' </summary>
    Private Sub VueD_Stopée() Handles VueD.Stopée
        VueStopée()
    End Sub

    Private Sub VueF_Stopée() Handles VueF.Stopée
        VueStopée()
    End Sub

    Private Sub VueG_Stopée() Handles VueG.Stopée
        VueStopée()
    End Sub

    Private Sub VueP_Stopée() Handles VueP.Stopée
        VueStopée()
    End Sub

#End Region

#End Region

#Region "Handlers Menu Contextuel"

    Private Sub QuatreVues_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Shift is cleared when the key is released.
        Shift = e.Shift
    End Sub

    ''' <summary>
    ''' Shift is set while the key is held, for the typed input of the tools and the Shift-drag
    ''' rotation of the views. Enter stores the curve or surface being built under the current Mode;
    ''' Escape drops it. Either way the tool state is then reset.
    ''' </summary>
    Private Sub QuatreVues_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Shift = e.Shift
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Mode
                    Case "Courbe de Bézier"
                        ' A Bézier curve needs at least two points in its net.
                        If Bézier1.Réseau.Count > 1 Then
                            Bézier1.Valider()
                            Bézier1.Visible = True
                            Géométrie.Add(Bézier1)
                            PetitPoucet()
                        End If
                    Case "Courbe JaltaRio"
                        ' The curve needs more than one point. Tangenter runs before Valider, so
                        ' validation sees the tangents.
                        If CourbeLT1.Lieu.Count > 1 Then
                            CourbeLT1.Tangenter()
                            CourbeLT1.Valider()
                            CourbeLT1.Visible = True
                            Géométrie.Add(CourbeLT1)
                            PetitPoucet()
                        End If
                    Case "Carreau de Bézier"
                        ' Valider is False with fewer than two curves; nothing is stored then.
                        If SurfaceBézier1.Valider() Then
                            SurfaceBézier1.Visible = True
                            Géométrie.Add(SurfaceBézier1)
                            ' The curves the surface was built from are hidden, not removed.
                            EffacerConstruction()
                            PetitPoucet()
                        End If
                    Case "Surface JaltaRio"
                        If Surface1.Valider() Then
                            Surface1.Visible = True
                            Géométrie.Add(Surface1)
                            EffacerConstruction()
                            PetitPoucet()
                        End If
                End Select
                ' MenuInitialise replaces Bézier1, CourbeLT1 and both surfaces with new instances,
                ' so the object just added to Géométrie is no longer reached through the builder
                ' fields. In any other Mode, Enter only resets.
                MenuInitialise()
            Case Keys.Escape
                MenuInitialise()
        End Select
    End Sub

    Private Sub MnuEffacerTousTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerTousTypes.Click
        ' Entités holds, as one string, the type names chosen through this menu. Mode is left
        ' unchanged and only appears in the tooltip.
        Entités = "Point Droite Courbe de Bézier Courbe MiCô Surface Bézier Surface MiCô Cercle Plan"
        AfficheInfoBulle(Mode & " tous types d' éléments")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

    Private Sub MnuEffacerPoints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerPoints.Click
        ' Narrows Entités to points only. The handlers below each narrow it to one family in the
        ' same way.
        Entités = "Point"
        AfficheInfoBulle("Sélection par type :" & vbCr & Mode & " des points")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

    Private Sub MnuEffacerDroites_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerDroites.Click
        Entités = "Droite"
        AfficheInfoBulle("Sélection par type :" & vbCr & Mode & " des droites")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

    Private Sub MnuEffacerCercles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerCercles.Click
        Entités = "Cercle"
        AfficheInfoBulle("Sélection par type :" & vbCr & Mode & " des cercles")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

    Private Sub MnuEffacerCourbes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerCourbes.Click
        Entités = "Courbe de Bézier Courbe MiCô"
        AfficheInfoBulle("Sélection par type :" & vbCr & Mode & " des courbes")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

    Private Sub MnuEffacerSurfaces_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerSurfaces.Click
        Entités = "Surface Bézier Surface MiCô"
        AfficheInfoBulle("Sélection par type :" & vbCr & Mode & " des surfaces")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

    Private Sub MnuEffacerPlans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEffacerPlans.Click
        Entités = "Plan"
        AfficheInfoBulle("Sélection par type :" & vbCr & Mode & " des plans")
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

#End Region

End Class
