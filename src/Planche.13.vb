Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region "Code généré par le Concepteur Windows Form "

#End Region

    Private Sub Déplacer()
        ' A transformation must be defined before anything is moved.
        If Déplacement1.Nom = "" Then
            MsgBox("Pas de déplacement défini", MsgBoxStyle.Information, "ATTENTION")
            Exit Sub
        End If
        Dim Cherchées As String = Entités
        ' Cherchées is handed to Repère and tested afterwards. "Rien" means no entity was found
        ' near the click.
        Rep = Repère(Cherchées, Où, Près, Nothing, Dans)
        Dim EntitéTransformée As Object
        Dim I As Integer
        If Cherchées = "Rien" Then
            Dessin1.Refresh()
            If IZoneCliquée = Nothing Then Exit Sub
            ' The clicked zone is used only when the current selection list contains "Zone" and
            ' the zone is visible.
            If InStr(Entités, "Zone") And Géométrie(IZoneCliquée).Visible = True Then
                Cherchées = "Zone"
                Rep = IZoneCliquée
                EntitéTransformée = Géométrie(Rep)
                Transformer(EntitéTransformée, Déplacement1)
                If Copie = True Then
                    Géométrie.Add(EntitéTransformée)
                Else
                    ' Removing and re-adding before the same index keeps the element at position
                    ' Rep, so other indexes into Géométrie stay valid.
                    Géométrie.Remove(Rep)
                    Géométrie.Add(EntitéTransformée, , Rep)
                End If
                PetitPoucet()
                Me.Refresh()
            Else
                Exit Sub
            End If
        Else
            EntitéTransformée = Géométrie(Rep)
            FigureCourante = LienFigure(EntitéTransformée)
            If FigureCourante > 0 Then 'Déplacement de toute une figure.
                Dim NouveauLien As Integer
                ' Every transformed member is tagged with this new link, so the moved or copied
                ' elements form their own figure.
                NouveauLien = NouvelleFigure(Géométrie)
                ' VB evaluates the upper bound once, so copies appended past the original Count
                ' during this loop are never visited again.
                For I = 1 To Géométrie.Count
                    Dim S As String
                    S = Géométrie(I).GetType.ToString
                    ' These are the full nested type names, so renaming the namespace, module or
                    ' classes stops the matching silently.
                    If S = "Vallevo.ModuleGéométrie+Point3D" Then
                        Point1 = Géométrie(I)
                        If Point1.Lien = FigureCourante Then
                            Transformer(Point1, Déplacement1)
                            Point1.Lien = NouveauLien
                            If Copie = True Then
                                Géométrie.Add(Point1)
                            Else
                                Géométrie.Remove(I)
                                Géométrie.Add(Point1, , I)
                            End If
                        End If
                        Point1 = Nothing
                    ElseIf S = "Vallevo.ModuleGéométrie+Droite" Then
                        Droite1 = Géométrie(I)
                        If Droite1.Lien = FigureCourante Then
                            Transformer(Droite1, Déplacement1)
                            Droite1.Lien = NouveauLien
                            If Copie = True Then
                                Géométrie.Add(Droite1)
                            Else
                                Géométrie.Remove(I)
                                Géométrie.Add(Droite1, , I)
                            End If
                        End If
                        Droite1 = Nothing
                    ElseIf S = "Vallevo.ModuleGéométrie+Cercle" Then
                        Cercle1 = Géométrie(I)
                        If Cercle1.Lien = FigureCourante Then
                            Transformer(Cercle1, Déplacement1)
                            Cercle1.Lien = NouveauLien
                            If Copie = True Then
                                Géométrie.Add(Cercle1)
                            Else
                                Géométrie.Remove(I)
                                Géométrie.Add(Cercle1, , I)
                            End If
                        End If
                        Cercle1 = Nothing
                    ElseIf S = "Vallevo.ModuleGéométrie+Bézier" Then
                        Bézier1 = Géométrie(I)
                        If Bézier1.Lien = FigureCourante Then
                            Transformer(Bézier1, Déplacement1)
                            Bézier1.Lien = NouveauLien
                            If Copie = True Then
                                Géométrie.Add(Bézier1)
                            Else
                                Géométrie.Remove(I)
                                Géométrie.Add(Bézier1, , I)
                            End If
                        End If
                        Bézier1 = Nothing
                    ElseIf S = "Vallevo.ModuleGéométrie+CourbeLT" Then
                        CourbeLT1 = Géométrie(I)
                        If CourbeLT1.Lien = FigureCourante Then
                            Transformer(CourbeLT1, Déplacement1)
                            CourbeLT1.Lien = NouveauLien
                            If Copie = True Then
                                Géométrie.Add(CourbeLT1)
                            Else
                                Géométrie.Remove(I)
                                Géométrie.Add(CourbeLT1, , I)
                            End If
                        End If
                        CourbeLT1 = Nothing
                    End If
                Next I
            Else 'Déplacement d'un simple élément ou d'une zone
                Transformer(EntitéTransformée, Déplacement1)
                If Copie = True Then
                    Géométrie.Add(EntitéTransformée)
                Else
                    Géométrie.Remove(Rep)
                    Géométrie.Add(EntitéTransformée, , Rep)
                End If
            End If
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Entité is ByRef because the last branch replaces it with the object returned by Monter, and
    ''' callers store that replacement.
    ''' </summary>
    Private Sub Transformer(ByRef Entité As Object, ByVal Transformation As Déplacement)
        If Entité.GetType.ToString = "Vallevo.ModuleGéométrie+Cercle" And Transformation.Typ = "Homothétie" Then
            ' A circle's radius is scaled by the first diagonal term, so a ratio of 2 turns radius
            ' 5 into 10. The centre is then moved by the full transformation.
            Entité.Rayon = Entité.Rayon * Transformation.Matrice(0, 0)
            Dim Centre As Coordonnées
            Centre = Déplace(Entité.Centre.Coor, Transformation.Matrice, Transformation.Vecteur)
            Entité.Vecteur = New Vecteur(Centre.X, Centre.Y, Centre.Z)
            Entité.Valider()
        ElseIf Entité.GetType.ToString = "Vallevo.ModuleGéométrie+Zone" Then
            ' The contour is rebuilt into a new collection and swapped in, rather than edited
            ' while For Each walks it.
            Dim C As New Collection
            Dim P As Object
            For Each P In Entité.Contour
                ' Each point is converted out of the sheet's frame with Dessin1.Matrice,
                ' transformed, then converted back with the same matrix.
                P = Monter(Démonter(P, Dessin1.Matrice), Transformation.Matrice, Transformation.Vecteur)
                C.Add(Monter(P, Dessin1.Matrice))
            Next P
            Entité.Contour = C
        ElseIf Entité.GetType.ToString = "Vallevo.ModuleGéométrie+Symbole" Then
            Dim Symb As ModuleGéométrie.Symbole = Entité
            Dim Point As ModuleGéométrie.Coordonnées
            Point = New Coordonnées(Symb.Position.X, Symb.Position.Y, Symb.Position.Z)
            ' The position goes through the same sheet-frame round trip as zone contours.
            Point = Replace(Point, Dessin1.Matrice)
            Point = Déplace(Point, Transformation.Matrice, Transformation.Vecteur)
            Point = Déplace(Point, Dessin1.Matrice)
            Entité.Position = New Vecteur(Point.X, Point.Y, Point.Z)
            ' Only link item 3, a line, and item 4, a point, are transformed. The other items are
            ' copied unchanged.
            If Symb.LienPrincipal(1) And Symb.LienPrincipal.Count > 2 Then
                Dim C As New Collection
                Dim P As Object
                For Each P In Symb.LienPrincipal
                    C.Add(P)
                Next P
                Dim Ligne As Droite = C(3)
                Ligne = Démonter(Ligne, Dessin1.Matrice)
                Ligne = Monter(Ligne, Transformation.Matrice, Transformation.Vecteur)
                Ligne = Monter(Ligne, Dessin1.Matrice)
                C.Remove(3)
                ' Adding before index 3 puts the transformed line back in the slot it was removed
                ' from.
                C.Add(Ligne, , 3)
                Dim Pt As Coordonnées = C(4)
                Pt = Replace(Pt, Dessin1.Matrice)
                Pt = Déplace(Pt, Transformation.Matrice, Transformation.Vecteur)
                Pt = Déplace(Pt, Dessin1.Matrice)
                C.Remove(4)
                C.Add(Pt, , 4)
                Entité.LienPrincipal = C
            End If
            If Symb.LienRéférent(1) And Symb.LienRéférent.Count > 2 Then
                Dim C As New Collection
                Dim P As Object
                For Each P In Symb.LienRéférent
                    C.Add(P)
                Next P
                Dim Ligne As Droite = C(3)
                Ligne = Démonter(Ligne, Dessin1.Matrice)
                Ligne = Monter(Ligne, Transformation.Matrice, Transformation.Vecteur)
                Ligne = Monter(Ligne, Dessin1.Matrice)
                C.Remove(3)
                C.Add(Ligne, , 3)
                Dim Pt As Coordonnées = C(4)
                Pt = Replace(Pt, Dessin1.Matrice)
                Pt = Déplace(Pt, Transformation.Matrice, Transformation.Vecteur)
                Pt = Déplace(Pt, Dessin1.Matrice)
                C.Remove(4)
                C.Add(Pt, , 4)
                Entité.LienRéférent = C
            End If
        Else
            Entité = Monter(Entité, Transformation.Matrice, Transformation.Vecteur)
        End If
    End Sub

    Private Sub MnuDéplacementCopie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDéplacementCopie.Click
        ' Mode returns to "Déplacer" only if at least one transformation is already defined.
        ' Otherwise editing is cleared.
        Copie = Not Copie
        If Copie = True Then
            AfficheInfoBulle(Déplacement1.Nom & " avec copie")
        Else
            AfficheInfoBulle(Déplacement1.Nom & " sans copie")
        End If
        If Déplacements.Count > 0 Then
            Mode = "Déplacer"
        Else
            Mode = ""
        End If
        HelpProvider1.SetHelpKeyword(Me, "Avec ou sans copie (dessin 2D)")
    End Sub

    Private Sub MnuDéplacementInverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDéplacementInverse.Click
        Mode = "Déplacer"
        HelpProvider1.SetHelpKeyword(Me, "Inverse (dessin 2D)")
        ' The tooltip is built after DéplacementInverse, so it shows Déplacement1.Typ as that call
        ' leaves it.
        DéplacementInverse()
        If Copie = True Then
            AfficheInfoBulle("Sélectionner l'élément pour " & Déplacement1.Typ & " avec copie")
        Else
            AfficheInfoBulle("Sélectionner l'élément pour " & Déplacement1.Typ & " sans copie")
        End If
    End Sub

    Private Sub MnuDéplacementRotation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDéplacementRotation.Click
        Mode = "Déplacement Rotation"
        AfficheInfoBulle("ROTATION: centre & angle")
        HelpProvider1.SetHelpKeyword(Me, "Rotation (dessin 2D)")
        ' The context menu is removed while the centre, line or ratio is being entered.
        ContextMenu = Nothing
    End Sub

    Private Sub MnuDéplacementSymétrie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDéplacementSymétrie.Click
        Mode = "Déplacement Symétrie"
        AfficheInfoBulle("SYMETRIE: Sélectionner une droite")
        HelpProvider1.SetHelpKeyword(Me, "Symétrie (dessin 2D)")
        ContextMenu = Nothing
    End Sub

    Private Sub MnuDéplacementHomothétie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDéplacementHomothétie.Click
        Mode = "Déplacement Homothétie"
        AfficheInfoBulle("HOMOTHETIE: définir le centre et" & Chr(13) & "le rapport homothétique")
        HelpProvider1.SetHelpKeyword(Me, "Homothétie (dessin 2D)")
        ContextMenu = Nothing
    End Sub

    Private Sub MnuModifierEditer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModifierEditer.Click
        Mode = "Editer"
        HelpProvider1.SetHelpKeyword(Me, "Editer un élément graphique en 2D")
        AfficheInfoBulle("EDITER: Sélectionner" & Chr(13) & "Une roite, un cercle, une courbe," & Chr(13) & "une cote, un texte, une zone ou" & Chr(13) & "un symbole")
        ContextMenu = MenuSélectionner
        ' This space-separated list is tested with InStr, so any substring such as "Zone" counts
        ' as a match.
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio Cercle Cote Texte Zone Symbole"
    End Sub

    ''' <summary>
    ''' When Dessin1 signals a stop, each press or drag mode goes back to its resting editing mode.
    ''' Other modes are left unchanged.
    ''' </summary>
    Private Sub Dessin1_Stopée() Handles Dessin1.Stopée
        Select Case Mode
            Case "Editer Droite Down"
                Mode = "Editer Droite"
            Case "Editer Cercle Down"
                Mode = "Editer Cercle"
            Case "Editer Courbe LT Down"
                Mode = "Editer Courbe JaltaRio"
            Case "Editer Bézier Down"
                Mode = "Editer Courbe Bézier"
            Case "Edit lien référent"
                Mode = "Symbole"
            Case "Edit lien principal"
                Mode = "Symbole"
            Case "Edit position symbole"
                Mode = "Symbole"
            Case "Glisser/déposer une cote"
                Mode = "Editer cote"
            Case "Ajuster une cote"
                Mode = "Cote"
            Case "Glisser/déposer un texte"
                Mode = "Editer texte"
            Case "Ajuster un texte"
                Mode = "Texte"
        End Select
    End Sub

End Class
