' Routes each click on the drawing surface Dessin1 to the construction, editing, styling or figure
' routine chosen by the current Mode string. Before dispatch the handler copies Dessin1's Dans,
' Hors and Matrice into form fields and stores the clicked point in Où and Pclick, so the called
' routines read this click from shared form state as well as from their parameters. Some branches
' change Mode themselves, so the next click carries on a multi-step action. A wait cursor is shown
' while the chosen routine runs.
Imports ModuleGéométrie
Partial Public Class Planche
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' X, Y and Z build the picked point; H and V are passed only to routines that take them, and
    ''' the text, dimension and symbol branches use H and V alone.
    ''' </summary>
    Private Sub Dessin1_Cliqué(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double) Handles Dessin1.Cliqué

        ' These copies are taken before any routine runs, so every branch sees Dessin1's state as
        ' it was for this click.
        Dans = Dessin1.Dans
        Hors = Dessin1.Hors
        ' The clicked point, for the picks (Repère) of every tool, seen through this sheet.
        Où = New Coordonnées(X, Y, Z) : Pclick = Où : MatriceVisée = Dessin1.Matrice
        ' The cursor is set here and restored after End Select, so it spans the whole routine call
        ' whatever branch is taken.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Mode is matched as an exact string; a value with no Case here leaves the click with no
        ' effect beyond the cursor change.
        Select Case Mode
            Case "Point: Pointage"
                PointPointage(X, Y, Z, H, V)

            Case "Point: Coordonnées"
                PointCoordonnées(X, Y, Z, H, V)

            Case "Point: Milieu"
                PointMilieu()

            Case "Point: Centre"
                PointCentre()

            Case "Point: Extrémité"
                PointExtrémité()

            Case "Point: Projection"
                PointProjeté()

            Case "Lieu de courbe"
                LieuDeCourbe()

            Case "Droite: 2 points"
                Droite2Points(X, Y, Z, H, V)

            Case "Droite verticale"
                DroiteVerticale(X, Y, Z, H, V)

            Case "Droite horizontale"
                DroiteHorizontale(X, Y, Z, H, V)

            Case "Droite oblique"
                DroiteOblique(X, Y, Z, H, V)

            Case "Droite parallèle"
                DroiteParallèle(X, Y, Z, H, V)

            Case "Droite perpendiculaire"
                DroitePerpendiculaire(X, Y, Z, H, V)

            Case "Droite bissectrice"
                DroiteBissectrice()

            Case "Droite médiatrice"
                DroiteMédiatrice()

            Case "Droite tangente"
                DroiteTangente(X, Y, Z, H, V)

            Case "Cercle Centre+Point"
                CercleCentrePoint(X, Y, Z, H, V)

            Case "Cercle Centre+Rayon"
                CercleCentreRayon(X, Y, Z, H, V)

            Case "Cercle Concentrique"
                CercleConcentrique(X, Y, Z, H, V)

            Case "Cercle 3 points"
                Cercle3points(X, Y, Z, H, V)

            Case "Cercle tangent 3 Droites"
                ' This branch ignores the click coordinates and works only on the lines held in
                ' the fields D1, D2 and D3.
                Cercle3droites(D1, D2, D3)

            Case "Cercle tangent"
                CercleTangent2(X, Y, Z, H, V)

            Case "Courbe de Bézier"
                CourbeBézierRéseau(X, Y, Z, H, V)

            Case "Courbe JaltaRio"
                CourbeMiCôLieu(X, Y, Z, H, V)

            Case "Courbe parallèle"
                CourbeParallèle(X, Y, Z, H, V)

            Case "Cote"
                Cotation(X, Y, Z, H, V)

            Case "Texte"
                Ecriture(X, Y, Z, H, V)

            Case "Effacer"
                Effacer()

            Case "Rappeler"
                Rappeler()

            Case "Supprimer"
                Supprimer()

            Case "Origine Vue"
                Origine(X, Y, Z, H, V)

            Case "Trait : Fort"
                TraitFort()

            Case "Trait : Pointillé"
                TraitPointillé()

            Case "Trait : Mixte"
                TraitMixte()

            Case "Trait : Fin"
                TraitFin()

            Case "Traits de couleur"
                TraitCouleur()

            Case "Importer: Projection 3D > 2D"
                Importer3D()

            Case "Déplacer"
                Déplacer()

            Case "Déplacement Translation"
                DéplacementTranslation(X, Y, Z, H, V)

            Case "Déplacement Rotation"
                DéplacementRotation(X, Y, Z, H, V)

            Case "Déplacement Symétrie"
                DéplacementSymétrie()

            Case "Déplacement Homothétie"
                DéplacementHomothétie(X, Y, Z, H, V)

            Case "Segmenter"
                Segmenter(X, Y, Z, H, V)

            Case "Limiter"
                Limiter(X, Y, Z, H, V)

            Case "Raccorder"
                Raccorder(X, Y, Z, H, V)

            Case "Editer"
                Editer()

            Case "Editer Droite"
                EditerDroite(X, Y, Z, H, V)

            Case "Editer Origine Droite"
                EditerOrigineDroite(X, Y, Z, H, V)

            Case "Editer Extrémité Droite"
                EditerExtrémitéDroite(X, Y, Z, H, V)

            Case "Editer Cercle"
                EditerCercle()

            Case "Editer centre"
                EditerCentre(X, Y, Z, H, V)

            Case "Editer Origine Cercle"
                EditerOrigineCercle(X, Y, Z, H, V)

            Case "Editer Extrémité Cercle"
                EditerExtrémitéCercle(X, Y, Z, H, V)

            Case "Editer Courbe JaltaRio"
                EditerCourbeJaltaRio()

            Case "Remplacer Point Courbe JaltaRio"
                RemplacerPointCourbeMiCo(X, Y, Z, H, V)

            Case "Editer Courbe Bézier"
                EditerCourbeBézier()

            Case "Remplacer Point Courbe Bézier"
                RemplacerPointCourbeBézier(X, Y, Z, H, V)

            Case "Editer texte"
                ' Mode is switched after the replacement; since no Case here matches the new
                ' value, further clicks do nothing in this handler until Mode changes again.
                ReplaceTexte(H, V)
                Mode = "Glisser/déposer un texte"

            Case "Editer cote"
                ReplaceCote(H, V)
                Mode = "Glisser/déposer une cote"

            Case "Copier"
                Copier()

            ' Hatching, centre of gravity and zone all call Contourer with no argument, so any
            ' difference between them can only come from Mode, which still holds the chosen value
            ' when Contourer runs.
            Case "Hachures"
                Contourer()

            Case "Centre de gravité"
                Contourer()

            Case "Zone"
                Contourer()

            Case "Symbole"
                Symboliser(H, V)

            Case "Assembler une figure"
                AssemblerFigure()

            Case "Eclater une figure"
                ' The selection is emptied before the figure is picked, so earlier selections do
                ' not carry over into the one that is exploded.
                EntitésSélectionnées = New Collection
                If SélectionnerFigure() Then EclaterFigure(FigureCourante)

            Case "Figure à Modifier"
                ' Mode advances only if a figure was selected, but the refresh and the rebuild of
                ' GéométrieNouvelle below run either way.
                If SélectionnerFigure() Then Mode = "Ajouter/Supprimer"
                Me.Refresh()
                ' GéométrieNouvelle becomes a new Collection holding the same items as Géométrie,
                ' so the next step can add or remove entries without changing Géométrie's own
                ' collection.
                GéométrieNouvelle = New Collection
                For Each Élément In Géométrie
                    GéométrieNouvelle.Add(Élément)
                Next

            Case "Ajouter/Supprimer"
                AjouterSupprimerFigure()

            Case "Figure à fusionner"
                ' Same two-step pattern as "Figure à Modifier": select a figure, move Mode on to
                ' the merge step, and start GéométrieNouvelle from the items of Géométrie, here
                ' without a refresh.
                If SélectionnerFigure() Then Mode = "Fusionner figures"
                GéométrieNouvelle = New Collection
                For Each Élément In Géométrie
                    GéométrieNouvelle.Add(Élément)
                Next

            Case "Fusionner figures"
                FusionnerFigures()

        End Select
        ' Restored only after the routine returns, so the wait cursor stays up for the whole call.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub


End Class
