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
        HelpProvider1.SetHelpKeyword(Me, "Modifier le sens d' un cercle")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

    'CONTOUR FERME
    Private Sub MnuModifCercleFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleFermer.Click
        ' 0 to 2π makes the arc a full closed circle, whatever its previous angles.
        Cercle1.Alpha0 = 0
        Cercle1.Alpha1 = 2 * Math.PI
        Cercle1.Valider(36)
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
        Cercle1.Alpha1 = a + 2 * Math.PI * i
        Cercle1.Valider(36)
        HelpProvider1.SetHelpKeyword(Me, "Modifier le sens d' un cercle")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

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
            If EdVal.ShowDialog = DialogResult.Yes Then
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

End Class
