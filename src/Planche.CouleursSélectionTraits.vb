' Menu handlers of the drawing form, covering several areas: the colour of edited elements, which
' kinds of element a click may pick, the point tools, line styles, projection of 3D elements onto
' the sheet, and the Affichage menu. Most handlers only set shared form state: Mode, the kind list
' Entités, the help keyword and the tooltip, which Repère and the drawing routines then read. The
' edit handlers work on the element held in a working field such as Texte1, Cote1, Droite1 or
' Bézier1, and store it back with RangerEdité. Changes to the element collection Géométrie are
' followed by PetitPoucet and a Refresh. MenuInitialise clears the working fields and the
' selection between tools.
Partial Public Class Planche
    Inherits System.Windows.Forms.Form
    ' TmL étend les fonctionnalités de la classe Form

#Region " Code généré par le Concepteur Windows Form "

    ' <summary>
    ' Variable nécessaire au concepteur.
    ' </summary>

#End Region

#Region "Procédures évènementielles"

#Region "Couleur"

    ''' <summary>
    ''' Lets the user pick the colour of the text being edited. An empty colour means the text
    ''' inherits, so the dialog opens on CouleurParDéfaut. Choosing the paper colour is refused and
    ''' leaves Texte1 untouched. Any other choice is stored with RangerEdité before the lightness
    ''' warning, so the warning never cancels the change.
    ''' </summary>
    Private Sub MnuTexteCouleur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTexteCouleur.Click
        AfficheInfoBulle("Editer un texte: Couleur")
        HelpProvider1.SetHelpKeyword(Me, "Couleur (Editer un texte)")
        If Texte1.Couleur.Equals(Drawing.Color.Empty) Then ' l'objet est hérité
            ColorDialog1.Color = CouleurParDéfaut ' l'objet "hérite" de la couleur par défaut
        Else
            ColorDialog1.Color = Texte1.Couleur ' on va proposer la couleur actuelle par défaut
        End If
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ColorDialog1.Color.Equals(CouleurPapier) Then
                MsgBox("Il n'est pas judicieux d'utiliser cette couleur" & vbCr & _
                "C'est la couleur du fond", MsgBoxStyle.Information, "ATTENTION")
                Exit Sub
            End If
            Texte1.Couleur = ColorDialog1.Color
            RangerEdité(Texte1)
            ' The three channel complements are summed, and a total under 256 means the colour is
            ' near white. For example, RGB 200,200,200 gives 55+55+55 = 165, which warns, while
            ' 128,128,128 gives 381, which does not. Subtraction and addition evaluate left to
            ' right, so the parentheses do not change the sum.
            If 255 - Texte1.Couleur.R + (255 - Texte1.Couleur.G) + (255 - Texte1.Couleur.B) < 256 Then
                MsgBox("Cette couleur claire n'est pas très adaptée pour un dessin sur fond blanc", _
                MsgBoxStyle.Information, "ATTENTION")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the text colour handler, applied to the dimension Cote1: an inherited colour
    ''' opens on the default, the paper colour is refused, and any other colour is stored and then
    ''' checked for lightness.
    ''' </summary>
    Private Sub MnuCoteCouleur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteCouleur.Click
        AfficheInfoBulle("Editer une cote: Couleur")
        HelpProvider1.SetHelpKeyword(Me, "Couleur (Editer une cote)")
        If Cote1.Couleur.Equals(Drawing.Color.Empty) Then ' l'objet est hérité
            ColorDialog1.Color = CouleurParDéfaut
        Else
            ColorDialog1.Color = Cote1.Couleur
        End If
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ColorDialog1.Color.Equals(CouleurPapier) Then
                MsgBox("Il n'est pas judicieux d'utiliser cette couleur" & vbCr & _
                "C'est la couleur du fond", MsgBoxStyle.Information, "ATTENTION")
                Exit Sub
            End If
            Cote1.Couleur = ColorDialog1.Color
            RangerEdité(Cote1)
            If 255 - Cote1.Couleur.R + (255 - Cote1.Couleur.G) + (255 - Cote1.Couleur.B) < 256 Then
                MsgBox("Cette couleur claire n'est pas très adaptée pour un dessin sur fond blanc", _
                MsgBoxStyle.Information, "ATTENTION")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The colour of the line, circle, MiCô curve or Bézier curve being edited (Droite1, Cercle1,
    ''' CourbeLT1 or Bézier1, after the modification menu the item belongs to), as for dimensions;
    ''' the element is stored back at its place Iédit.
    ''' </summary>
    Private Sub MnuModifCouleur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModifDroiteCouleur.Click, MnuModifCercleCouleur.Click, MnuModifMicoCouleur.Click, MnuModifBézierCouleur.Click
        ' Edité is typed Object so that Couleur is reached by late binding on whichever of the
        ' four element types the sender selects. This requires Option Strict to be off.
        Dim Edité As Object
        If sender Is MnuModifDroiteCouleur Then
            Edité = Droite1
        ElseIf sender Is MnuModifCercleCouleur Then
            Edité = Cercle1
        ElseIf sender Is MnuModifMicoCouleur Then
            Edité = CourbeLT1
        Else
            Edité = Bézier1
        End If
        AfficheInfoBulle("Modifier la couleur")
        HelpProvider1.SetHelpKeyword(Me, "Couleur (modifier un élément en 2D)")
        If Edité.Couleur.Equals(Drawing.Color.Empty) Then ' l'objet est hérité
            ColorDialog1.Color = CouleurParDéfaut
        Else
            ColorDialog1.Color = Edité.Couleur
        End If
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If ColorDialog1.Color.Equals(CouleurPapier) Then
                MsgBox("Il n'est pas judicieux d'utiliser cette couleur" & vbCr & _
                "C'est la couleur du fond", MsgBoxStyle.Information, "ATTENTION")
                Exit Sub
            End If
            Edité.Couleur = ColorDialog1.Color
            ' The changed element is written back into the same working field it was read from.
            ' The field then holds the new colour before RangerEdité stores it at its place.
            If sender Is MnuModifDroiteCouleur Then
                Droite1 = Edité
            ElseIf sender Is MnuModifCercleCouleur Then
                Cercle1 = Edité
            ElseIf sender Is MnuModifMicoCouleur Then
                CourbeLT1 = Edité
            Else
                Bézier1 = Edité
            End If
            RangerEdité(Edité)
            ' The selection is emptied first, so after Voir this edited element is the only one
            ' selected.
            EntitésSélectionnées = New Collection
            Voir(Edité)
            If 255 - Edité.Couleur.R + (255 - Edité.Couleur.G) + (255 - Edité.Couleur.B) < 256 Then
                MsgBox("Cette couleur claire n'est pas très adaptée pour un dessin sur fond blanc", _
                MsgBoxStyle.Information, "ATTENTION")
            End If
        End If
    End Sub

#End Region

#Region "Sélectionner:"

    ''' <summary>
    ''' Entités is a space-separated list of kind names that limits what the next pick can catch. By
    ''' default it holds every kind, and modes that are not listed below, such as Effacer, keep that
    ''' full list.
    ''' </summary>
    Private Sub MnuSélectionnerTousTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerTousTypes.Click
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio  Cercle Cote Texte Zone Symbole"
        ' Style, cut and join tools take only lines, curves and circles. Import, copy and the
        ' figure tools also take points. Déplacer adds zones and symbols as well. No mode in this
        ' list allows texts or dimensions.
        Select Case Mode
            Case "Importer: Projection 3D > 2D"
                Entités = "Point Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Trait : Fort"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Trait : Pointillé"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Trait : Mixte"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Trait : Fin"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Segmenter"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Limiter"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Raccorder"
                Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Copier"
                Entités = " Point Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Déplacer"
                Entités = "Point Droite Courbe de Bézier Courbe JaltaRio Cercle Zone Symbole"
            Case "Assembler une figure"
                Entités = " Point Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Eclater une figure"
                Entités = " Point Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Modifier une figure"
                Entités = " Point Droite Courbe de Bézier Courbe JaltaRio  Cercle"
            Case "Ajouter/Supprimer"
                Entités = " Point Droite Courbe de Bézier Courbe JaltaRio  Cercle"
        End Select
        AfficheInfoBulle(Mode & vbCr & "Sélectionner tout type d'élément valide")
    End Sub

    ''' <summary>
    ''' Each of these handlers narrows the pick to one kind while keeping the current Mode. The
    ''' tooltip adds "(sélectif)" so the user can tell the filter is on.
    ''' </summary>
    Private Sub MnuSélectionnerPoints_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerPoints.Click
        Entités = "Point"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "sélectionner parmi les points")
    End Sub

    Private Sub MnuSélectionnerDroites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerDroites.Click
        Entités = "Droite"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les droites")
    End Sub

    Private Sub MnuSélectionnerCercles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerCercles.Click
        Entités = "Cercle"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les cercles")
    End Sub

    Private Sub MnuSélectionnerCourbes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerCourbes.Click
        ' Both curve kinds are allowed together, so the single "courbes" item matches Bézier and
        ' MiCô curves alike.
        Entités = "Courbe de Bézier Courbe JaltaRio"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les courbes")
    End Sub

    Private Sub MnuSélectionnerCotes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerCotes.Click
        Entités = "Cote"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les cotes")
    End Sub

    Private Sub MnuSélectionnerTextes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerTextes.Click
        Entités = "Texte"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les textes")
    End Sub

    Private Sub MnuSélectionnerZone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerZone.Click
        Entités = "Zone"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les zones")
    End Sub

    Private Sub MnuSélectionnerSymbole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSélectionnerSymbole.Click
        Entités = "Symbole"
        AfficheInfoBulle(Mode & " (sélectif)" & vbCr & "Sélectionner parmi les symboles")
    End Sub

#End Region

#Region "Points"

    ''' <summary>
    ''' Shows Texte as the tooltip on the drawing's PictureBox. When the InfoBulle option is off,
    ''' all tooltips are removed instead, so no tip from an earlier mode stays visible.
    ''' </summary>
    Private Sub AfficheInfoBulle(ByVal Texte As String)
        If InfoBulle Then
            ToolTip1.SetToolTip(Dessin1.PictureBox1, Texte)
        Else
            ToolTip1.RemoveAll()
        End If
    End Sub

    ''' <summary>
    ''' Adds the element to the selection, which Dessin draws in red, and redraws. The selection is
    ''' not emptied first: callers that want only this element shown reset EntitésSélectionnées.
    ''' </summary>
    Sub Voir(ByVal Entité As Object)
        EntitésSélectionnées.Add(Entité)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Moves the view's centring by the offset H, V, but only when Defpoint succeeds. The offset is
    ''' scaled by the drawing scale, added horizontally and subtracted vertically. H0 and V0 are
    ''' then derived from the new centring, so CentrageH 10 with EchEcran 2 and Zoom 1.5 gives H0 =
    ''' 30. Encadrement and Refresh then redraw with the new origin.
    ''' </summary>
    Private Sub Origine(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Defpoint(X, Y, Z, H, V) Then
            Dessin1.CentrageH += H * Dessin1.EchDessin
            Dessin1.CentrageV -= V * Dessin1.EchDessin
            Dessin1.H0 = Dessin1.CentrageH * Dessin1.EchEcran * Dessin1.Zoom
            Dessin1.V0 = Dessin1.CentrageV * Dessin1.EchEcran * Dessin1.Zoom
            Dessin1.Encadrement()
            Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Only sets the mode. The point itself is placed by a later click in the view, and the tooltip
    ''' tells the user that Shift switches to typed coordinates.
    ''' </summary>
    Private Sub MnuPointPointage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointPointage.Click
        Mode = "Point: Pointage"
        HelpProvider1.SetHelpKeyword(Me, "Point pointage (2D)")
        AfficheInfoBulle("Pointer dans la vue" & vbCr & "SHIFT = numérique")
    End Sub

    Private Sub MnuCréationPointCoordonnées_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCréationPointCoordonnées.Click
        Mode = "Point: Coordonnées"
        HelpProvider1.SetHelpKeyword(Me, "Point coordonnées numériques (2D)")
        ' Opens the coordinate editor at once, starting at 0, 0, instead of waiting for a click.
        PointCoordonnées(0, 0, 0, 0, 0)
        AfficheInfoBulle("Pointer dans la vue")
    End Sub

    ''' <summary>
    ''' A point typed in sheet coordinates, the EditeurHV opening on H and V (the clicked place, or
    ''' 0, 0 from the menu), as Defpoint does with Shift. OK adds the point at the sheet's depth;
    ''' Cancel adds nothing.
    ''' </summary>
    Private Sub PointCoordonnées(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' K is filled only when SaisieHV returns True, so a cancelled dialog never reaches the
        ' Add.
        Dim K As Coordonnées
        If SaisieHV("Coordonnées horizontale et verticale", "Position du point", H, V, K) Then
            Géométrie.Add(New Point3D(K))
            ' PetitPoucet follows each change to Géométrie here, as it does in the style and
            ' import tools.
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A position typed in sheet coordinates: the EditeurHV, titled Titre with the help keyword
    ''' Aide, opens on (H, V) in the sheet's scale, matrix and depth. OK gives in Pt the typed point
    ''' at the sheet's depth, taken back out of the sheet's frame, and returns True; Cancel returns
    ''' False and leaves Pt.
    ''' </summary>
    Private Function SaisieHV(ByVal Aide As String, ByVal Titre As String, ByVal H As Double, ByVal V As Double, ByRef Pt As Coordonnées) As Boolean
        Dim Ef As New EditeurHV
        Ef.Aide(Aide)
        Ef.Text = Titre
        Ef.PositionHorizontale = H
        Ef.PositionVerticale = V
        Ef.Echelle = Dessin1.EchDessin
        Ef.Matrice = Dessin1.Matrice
        Ef.Profondeur = Dessin1.Profondeur
        ' When the dialog is cancelled, the function's return variable keeps its default of False
        ' and Pt is not assigned.
        If Ef.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Pt = New Coordonnées(Ef.PositionHorizontale, Ef.PositionVerticale, Dessin1.Profondeur)
            Pt = ModuleGéométrie.Replace(Pt, Dessin1.Matrice, Nothing)
            SaisieHV = True
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so the editor is disposed
        ' explicitly on both the OK and Cancel paths.
        Ef.Dispose()
    End Function

    Private Sub MnuPointMilieu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointMilieu.Click
        Mode = "Point: Milieu"
        HelpProvider1.SetHelpKeyword(Me, "Point milieu (2D)")
        AfficheInfoBulle("Point milieu :" & vbCr & "sélectionner un segment de droite")
    End Sub

    Private Sub MnuPointCentre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointCentre.Click
        Mode = "Point: Centre"
        HelpProvider1.SetHelpKeyword(Me, "Point de centre d' un cercle (2D)")
        AfficheInfoBulle("Point de centre :" & vbCr & "Sélectionner un cercle")
    End Sub

    Private Sub MnuPointExtrémité_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointExtrémité.Click
        Mode = "Point: Extrémité"
        HelpProvider1.SetHelpKeyword(Me, "Point extrémité (2D)")
        AfficheInfoBulle("Point d' extrémité :" & vbCr & "Sélectionner une droite, un arc ou une courbe ")
    End Sub

    ''' <summary>
    ''' This tool needs two picks, first the point and then the element it is projected onto, which
    ''' the tooltip spells out.
    ''' </summary>
    Private Sub MnuPointProjection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointProjection.Click
        Mode = "Point: Projection"
        HelpProvider1.SetHelpKeyword(Me, "Point projeté")
        AfficheInfoBulle("Point projeté : Sélectionner un point, " & vbCr & "et l'élément sur lequel on souhaite le projeter ")
    End Sub

#End Region

#Region "Trait 2D"

    ''' <summary>
    ''' Gives the element picked near Où a continuous line with the thick width. A Visual Basic
    ''' Collection has no item setter, so the changed copy Temp replaces the entry: it is removed
    ''' and re-added before position Rep, which keeps its index. A "Point" result leaves without a
    ''' redraw, because points carry no line style.
    ''' </summary>
    Private Sub TraitFort()
        Dim Choix As String = Entités
        Rep = Repère(Choix, Où, Près, Nothing, Dans)
        Select Case Choix
            Case Is = "Point"
                Exit Sub
            Case Is = "Rien" ' n'arrive pas en théorie
            Case Else
                Dim Temp As Object = Géométrie.Item(Rep)
                Temp.Style = StyleContinu
                Temp.Largeur = EpaisseurTraitFort
                Géométrie.Remove(Rep)
                Géométrie.Add(Temp, , Rep)
                PetitPoucet()
        End Select
        Refresh()
    End Sub

    ''' <summary>
    ''' Same replacement as TraitFort, with the dotted style and the medium width.
    ''' </summary>
    Private Sub TraitPointillé()
        Dim Choix As String = Entités
        Rep = Repère(Choix, Où, Près, Nothing, Dans)
        Select Case Choix
            Case Is = "Point"
                Exit Sub
            Case Is = "Rien" ' n'arrive pas en théorie
            Case Else
                Dim Temp As Object = Géométrie.Item(Rep)
                Temp.Style = StylePointillé
                Temp.Largeur = EpaisseurTraitMoyen
                Géométrie.Remove(Rep)
                Géométrie.Add(Temp, , Rep)
                PetitPoucet()
        End Select
        Refresh()
    End Sub

    ''' <summary>
    ''' Same replacement as TraitFort, with the dash-dot style and the fine width.
    ''' </summary>
    Private Sub TraitMixte()
        Dim Choix As String = Entités
        Rep = Repère(Choix, Où, Près, Nothing, Dans)
        Select Case Choix
            Case Is = "Point"
                Exit Sub
            Case Is = "Rien" ' n'arrive pas en théorie
            Case Else
                Dim Temp As Object = Géométrie.Item(Rep)
                Temp.Style = StyleMixte
                Temp.Largeur = EpaisseurTraitFin
                Géométrie.Remove(Rep)
                Géométrie.Add(Temp, , Rep)
                PetitPoucet()
        End Select
        Refresh()
    End Sub

    ''' <summary>
    ''' Same replacement as TraitFort, with a continuous style and a fixed width of 1 rather than a
    ''' named width.
    ''' </summary>
    Private Sub TraitFin()
        Dim Choix As String = Entités
        Rep = Repère(Choix, Où, Près, Nothing, Dans)
        Select Case Choix
            Case Is = "Point"
                Exit Sub
            Case Is = "Rien" ' n'arrive pas en théorie
            Case Else
                Dim Temp As Object = Géométrie.Item(Rep)
                Temp.Style = StyleContinu
                Temp.Largeur = 1
                Géométrie.Remove(Rep)
                Géométrie.Add(Temp, , Rep)
                PetitPoucet()
        End Select
        Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Projects the picked 3D element onto the sheet, picking with Hors where the 2D tools pass
    ''' Dans. When the element belongs to a figure (Lien &gt; 0), every element with the same link
    ''' is projected into one new figure, so the group stays together. A lone element is projected
    ''' with figure 0. The type is matched by its full name, where "+" marks a type nested in
    ''' ModuleGéométrie, so renaming the namespace or the module stops every case from matching.
    ''' Types not listed are ignored.
    ''' </summary>
    Private Sub Importer3D()
        Dim P3D As Point3D, FigC As Object, D As Droite, Di As Object
        Dim C As Cercle, Ci As Object, Cb As CourbeLT, Cbi As Object, Cp As Bézier, Cpi As Object
        Dim Choix As String = Entités
        Rep = Repère(Choix, Où, Près, Nothing, Hors)
        If Choix = "Rien" Then Exit Sub
        Select Case Géométrie.Item(Rep).GetType().ToString
            Case Is = "Vallevo.ModuleGéométrie+Point3D"
                P3D = Géométrie.Item(Rep)
                ' LienFigure is compared against the picked point's Lien, so every member of that
                ' figure is projected, whatever its type.
                If P3D.Lien > 0 Then ' attention demi-transparents
                    FigureCourante = NouvelleFigure(Géométrie)
                    For Each FigC In Géométrie
                        If LienFigure(FigC) = P3D.Lien Then
                            Projeter(FigC, FigureCourante)
                        End If
                    Next
                Else
                    Projeter(Géométrie.Item(Rep), 0)
                End If
            Case Is = "Vallevo.ModuleGéométrie+Droite"
                D = Géométrie.Item(Rep)
                If D.Lien > 0 Then ' attention demi-transparents
                    FigureCourante = NouvelleFigure(Géométrie)
                    For Each Di In Géométrie
                        If LienFigure(Di) = D.Lien Then
                            Projeter(Di, FigureCourante)
                        End If
                    Next
                Else
                    Projeter(Géométrie.Item(Rep), 0)
                End If
            Case Is = "Vallevo.ModuleGéométrie+Cercle"
                C = Géométrie.Item(Rep)
                If C.Lien > 0 Then ' attention demi-transparents
                    FigureCourante = NouvelleFigure(Géométrie)
                    For Each Ci In Géométrie
                        If LienFigure(Ci) = C.Lien Then
                            Projeter(Ci, FigureCourante)
                        End If
                    Next
                Else
                    Projeter(Géométrie.Item(Rep), 0)
                End If
            Case Is = "Vallevo.ModuleGéométrie+CourbeLT"
                Cb = Géométrie.Item(Rep)
                If Cb.Lien > 0 Then ' attention demi-transparents
                    FigureCourante = NouvelleFigure(Géométrie)
                    For Each Cbi In Géométrie
                        If LienFigure(Cbi) = Cb.Lien Then
                            Projeter(Cbi, FigureCourante)
                        End If
                    Next
                Else
                    Projeter(Géométrie.Item(Rep), 0)
                End If
            Case Is = "Vallevo.ModuleGéométrie+Bézier"
                Cp = Géométrie.Item(Rep)
                If Cp.Lien > 0 Then ' attention demi-transparents
                    FigureCourante = NouvelleFigure(Géométrie)
                    For Each Cpi In Géométrie
                        If LienFigure(Cpi) = Cp.Lien Then
                            Projeter(Cpi, FigureCourante)
                        End If
                    Next
                Else
                    Projeter(Géométrie.Item(Rep), 0)
                End If
        End Select
        Refresh()
        PetitPoucet()
    End Sub

    ''' <summary>
    ''' Adds to Géométrie the orthogonal projection of a 3D element onto the sheet's plane, linked to
    ''' Figure (0 for none) and visible. The element is taken into the view frame (Monter by
    ''' Dessin1.Matrice), its points are put at the sheet's depth Profondeur (a tangent, being a
    ''' direction, loses its depth component), and it is taken back (Démonter). A circle whose plane
    ''' is not the sheet's is seen as an ellipse, so it becomes a CourbeLT through its projected
    ''' points. Other kinds are not projected.
    ''' </summary>
    Private Sub Projeter(ByVal Elément As Object, ByVal Figure As Long)
        ' The view matrix and depth are read once, so every point of one element is projected with
        ' the same frame.
        Dim M(,) As Double = Dessin1.Matrice
        Dim Prof As Double = Dessin1.Profondeur
        Dim P As Coordonnées
        Select Case Elément.GetType.ToString
            Case "Vallevo.ModuleGéométrie+Point3D"
                Dim Pt As Point3D = Monter(Elément, M)
                Pt.Z = Prof
                Pt = Démonter(Pt, M)
                Pt.Lien = Figure
                Pt.Visible = True
                Géométrie.Add(Pt)
            Case "Vallevo.ModuleGéométrie+Droite"
                Dim Drt As Droite = Monter(Elément, M)
                Drt.Pt0.Z = Prof
                Drt.Pt1.Z = Prof
                Drt = Démonter(Drt, M)
                Drt.Lien = Figure
                Drt.Visible = True
                Géométrie.Add(Drt)
            Case "Vallevo.ModuleGéométrie+Cercle"
                Dim Crc As Cercle = Monter(Elément, M)
                ' Row 2 of the circle's matrix in the view frame is its normal; along the depth
                ' axis the circle is parallel to the sheet and stays a circle.
                If Math.Abs(Math.Abs(Crc.Matrice(2, 2)) - 1) <= 0.000001 Then
                    Crc.Vecteur.Z = Prof
                    Crc = Démonter(Crc, M)
                    Crc.Lien = Figure
                    Crc.Visible = True
                    Géométrie.Add(Crc)
                Else
                    ' The circle's points are set to the sheet depth in the view frame and taken
                    ' back with Replace, becoming the control points of a CourbeLT. The circle's
                    ' colour, style and width are copied onto this curve.
                    Dim Lieu As New Collection
                    For Each P In Crc.Points
                        P.Z = Prof
                        Lieu.Add(Replace(P, M))
                    Next
                    Dim Ovale As New CourbeLT(Lieu)
                    Ovale.Couleur = Crc.Couleur
                    Ovale.Style = Crc.Style
                    Ovale.Largeur = Crc.Largeur
                    Ovale.Lien = Figure
                    Ovale.Visible = True
                    Géométrie.Add(Ovale)
                End If
            Case "Vallevo.ModuleGéométrie+CourbeLT"
                Dim Crb As CourbeLT = Monter(Elément, M)
                ' In Visual Basic .NET, As New in a declaration list creates a separate collection
                ' for each of the three variables.
                Dim Lieu, Tg0, Tg1 As New Collection
                For Each P In Crb.Lieu
                    P.Z = Prof
                    Lieu.Add(P)
                Next
                For Each P In Crb.Tangentes0
                    P.Z = 0
                    Tg0.Add(P)
                Next
                For Each P In Crb.Tangentes1
                    P.Z = 0
                    Tg1.Add(P)
                Next
                Crb.Lieu = Lieu
                Crb.Tangentes0 = Tg0
                Crb.Tangentes1 = Tg1
                Crb = Démonter(Crb, M)
                ' Valider runs only after the new point and tangent collections are assigned and
                ' the curve is taken back from the view frame.
                Crb.Valider()
                Crb.Lien = Figure
                Crb.Visible = True
                Géométrie.Add(Crb)
            Case "Vallevo.ModuleGéométrie+Bézier"
                Dim Bzr As Bézier = Monter(Elément, M)
                Dim Réseau As New Collection
                For Each P In Bzr.Réseau
                    P.Z = Prof
                    Réseau.Add(P)
                Next
                Bzr.Réseau = Réseau
                Bzr = Démonter(Bzr, M)
                ' As for the MiCô curve, Valider follows the replacement of the control net and
                ' the return to the sheet's frame.
                Bzr.Valider()
                Bzr.Lien = Figure
                Bzr.Visible = True
                Géométrie.Add(Bzr)
        End Select
    End Sub

#End Region

#Region ":  Affichage"

    ''' <summary>
    ''' Opening Affichage first resets the tool state and drops the context menu. It then enables
    ''' each item only when it has something to act on: Effacer needs elements in Dessin1.Dans,
    ''' while Rappeler and Supprimer need erased elements. The check marks are copied from the
    ''' current option flags.
    ''' </summary>
    Private Sub MnuAffichage_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAffichage.Select
        HelpProvider1.SetHelpKeyword(Me, "Affichage (dessin 2D)")
        MenuInitialise() ' sub-procédure locale infra
        ContextMenu = Nothing
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio Cercle Cote Texte Zone Symbole"
        ' ListeEffacés must run before Effacés.Count is read, since the two items below are
        ' enabled from that count.
        ListeEffacés() 'pas de figure pour le moment d'impression
        If Dessin1.Dans.Count = 0 Then
            MnuAffichageEffacer.Enabled = False
        Else
            MnuAffichageEffacer.Enabled = True
        End If
        If Effacés.Count = 0 Then
            MnuAffichageRappeler.Enabled = False
            MnuAffichageSupprimer.Enabled = False
        Else
            MnuAffichageRappeler.Enabled = True
            MnuAffichageSupprimer.Enabled = True
        End If
        If VoirEffacés Then
            MnuAffichageEffacés.Checked = True
        Else
            MnuAffichageEffacés.Checked = False
        End If
        If Voir3D Then
            MnuAffichage3D.Checked = True
        Else
            MnuAffichage3D.Checked = False
        End If
        If InfoBulle Then
            MnuAffichageInfoBulle.Checked = True
        Else
            MnuAffichageInfoBulle.Checked = False
        End If
        If Dessin1.VoirBordure Then
            MnuAffichageCartouche.Checked = True
        Else
            MnuAffichageCartouche.Checked = False
        End If
        If Dessin1.CadrillageActif Then
            MnuAffichageCadrillage.Checked = True
        Else
            MnuAffichageCadrillage.Checked = False
        End If
        MontrerMenu(sender, MnuAffichage)
    End Sub

    ''' <summary>
    ''' Resets the tool state before a new tool starts: the picks kept between clicks (Sauf, Point1
    ''' to Point3, Droite1, Cercle1, D1 to D3), the outline being collected (Contour), the selection,
    ''' and the curves, which start empty for the curve tools. Work still in progress is dropped;
    ''' Enter (Planche_KeyDown) is the way to keep it. A reset element has Visible = False, which
    ''' the multi-click tools can read as "not picked yet".
    ''' </summary>
    Private Sub MenuInitialise()
        ' Every working pick is replaced by a new empty object rather than cleared in place, so a
        ' tool that starts next finds nothing carried over. Refresh redraws without the old
        ' selection.
        EntitésSélectionnées = New Collection
        Sauf = New Collection
        Contour = New Collection
        Iédit = 0
        Point1 = New Point3D
        Point2 = New Point3D
        Point3 = New Point3D
        Droite1 = New Droite
        Cercle1 = New Cercle
        D1 = New Droite
        D2 = New Droite
        D3 = New Droite
        Bézier1 = New Bézier(0, 1)
        CourbeLT1 = New CourbeLT(New Collection)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Enters erase mode with MenuSélectionner as the context menu for choosing kinds. Showing
    ''' erased elements is switched off, and the view is redrawn only when it had been on.
    ''' </summary>
    Private Sub MnuAffichageEffacer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAffichageEffacer.Click
        Mode = "Effacer"
        ContextMenu = MenuSélectionner
        If VoirEffacés Then
            VoirEffacés = False
            Refresh()
        End If
        AfficheInfoBulle("Sélectionner l'élément à effacer")
        HelpProvider1.SetHelpKeyword(Me, "Effacer (dessin 2D)")
    End Sub

#End Region


End Class
