' Handles the four-view window's editing, toolbar and display commands. Menu and toolbar handlers
' mostly set the Mode string, the tooltip, the context menu and the help keyword. The procedures
' that take a view and coordinates act on a pick, then set Mode back or clear it. The edited
' curves CourbeLT1 and Bézier1 are changed in place at index IdEdit or reversed, then passed
' through Valider, RangerEdité and Voir with the selection cleared. Display commands work on the
' Géométrie collection through the 1-based index lists Dans and Effacés, which the Activated
' handler rebuilds from each entity's Visible flag.
Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

    Private Sub MnuModifCourbeMiCôSurfPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCourbeMiCôSurfPoint.Click
        Mode = "Remplacer Point Courbe MiCôSurf"
        AfficheInfoBulle("Sélectionner un point" & vbCr & _
        "Pour remplacer le point N°" & IdEdit)
        HelpProvider1.SetHelpKeyword(Me, "Modifier point courbe MiCôSurf")
    End Sub

    ''' <summary>
    ''' Replaces the point N° IdEdit of the edited curve's Lieu (the one MenuModifCourbeMiCôSurf
    ''' named) by a new point (PointageOK), its tangents staying. Stored at Iédit, then back to
    ''' "Editer Courbe JaltaRio".
    ''' </summary>
    Private Sub RemplacerPointCourbeTalroVel(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' IdEdit is 1-based, as VB Collection indices are. An index outside the current point list
        ' leaves the curve and Mode unchanged.
        If IdEdit < 1 Or IdEdit > CourbeLT1.Lieu.Count Then Exit Sub
        ' Removing then inserting keeps the new point at the same position. After the last point
        ' is removed, a Before index would lie past the end, so the point is appended instead.
        ' With 5 points and IdEdit 5, Count drops to 4 and Add puts the point back at 5. With
        ' IdEdit 2, the point goes before the old third point, which is position 2.
        CourbeLT1.Lieu.Remove(IdEdit)
        If IdEdit > CourbeLT1.Lieu.Count Then CourbeLT1.Lieu.Add(Point1.Coor) Else CourbeLT1.Lieu.Add(Point1.Coor, , IdEdit)
        CourbeLT1.Valider()
        RangerEdité(CourbeLT1)
        EntitésSélectionnées = New Collection
        Voir(CourbeLT1)
        Mode = "Editer Courbe JaltaRio"
        AfficheInfoBulle("Modifier la courbe MiCôSurf")
    End Sub


    Private Sub MnuModifCourbeMiCôSurfSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCourbeMiCôSurfSens.Click
        Dim pt As Collection = New Collection
        Dim t1t As Collection = New Collection
        Dim t0t As Collection = New Collection
        Dim TEMP As Coordonnées
        Dim U, K As Integer
        ' Lieu is rebuilt back to front, so points P1..Pn become Pn..P1.
        For U = 1 To CourbeLT1.Lieu.Count
            pt.Add(CourbeLT1.Lieu(CourbeLT1.Lieu.Count + 1 - U))
        Next
        ' Tangents are read back to front and negated, and the two lists are swapped below. With
        ' Tangentes0 = [a, b] and Tangentes1 = [c, d], the new Tangentes0 is [-d, -c] and the new
        ' Tangentes1 is [-b, -a]. The loop bound comes from Tangentes0 alone, so Tangentes1 must
        ' hold at least as many entries.
        For K = 1 To CourbeLT1.Tangentes0.Count
            TEMP = CType(CourbeLT1.Tangentes0(CourbeLT1.Tangentes0.Count + 1 - K), Coordonnées)
            t0t.Add(New Coordonnées(-TEMP.X, -TEMP.Y, -TEMP.Z))
            TEMP = CType(CourbeLT1.Tangentes1(CourbeLT1.Tangentes1.Count + 1 - K), Coordonnées)
            t1t.Add(New Coordonnées(-TEMP.X, -TEMP.Y, -TEMP.Z))
        Next K
        CourbeLT1.Lieu = pt
        CourbeLT1.Tangentes0 = t1t
        CourbeLT1.Tangentes1 = t0t
        ' This follows the same finishing sequence as a point replacement: validate, store, clear
        ' the selection, redraw. Mode is left as it was.
        CourbeLT1.Valider()
        RangerEdité(CourbeLT1)
        EntitésSélectionnées = New Collection
        Voir(CourbeLT1)
        AfficheInfoBulle("Inverser le sens de la courbe")
        HelpProvider1.SetHelpKeyword(Me, "Inverser le sens d'une courbe MiCôSurf")
    End Sub

    Private Sub MnuModifBézierRemplacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifBézierRemplacer.Click
        Mode = "Remplacer Point Courbe Bézier"
        AfficheInfoBulle("Sélectionner un point" & vbCr & _
        "Pour remplacer le point N°" & IdEdit)
        HelpProvider1.SetHelpKeyword(Me, "")
    End Sub

    ''' <summary>
    ''' Replaces the control point N° IdEdit of the edited Bézier curve (the one
    ''' MenuModifCourbeBézier named) by a new point (PointageOK). Stored at Iédit, then back to
    ''' "Editer Courbe Bézier".
    ''' </summary>
    Private Sub RemplacerPointCourbeBézier(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        ' Uses the same 1-based bounds check and remove-then-insert as the MiCôSurf replacement,
        ' here on Réseau.
        If IdEdit < 1 Or IdEdit > Bézier1.Réseau.Count Then Exit Sub
        Bézier1.Réseau.Remove(IdEdit)
        If IdEdit > Bézier1.Réseau.Count Then Bézier1.Réseau.Add(Point1.Coor) Else Bézier1.Réseau.Add(Point1.Coor, , IdEdit)
        Bézier1.Valider()
        RangerEdité(Bézier1)
        EntitésSélectionnées = New Collection
        Voir(Bézier1)
        Mode = "Editer Courbe Bézier"
        AfficheInfoBulle("Modifier la courbe de Bézier")
    End Sub

    Private Sub MenuModifCourbeBézier_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuModifCourbeBézier.Popup
        ' IdEdit is read for the caption only after RepèreDansBézier has run on the edited curve.
        ' The caption therefore shows the IdEdit value that the replace command then uses.
        RepèreDansBézier(Bézier1)
        MnuModifBézierRemplacer.Text = "Remplacer le point N°" & IdEdit
        AfficheInfoBulle("Modifier la courbe de Bézier")
        HelpProvider1.SetHelpKeyword(Me, "Editer courbe de Bézier")
    End Sub

    Private Sub MnuModifBézierSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifBézierSens.Click
        Dim pt As Collection = New Collection
        Dim k As Integer
        ' Only the order of Réseau is reversed, so [P1, P2, P3] becomes [P3, P2, P1]. No tangent
        ' lists are touched for a Bézier curve.
        For k = 1 To Bézier1.Réseau.Count
            pt.Add(Bézier1.Réseau(Bézier1.Réseau.Count + 1 - k))
        Next
        Bézier1.Réseau = pt
        Bézier1.Valider()
        RangerEdité(Bézier1)
        EntitésSélectionnées = New Collection
        Voir(Bézier1)
        AfficheInfoBulle("Inverser le sens de la courbe")
        HelpProvider1.SetHelpKeyword(Me, "Modifier sens courbe Bézier")
    End Sub

    Private Sub BarreOutils_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles BarreOutils.ButtonClick
        MenuInitialise()
        ' The toolbar button's position decides the tool, so reordering the buttons changes which
        ' mode each one starts. An index outside 0 to 6 only resets the menus.
        Select Case BarreOutils.Buttons.IndexOf(e.Button)
            Case 0
                Mode = "Point pointage"
                ' All three axis flags start False whenever the point tool is picked.
                ValidX = False
                ValidY = False
                ValidZ = False
                AfficheInfoBulle("Création de point")
                Me.ContextMenu = MenuPoint
                HelpProvider1.SetHelpKeyword(Me, "Bouton Point 3D")
            Case 1
                Mode = "Droite 2 points"
                AfficheInfoBulle("Création de droite")
                Me.ContextMenu = MenuDroite
                HelpProvider1.SetHelpKeyword(Me, "Bouton Droite 3D")
            Case 2
                Mode = "Cercle Axe+Point"
                AfficheInfoBulle("Cercle Axe+Point")
                Me.ContextMenu = MenuCercle
                HelpProvider1.SetHelpKeyword(Me, "Bouton Cercle 3D")
            Case 3
                Mode = "Courbe JaltaRio"
                AfficheInfoBulle("Lieu de points définissant une courbe" & vbCr & _
                "<Return> ou <Entrée> pour valider")
                Me.ContextMenu = MenuCourbe
                HelpProvider1.SetHelpKeyword(Me, "Bouton Courbe (3D)")
            Case 4
                Mode = "Surface JaltaRio"
                ' Construction starts empty each time the surface tool is picked, so curves
                ' gathered for an earlier surface are not carried over.
                Construction = New Collection
                AfficheInfoBulle("Courbes définissant une surface" & vbCr & _
                 "<Return> ou <Entrée> pour valider")
                Me.ContextMenu = MenuSurface
                HelpProvider1.SetHelpKeyword(Me, "Bouton Surface")
            Case 5
                Mode = "Plan (Point & droite)"
                AfficheInfoBulle("Plan perpendiculaire à une direction" & vbCr & _
                 "... et passant par un point")
                Me.ContextMenu = MenuPlan
                HelpProvider1.SetHelpKeyword(Me, "Bouton Plan")
            Case 6
                Mode = "Perspective"
                AfficheInfoBulle("PERSPECTIVE:" & vbCr & "Sélectionner un plan à voir de face")
                Me.ContextMenu = MenuVue
                HelpProvider1.SetHelpKeyword(Me, "Bouton Vue")
        End Select
    End Sub

    Private Sub PlancheDessin(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ' Mode, tooltip and help keyword are cleared first, so no pick tool stays armed while the
        ' drawing sheet opens.
        Mode = ""
        AfficheInfoBulle("")
        HelpProvider1.SetHelpKeyword(Me, "")
        ' The sheet is an MDI child of Fmère. New Double(2, 2) gives a 3 by 3 matrix with indices
        ' 0 to 2.
        FeuilleDessin = New Planche
        FeuilleDessin.MdiParent = Fmère
        FeuilleDessin.Dessin1.Matrice = New Double(2, 2) {}
        Dim type As String = "Plan"
        ' type is handed to Repère together with Dans and tested afterwards. While it reads Plan,
        ' the picked plane supplies the matrix; otherwise the view clicked in does.
        Rep = Repère(type, Où, Près, Nothing, Dans)
        Dim x1, y1 As Byte
        If type = "Plan" Then
            Plan1 = CType(Géométrie(Rep), Plan)
            For y1 = 0 To 2
                For x1 = 0 To 2
                    ' The plane's matrix is copied transposed, so Plan1.Matrice(0, 2) lands in
                    ' Dessin1.Matrice(2, 0). The view branch below copies without transposing.
                    FeuilleDessin.Dessin1.Matrice(y1, x1) = Plan1.Matrice(x1, y1)
                Next
            Next
            FeuilleDessin.Dessin1.Profondeur = Plan1.D
            Perspective(Plan1)
            ' Plan1 is replaced by a fresh Plan once its matrix, depth and perspective have been
            ' used.
            Plan1 = New Plan
        Else
            For y1 = 0 To 2
                For x1 = 0 To 2
                    FeuilleDessin.Dessin1.Matrice(y1, x1) = Vue.Matrice(y1, x1)
                Next
            Next
            FeuilleDessin.Dessin1.Profondeur = Vue.Profondeur
        End If
        FeuilleDessin.Show()
        ' Formatage runs after Show, on the sheet already displayed.
        FeuilleDessin.Formatage()
    End Sub
#Region " Barre de menu Affichage"
    Private Sub QuatreVues_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Activation leaves no pending tool. Dans and Effacés are then rebuilt as 1-based
        ' positions in Géométrie, with each index in exactly one list. For example, with items 1
        ' and 3 visible and item 2 hidden, Dans = [1, 3] and Effacés = [2].
        Mode = ""
        Dans = New Collection
        Effacés = New Collection
        Dim i As Integer
        For i = 1 To Géométrie.Count
            If Géométrie(i).Visible Then
                Dans.Add(i)
            Else
                Effacés.Add(i)
            End If
        Next
    End Sub

    Private Sub QuatreVues_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' Clearing Mode here keeps a tool from staying armed while another window has focus.
        Mode = ""
    End Sub

    Private Sub MnuAffichage_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAffichage.Select
        MenuInitialise()
        ' Entités names every entity kind. Effacer, Rappeler and Supprimer pass it to Repère as
        ' the kinds a pick may match.
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio Surface Bézier Surface JaltaRio Cercle Plan"
        AfficheInfoBulle("")
        HelpProvider1.SetHelpKeyword(Me, "Affichage 3D")
        Me.ContextMenu = Nothing
        If Dans.Count = 0 Then
            MnuAffichageEffacer.Enabled = False
        Else
            MnuAffichageEffacer.Enabled = True
        End If
        ' Rappeler and Supprimer both pick from Effacés, so they are offered only when something
        ' is hidden. An entity must therefore be erased before it can be deleted.
        If Effacés.Count = 0 Then
            MnuAffichageRappeler.Enabled = False
            MnuAffichageSupprimer.Enabled = False
        Else
            MnuAffichageRappeler.Enabled = True
            MnuAffichageSupprimer.Enabled = True
        End If
        If InfoBulle Then
            MnuAffichageInfoBulle.Checked = True
        Else
            MnuAffichageInfoBulle.Checked = False
        End If
        MontrerMenu(sender, MnuAffichage)
    End Sub

    Private Sub MnuAffichageEffacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageEffacer.Click
        Mode = "Effacer"
        HelpProvider1.SetHelpKeyword(Me, "Effacer (affichage 3D)")
        AfficheInfoBulle("EFFACER:" & vbCr & "Sélectionner les éléments à effacer")
        Me.ContextMenu = MenuEffacer
        ' VoirEffacés is False for erasing and True for recalling and deleting, matching the list
        ' each pick searches (Dans or Effacés). A Refresh follows each change.
        VoirEffacés = False
        Refresh()
    End Sub

    Private Sub Effacer()
        Dim type As String = Entités
        Rep = Repère(type, Où, Près, Nothing, Dans)
        ' A type of Rien means the pick matched nothing, and Géométrie is left as it was.
        If type <> "Rien" Then
            Dim oEfface As Object = Géométrie(Rep)
            ' Removing then re-inserting at Rep keeps the entity at its position, so the indices
            ' held in Dans and Effacés still point to the same entities. When Rep was the last
            ' index, Count falls below Rep and the entity is appended, which lands it at Rep
            ' again.
            Géométrie.Remove(Rep)
            ' Visible is set through late binding on Object, so any geometry type with a Visible
            ' member works here.
            oEfface.Visible = False
            If Rep > Géométrie.Count Then
                Géométrie.Add(oEfface)
            Else
                Géométrie.Add(oEfface, , Rep)
            End If
        End If
        Refresh()
        PetitPoucet()
    End Sub

    Private Sub MnuAffichageRappeler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageRappeler.Click
        Mode = "Rappeler"
        HelpProvider1.SetHelpKeyword(Me, "Rappeler (affichage 3D)")
        AfficheInfoBulle("RAPPELER:" & vbCr & "Sélectionner les éléments à rappeler")
        Me.ContextMenu = MenuEffacer
        VoirEffacés = True
        Refresh()
    End Sub

    Private Sub Rappeler()
        Dim Type As String = Entités
        Rep = Repère(Type, Où, Près, Nothing, Effacés)
        If Type <> "Rien" Then
            ' Mirrors Effacer: the pick searches Effacés, and the entity goes back to its own
            ' index with Visible True.
            Dim oRappel As Object = Géométrie(Rep)
            Géométrie.Remove(Rep)
            oRappel.Visible = True
            If Rep > Géométrie.Count Then
                Géométrie.Add(oRappel)
            Else
                Géométrie.Add(oRappel, , Rep)
            End If
        End If
        Refresh()
        PetitPoucet()
    End Sub


    Private Sub MnuAffichageSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageSupprimer.Click
        Mode = "Supprimer"
        HelpProvider1.SetHelpKeyword(Me, "Supprimer (affichage 3D)")
        AfficheInfoBulle("SUPPRIMER:" & vbCr & "Sélectionner les éléments à supprimer")
        Me.ContextMenu = MenuEffacer
        VoirEffacés = True
        Refresh()
    End Sub

    Private Sub Supprimer()
        Dim Type As String = Entités
        Rep = Repère(Type, Où, Près, Nothing, Effacés)
        ' Unlike Effacer and Rappeler, this removes the entity for good, and every later entity
        ' moves down one index. Removing item 2 of 4 shifts items 3 and 4 to positions 2 and 3.
        If Type <> "Rien" Then Géométrie.Remove(Rep)
        Refresh()
        PetitPoucet()
    End Sub
    Private Sub MnuAffichageRecadrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageRecadrer.Click
        ' Only sets the mode and tooltip; no view is moved here.
        Mode = "Recadrer"
        AfficheInfoBulle("RECADRER:" & vbCr & "Positionner le croisement des vues")
        Me.ContextMenu = Nothing
    End Sub

    Private Sub SélectionnerCadre()
        Recadrer()
        ' The crossing follows the pointer until the button is released (VueBougée, VueStopée).
        Mode = "Editer cadrage"
    End Sub
    Private Sub MnuAffichageAutomatique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageAutomatique.Click
        ' Bounds start inverted at plus and minus 10^8, so the first matched coordinate replaces
        ' both. If nothing visible is matched, each maximum stays below its minimum and the extent
        ' test below fails.
        Dim Xm As Double = 10 ^ 8
        Dim Xp As Double = -Xm
        Dim Ym As Double = 10 ^ 8
        Dim Yp As Double = -Ym
        Dim Zm As Double = 10 ^ 8
        Dim Zp As Double = -Zm
        If Géométrie.Count = 0 Then
            MsgBox("L'espace de travail ne peut être calculé car il n'y a pas d'élément géométrique", MsgBoxStyle.Information, "ESPACE DE TRAVAIL")
            Exit Sub
        End If
        Dim i As Integer
        For i = 1 To Géométrie.Count
            If Géométrie(i).Visible Then
                ' Types are matched by their full runtime name, nested in ModuleGéométrie. A type
                ' not listed, such as Plan, adds nothing to the bounds. Renaming the namespace or
                ' the module would stop every case from matching.
                Select Case Géométrie(i).GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Point3D"
                        Dim P As Point3D = CType(Géométrie(i), Point3D)
                        If P.X < Xm Then Xm = P.X
                        If P.X > Xp Then Xp = P.X
                        If P.Y < Ym Then Ym = P.Y
                        If P.Y > Yp Then Yp = P.Y
                        If P.Z < Zm Then Zm = P.Z
                        If P.Z > Zp Then Zp = P.Z
                    Case "Vallevo.ModuleGéométrie+Droite"
                        Dim D As Droite = CType(Géométrie(i), Droite)
                        If D.Origine.X < Xm Then Xm = D.Origine.X
                        If D.Origine.X > Xp Then Xp = D.Origine.X
                        If D.Origine.Y < Ym Then Ym = D.Origine.Y
                        If D.Origine.Y > Yp Then Yp = D.Origine.Y
                        If D.Origine.Z < Zm Then Zm = D.Origine.Z
                        If D.Origine.Z > Zp Then Zp = D.Origine.Z
                        If D.Extrémité.X < Xm Then Xm = D.Extrémité.X
                        If D.Extrémité.X > Xp Then Xp = D.Extrémité.X
                        If D.Extrémité.Y < Ym Then Ym = D.Extrémité.Y
                        If D.Extrémité.Y > Yp Then Yp = D.Extrémité.Y
                        If D.Extrémité.Z < Zm Then Zm = D.Extrémité.Z
                        If D.Extrémité.Z > Zp Then Zp = D.Extrémité.Z
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        Dim C As Cercle = CType(Géométrie(i), Cercle)
                        Dim P As Coordonnées
                        For Each P In C.Points
                            If P.X < Xm Then Xm = P.X
                            If P.X > Xp Then Xp = P.X
                            If P.Y < Ym Then Ym = P.Y
                            If P.Y > Yp Then Yp = P.Y
                            If P.Z < Zm Then Zm = P.Z
                            If P.Z > Zp Then Zp = P.Z
                        Next
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim cb As Bézier = CType(Géométrie(i), Bézier)
                        Dim P As Coordonnées
                        ' The Bézier curve is bounded by its Lieu, not by Réseau.
                        For Each P In cb.Lieu
                            If P.X < Xm Then Xm = P.X
                            If P.X > Xp Then Xp = P.X
                            If P.Y < Ym Then Ym = P.Y
                            If P.Y > Yp Then Yp = P.Y
                            If P.Z < Zm Then Zm = P.Z
                            If P.Z > Zp Then Zp = P.Z
                        Next
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Dim clt As CourbeLT = CType(Géométrie(i), CourbeLT)
                        Dim P As Coordonnées
                        For Each P In clt.Points
                            If P.X < Xm Then Xm = P.X
                            If P.X > Xp Then Xp = P.X
                            If P.Y < Ym Then Ym = P.Y
                            If P.Y > Yp Then Yp = P.Y
                            If P.Z < Zm Then Zm = P.Z
                            If P.Z > Zp Then Zp = P.Z
                        Next
                    Case "Vallevo.ModuleGéométrie+SurfaceBézier"
                        Dim sb As SurfaceBézier = CType(Géométrie(i), SurfaceBézier)
                        Dim P As Coordonnées
                        For Each P In sb.Trame
                            If P.X < Xm Then Xm = P.X
                            If P.X > Xp Then Xp = P.X
                            If P.Y < Ym Then Ym = P.Y
                            If P.Y > Yp Then Yp = P.Y
                            If P.Z < Zm Then Zm = P.Z
                            If P.Z > Zp Then Zp = P.Z
                        Next

                    Case "Vallevo.ModuleGéométrie+Surface"
                        Dim sLT As Surface = CType(Géométrie(i), Surface)
                        Dim P As Coordonnées
                        For Each P In sLT.Trame
                            If P.X < Xm Then Xm = P.X
                            If P.X > Xp Then Xp = P.X
                            If P.Y < Ym Then Ym = P.Y
                            If P.Y > Yp Then Yp = P.Y
                            If P.Z < Zm Then Zm = P.Z
                            If P.Z > Zp Then Zp = P.Z
                        Next
                End Select
            End If
        Next i
        ' A zero extent on any axis gives no workspace, as with points that all lie in the plane z
        ' = 0.
        If Xp - Xm > 0 And Yp - Ym > 0 And Zp - Zm > 0 Then
            ' Each bound moves 10% away from zero. Xm = -50 gives -55, Xm = 20 gives 18, Xp = 100
            ' gives 110, and Xp = -10 gives -9. A bound of exactly 0 has sign 0 and gets no
            ' margin.
            Espace.Xmini = Xm * (1 - 0.1 * Math.Sign(Xm))
            Espace.Xmaxi = Xp * (1 + 0.1 * Math.Sign(Xp))
            Espace.Ymini = Ym * (1 - 0.1 * Math.Sign(Ym))
            Espace.Ymaxi = Yp * (1 + 0.1 * Math.Sign(Yp))
            Espace.Zmini = Zm * (1 - 0.1 * Math.Sign(Zm))
            Espace.Zmaxi = Zp * (1 + 0.1 * Math.Sign(Zp))
            ' Espace is applied through the Initialiser menu handler rather than directly here.
            MnuAffichageInitialiser.PerformClick()
        Else
            MsgBox("Les éléments géométriques de ce projet ne permettent pas de définir l'espace 3D", MsgBoxStyle.Information, "ESPACE 3D")
        End If
    End Sub

    Private Sub Recadrer()
        ' The cursor sets the crossing of the views: VueF top left, VueG top right, VueD bottom
        ' left, VueP bottom right. With the cursor at (400, 300) in client coordinates and
        ' VueF.Top at 30, VueF is 400 by 270, VueD starts at 300 and VueG starts at 400.
        VueF.Width = PointToClient(Cursor.Position).X
        VueF.Height = PointToClient(Cursor.Position).Y - VueF.Top
        VueD.Top = VueF.Top + VueF.Height
        VueD.Width = VueF.Width
        ' The views start under the toolbar (VueF.Top, as Cadrage sets it), so the lower views reach
        ' the bottom.
        VueD.Height = ClientSize.Height - BarreOutils.Height - VueF.Height
        VueG.Left = VueF.Width
        VueG.Width = ClientSize.Width - VueF.Width
        VueG.Height = VueF.Height
        VueP.Top = VueD.Top
        VueP.Left = VueG.Left
        VueP.Width = VueG.Width
        VueP.Height = VueD.Height
        ' VueFocalisée runs only after every view has its new bounds, and Refresh then redraws
        ' them.
        VueFocalisée()
        Refresh()
    End Sub

#End Region

End Class
