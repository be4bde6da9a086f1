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
        ElseIf Entité.GetType.ToString = "Vallevo.ModuleGéométrie+Texte" Or Entité.GetType.ToString = "Vallevo.ModuleGéométrie+Cote" Then
            ' Texts and dimensions hold sheet coordinates: out of the sheet's frame, transformed, and back.
            Entité = Monter(Monter(Démonter(Entité, Dessin1.Matrice), Transformation.Matrice, Transformation.Vecteur), Dessin1.Matrice)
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

    ''' <summary>
    ''' Adds a transformation just defined to Déplacements and makes it the current one
    ''' (Déplacement1); the sheet goes on to "Déplacer", where each pick moves an element with it.
    ''' </summary>
    Private Sub NouveauDéplacement(ByVal Transformation As Déplacement)
        Déplacements.Add(Transformation)
        Déplacement1 = Transformation
        EntitésSélectionnées = New Collection
        Me.Refresh()
        Mode = "Déplacer"
        ContextMenu = MenuSélectionner
        If Copie = True Then
            AfficheInfoBulle("Sélectionner l'élément à déplacer" & vbCr & Déplacement1.Nom & vbCr & "Avec copie")
        Else
            AfficheInfoBulle("Sélectionner l'élément à déplacer" & vbCr & Déplacement1.Nom & vbCr & "Sans copie")
        End If
    End Sub

    ''' <summary>
    ''' A rotation in the sheet: its centre (Defpoint) and its angle (EditeurAngle, opening on the
    ''' last angle used, Angle1). The axis goes through the centre, normal to the sheet, towards the
    ''' viewer, so a positive angle turns anticlockwise on the sheet. Cancel defines nothing.
    ''' </summary>
    Private Sub DéplacementRotation(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not Defpoint(X, Y, Z, H, V) Then Exit Sub
        Voir(New Point3D(X, Y, Z))
        Dim EA As New EditeurAngle
        EA.Aide("Rotation (dessin 2D)")
        EA.Text = "ANGLE"
        EA.Nombre = Angle1
        If EA.ShowDialog <> Windows.Forms.DialogResult.OK Then
            EntitésSélectionnées = New Collection
            Me.Refresh()
            EA.Dispose()
            Exit Sub
        End If
        Angle1 = EA.Nombre
        EA.Dispose()
        Dim Axe As New Droite(0, 1)
        Axe.Pt0 = New Coordonnées(X, Y, Z)
        Axe.Pt1 = ModuleGéométrie.Replace(New Coordonnées(H, V, Dessin1.Profondeur + 1), Dessin1.Matrice)
        Dim Rotation As New Déplacement(Axe, Angle1)
        Rotation.Typ = "Rotation"
        Rotation.Nom = "Rotation " & Format(Angle1 * 180 / Math.PI, "0.##") & "°"
        NouveauDéplacement(Rotation)
    End Sub

    ''' <summary>
    ''' The symmetry about a picked line of the sheet: a half turn about that line, which turns the
    ''' sheet over onto itself.
    ''' </summary>
    Private Sub DéplacementSymétrie()
        Dim Axe As String = "Droite"
        Rep = Repère(Axe, Où, Près, Nothing, Dans)
        If Axe <> "Droite" Then Exit Sub
        Dim Symétrie As New Déplacement(Géométrie(Rep), Math.PI)
        Symétrie.Typ = "Symétrie"
        Symétrie.Nom = "Symétrie " & CStr(Déplacements.Count + 1)
        NouveauDéplacement(Symétrie)
    End Sub

    ''' <summary>
    ''' A homothety: its centre C (Defpoint) and its ratio k (EditeurValeur): P' = k·P + (1 − k)·C.
    ''' Typ "Homothétie" makes Transformer scale a circle's radius by k. A ratio of 0, which no
    ''' inverse could undo, and Cancel define nothing.
    ''' </summary>
    Private Sub DéplacementHomothétie(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not Defpoint(X, Y, Z, H, V) Then Exit Sub
        Voir(New Point3D(X, Y, Z))
        Dim EdValeur As New EditeurValeur
        Dim k As Double
        EdValeur.Aide("Homothétie (dessin 2D)")
        EdValeur.Text = "RAPPORT"
        EdValeur.Nombre = 1
        If EdValeur.ShowDialog() = Windows.Forms.DialogResult.OK Then k = EdValeur.Nombre
        EdValeur.Dispose()
        If k = 0 Then
            EntitésSélectionnées = New Collection
            Me.Refresh()
            Exit Sub
        End If
        Dim Homothétie As Déplacement
        ReDim Homothétie.Matrice(2, 2)
        Homothétie.Matrice(0, 0) = k
        Homothétie.Matrice(1, 1) = k
        Homothétie.Matrice(2, 2) = k
        Homothétie.Vecteur = New Vecteur((1 - k) * X, (1 - k) * Y, (1 - k) * Z)
        Homothétie.Typ = "Homothétie"
        Homothétie.Nom = "Homothétie " & Format(k, "0.###")
        NouveauDéplacement(Homothétie)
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
    ''' Picks the element to edit among the kinds in Entités (a click inside a zone falls back on the
    ''' zone clicked, as Effacer does), remembers its place in Iédit, copies it into Droite1,
    ''' Cercle1, CourbeLT1, Bézier1, Cote1, Texte1, Zone1 or Symbole1 for the edit, shows it, and
    ''' attaches its modification menu. The mode becomes the one the next click and the drag carry
    ''' on with: "Editer Droite", "Editer Cercle", "Editer Courbe JaltaRio", "Editer Courbe Bézier",
    ''' "Editer cote", "Editer texte" or "Symbole"; a zone keeps "Editer", which its menu tests. A
    ''' point has no modification menu and is only shown.
    ''' </summary>
    Private Sub Editer()
        Dim Nature As String = Entités
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        If Nature = "Rien" Then
            If IZoneCliquée = 0 Then Exit Sub
            If InStr(Entités, "Zone") > 0 And Géométrie(IZoneCliquée).Visible = True Then
                Nature = "Zone"
                Rep = IZoneCliquée
            Else
                Exit Sub
            End If
        End If
        Iédit = Rep
        EntitésSélectionnées = New Collection
        Select Case Nature
            Case "Point"
                Point1 = Géométrie(Rep)
                Voir(Point1)
            Case "Droite"
                Droite1 = Géométrie(Rep)
                Voir(Droite1)
                Mode = "Editer Droite"
                Me.ContextMenu = MenuModifDroite
                AfficheInfoBulle("Sélectionner un élément de la droite à modifier" & vbCr & "Shift = valeurs numériques")
            Case "Cercle"
                Cercle1 = Géométrie(Rep)
                Voir(Cercle1)
                Mode = "Editer Cercle"
                Me.ContextMenu = MenuModifCercle
                AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & vbCr & "Shift = valeurs numériques")
            Case "Courbe JaltaRio"
                CourbeLT1 = Géométrie(Rep)
                Voir(CourbeLT1)
                Mode = "Editer Courbe JaltaRio"
                Me.ContextMenu = MenuModifCourbeJaltaRio
                AfficheInfoBulle("Modifier la courbe MiCôSystème" & vbCr & "Shift = valeurs numériques")
            Case "Courbe de Bézier"
                Bézier1 = Géométrie(Rep)
                Voir(Bézier1)
                Mode = "Editer Courbe Bézier"
                Me.ContextMenu = MenuModifCourbeBézier
                AfficheInfoBulle("Modifier la courbe de Bézier" & vbCr & "Shift = valeurs numériques")
            Case "Cote"
                Cote1 = Géométrie(Rep)
                OrientationCote = Cote1.Type
                Voir(Cote1)
                Mode = "Editer cote"
                Me.ContextMenu = MenuCotes
                AfficheInfoBulle("Editer une cote")
            Case "Texte"
                Texte1 = Géométrie(Rep)
                ' The menu rebuilds the text from Chaine and checks the alignment from Alignement.
                Chaine = Texte1.Chaine
                Alignement = Texte1.Alignement
                Voir(Texte1)
                Mode = "Editer texte"
                Me.ContextMenu = MenuTexte
                AfficheInfoBulle("Editer un texte")
            Case "Zone"
                Zone1 = Géométrie(Rep)
                Voir(Zone1)
                Me.ContextMenu = MenuZone
                AfficheInfoBulle("Modifier la zone")
            Case "Symbole"
                Symbole1 = Géométrie(Rep)
                Voir(Symbole1)
                Mode = "Symbole"
                Me.ContextMenu = MenuSymbole
                AfficheInfoBulle("Modifier le symbole")
        End Select
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    ''' <summary>
    ''' Stores an edited copy (Droite1, Cercle1, CourbeLT1, Bézier1, Cote1, Texte1, Zone1, Symbole1)
    ''' back at its place Iédit in Géométrie, as the drag does in Dessin1_Bougée
    ''' (ModuleVariables.RangerEdité).
    ''' </summary>
    Private Sub RangerEdité(ByVal Edité As Object)
        ModuleVariables.RangerEdité(Edité, Iédit)
    End Sub

    ''' <summary>
    ''' A click off the element being edited ends its edit: the copy is stored back at Iédit, the
    ''' selection is cleared and the sheet goes back to "Editer".
    ''' </summary>
    Private Sub FinÉdition(ByVal Edité As Object)
        RangerEdité(Edité)
        EntitésSélectionnées = New Collection
        Me.Refresh()
        Mode = "Editer"
        Me.ContextMenu = MenuSélectionner
        AfficheInfoBulle("EDITER: Sélectionner un élément")
    End Sub

    ''' <summary>
    ''' The click on the line being edited (Droite1, at Iédit): near its origin (TypEdit 0) or its
    ''' end (TypEdit 1) it takes that end, elsewhere on the line (TypEdit 2) the whole line, and the
    ''' drag "Editer Droite Down" (Dessin1_Bougée) moves it until the button is released. With Shift
    ''' an end is typed instead (EditeurHV). A click off the line ends its edit: back to "Editer".
    ''' </summary>
    Private Sub EditerDroite(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Partie As String = PartieÉditée("Origine Extrémité Droite", Où, Près, Iédit)
        Select Case Partie
            Case "Origine"
                TypEdit = 0
            Case "Extrémité"
                TypEdit = 1
            Case "Droite"
                TypEdit = 2
            Case Else
                FinÉdition(Droite1)
                Exit Sub
        End Select
        If Shift And TypEdit < 2 Then
            Shift = False
            Dim PtEd As Coordonnées
            ' The drawn part becomes the whole segment, so the other end stays where it is.
            Dim Bout As Coordonnées = Droite1.Extrémité.Coor
            Droite1.Pt0 = Droite1.Origine.Coor
            Droite1.Pt1 = Bout
            Droite1.u0 = 0
            Droite1.u1 = 1
            If TypEdit = 0 Then PtEd = Droite1.Pt0 Else PtEd = Droite1.Pt1
            PtEd = Déplace(PtEd, Dessin1.Matrice, Nothing)
            If SaisieHV("Modifier une droite en 2D", Partie, PtEd.X, PtEd.Y, PtEd) Then
                If TypEdit = 0 Then Droite1.Pt0 = PtEd Else Droite1.Pt1 = PtEd
                RangerEdité(Droite1)
                EntitésSélectionnées = New Collection
                Voir(Droite1)
            End If
        Else
            Mode = "Editer Droite Down"
        End If
    End Sub

    ''' <summary>
    ''' The new origin of the edited line (Defpoint); the drawn part becomes the whole segment first,
    ''' so its end stays. Stored at Iédit, then back to "Editer Droite".
    ''' </summary>
    Private Sub EditerOrigineDroite(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Droite1.Pt1 = Droite1.Extrémité.Coor
        Droite1.u0 = 0
        Droite1.u1 = 1
        Droite1.Pt0 = New Coordonnées(X, Y, Z)
        DroiteEditée()
    End Sub

    ''' <summary>
    ''' The new end of the edited line (Defpoint), its origin staying; as EditerOrigineDroite.
    ''' </summary>
    Private Sub EditerExtrémitéDroite(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Droite1.Pt0 = Droite1.Origine.Coor
        Droite1.u0 = 0
        Droite1.u1 = 1
        Droite1.Pt1 = New Coordonnées(X, Y, Z)
        DroiteEditée()
    End Sub

    ''' <summary>
    ''' The edited line, given a new origin or end, is stored at Iédit and shown; back to "Editer
    ''' Droite".
    ''' </summary>
    Private Sub DroiteEditée()
        RangerEdité(Droite1)
        EntitésSélectionnées = New Collection
        Voir(Droite1)
        Mode = "Editer Droite"
        AfficheInfoBulle("Sélectionner un élément de la droite à modifier" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    ''' <summary>
    ''' The click on the circle being edited (Cercle1, at Iédit): near its centre (TypEdit 0) the
    ''' drag "Editer Cercle Down" moves the centre, on the circle (TypEdit 1) it sets the radius.
    ''' With Shift the centre (EditeurHV) or the radius (EditeurLongueur) is typed instead. A click
    ''' off the circle ends its edit: back to "Editer".
    ''' </summary>
    Private Sub EditerCercle()
        Dim Partie As String = PartieÉditée("Centre Cercle", Où, Près, Iédit)
        Select Case Partie
            Case "Centre"
                TypEdit = 0
            Case "Cercle"
                TypEdit = 1
            Case Else
                FinÉdition(Cercle1)
                Exit Sub
        End Select
        If Shift Then
            Shift = False
            If TypEdit = 0 Then
                Dim PtEd As Coordonnées = Déplace(Cercle1.Centre.Coor, Dessin1.Matrice, Nothing)
                If SaisieHV("Centre (modifier un cercle en 2D)", "Centre", PtEd.X, PtEd.Y, PtEd) Then
                    Cercle1.Vecteur = New Vecteur(PtEd.X, PtEd.Y, PtEd.Z)
                End If
            Else
                Dim DiagEdit As New EditeurLongueur
                DiagEdit.Text = "RAYON"
                DiagEdit.Aide("Rayon (modifier un cercle en 2D)")
                DiagEdit.Nombre = Cercle1.Rayon
                If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If DiagEdit.Nombre > 0 Then Cercle1.Rayon = DiagEdit.Nombre
                End If
                DiagEdit.Dispose()
            End If
            Cercle1.Valider(36)
            RangerEdité(Cercle1)
            EntitésSélectionnées = New Collection
            Voir(Cercle1)
        Else
            Mode = "Editer Cercle Down"
        End If
    End Sub

    ''' <summary>
    ''' The new centre of the edited circle (Defpoint), its radius and plane staying. Stored at
    ''' Iédit, then back to "Editer Cercle".
    ''' </summary>
    Private Sub EditerCentre(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Cercle1.Vecteur = New Vecteur(X, Y, Z)
        Cercle1.Valider(36)
        RangerEdité(Cercle1)
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    ''' <summary>
    ''' Replaces the point N° IdEdit of the edited curve's Lieu (the one MenuModifCourbeJaltaRio
    ''' named) by a new point (Defpoint), its tangents staying. Stored at Iédit, then back to
    ''' "Editer Courbe JaltaRio".
    ''' </summary>
    Private Sub RemplacerPointCourbeMiCo(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        CourbeLT1.Lieu.Remove(IdEdit)
        If IdEdit > CourbeLT1.Lieu.Count Then CourbeLT1.Lieu.Add(New Coordonnées(X, Y, Z)) Else CourbeLT1.Lieu.Add(New Coordonnées(X, Y, Z), , IdEdit)
        CourbeLT1.Valider()
        RangerEdité(CourbeLT1)
        EntitésSélectionnées = New Collection
        Voir(CourbeLT1)
        Mode = "Editer Courbe JaltaRio"
        AfficheInfoBulle("Modifier la courbe MiCôSystème" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, "Editer une courbe MiCôSystème en 2D")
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

    ''' <summary>
    ''' Shows the pointer's sheet coordinates, in the drawing unit, in the HV label. In the drag
    ''' modes the edited element follows the pointer and is written back at its place Iédit in
    ''' Géométrie: a line's origin (TypEdit 0), end (1) or the whole line (otherwise); a circle's
    ''' centre (TypEdit 0) or its radius (otherwise); a CourbeLT's point or tangent handle (TypEdit
    ''' and IdEdit, as RepèreDansCourbeLt sets them); a Bézier control point (IdEdit); a dimension
    ''' (its text and the point its line passes through), a text, a symbol's position, or the end of
    ''' a symbol's main or referent link, all in sheet coordinates.
    ''' </summary>
    Private Sub Dessin1_Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double) Handles Dessin1.Bougée
        Dim Edité As Object = Nothing
        Dim Curseur As New Coordonnées(X, Y, Z)
        HV.Text = Format(H / Unité, FormatCote) & vbCrLf & Format(V / Unité, FormatCote)
        Select Case Mode
            Case "Editer Droite Down"
                ' The drawn part becomes the whole segment first, so moving one end leaves the
                ' other where it is.
                Dim Bout As Coordonnées = Droite1.Extrémité.Coor
                Droite1.Pt0 = Droite1.Origine.Coor
                Droite1.Pt1 = Bout
                Droite1.u0 = 0
                Droite1.u1 = 1
                If TypEdit = 0 Then
                    Droite1.Pt0 = Curseur
                ElseIf TypEdit = 1 Then
                    Droite1.Pt1 = Curseur
                Else
                    Dim Vd As New Vecteur(Droite1.Pt0, Droite1.Pt1)
                    Droite1.Pt0 = New Coordonnées(X - Vd.X / 2, Y - Vd.Y / 2, Z - Vd.Z / 2)
                    Droite1.Pt1 = New Coordonnées(X + Vd.X / 2, Y + Vd.Y / 2, Z + Vd.Z / 2)
                End If
                Edité = Droite1
            Case "Editer Cercle Down"
                If TypEdit = 0 Then
                    Cercle1.Vecteur = New Vecteur(X, Y, Z)
                Else
                    Cercle1.Rayon = DistPP(Cercle1.Centre.Coor, Curseur)
                End If
                Cercle1.Valider(36)
                Edité = Cercle1
            Case "Editer Courbe LT Down"
                Dim T0, T1 As Coordonnées
                Dim A, B As Double
                If TypEdit = 0 Then
                    If CourbeLT1.Tangentes0.Count < IdEdit Then Exit Sub
                    If IdEdit - 1 > 0 Then T1 = CourbeLT1.Tangentes1.Item(IdEdit - 1)
                    T0 = New Coordonnées(2 * (X - CourbeLT1.Lieu(IdEdit).X), 2 * (Y - CourbeLT1.Lieu(IdEdit).Y), 2 * (Z - CourbeLT1.Lieu(IdEdit).Z))
                    ' The previous interval's end tangent keeps its length and takes the new
                    ' direction, so the curve stays smooth through the point.
                    CourbeLT1.Tangentes0.Remove(IdEdit)
                    CourbeLT1.Tangentes0.Add(T0, , IdEdit)
                    If IdEdit - 1 > 0 Then
                        A = Math.Sqrt(T0.X ^ 2 + T0.Y ^ 2 + T0.Z ^ 2)
                        B = Math.Sqrt(T1.X ^ 2 + T1.Y ^ 2 + T1.Z ^ 2)
                        If A > 0 Then T1 = New Coordonnées(T0.X * B / A, T0.Y * B / A, T0.Z * B / A)
                        CourbeLT1.Tangentes1.Remove(IdEdit - 1)
                        CourbeLT1.Tangentes1.Add(T1, , IdEdit - 1)
                    End If
                ElseIf TypEdit = 1 Then
                    If CourbeLT1.Tangentes1.Count < IdEdit Then Exit Sub
                    If IdEdit + 1 <= CourbeLT1.Tangentes0.Count Then T0 = CourbeLT1.Tangentes0.Item(IdEdit + 1)
                    T1 = New Coordonnées(-2 * (X - CourbeLT1.Lieu(IdEdit + 1).X), -2 * (Y - CourbeLT1.Lieu(IdEdit + 1).Y), -2 * (Z - CourbeLT1.Lieu(IdEdit + 1).Z))
                    CourbeLT1.Tangentes1.Remove(IdEdit)
                    CourbeLT1.Tangentes1.Add(T1, , IdEdit)
                    If IdEdit + 1 <= CourbeLT1.Tangentes0.Count Then
                        A = Math.Sqrt(T0.X ^ 2 + T0.Y ^ 2 + T0.Z ^ 2)
                        B = Math.Sqrt(T1.X ^ 2 + T1.Y ^ 2 + T1.Z ^ 2)
                        If B > 0 Then T0 = New Coordonnées(T1.X * A / B, T1.Y * A / B, T1.Z * A / B)
                        CourbeLT1.Tangentes0.Remove(IdEdit + 1)
                        CourbeLT1.Tangentes0.Add(T0, , IdEdit + 1)
                    End If
                Else
                    If CourbeLT1.Lieu.Count < IdEdit Then Exit Sub
                    CourbeLT1.Lieu.Remove(IdEdit)
                    If IdEdit > CourbeLT1.Lieu.Count Then CourbeLT1.Lieu.Add(Curseur) Else CourbeLT1.Lieu.Add(Curseur, , IdEdit)
                End If
                CourbeLT1.ValiderRapide()
                Edité = CourbeLT1
            Case "Editer Bézier Down"
                If Bézier1.Réseau.Count < IdEdit Then Exit Sub
                Bézier1.Réseau.Remove(IdEdit)
                If IdEdit > Bézier1.Réseau.Count Then Bézier1.Réseau.Add(Curseur) Else Bézier1.Réseau.Add(Curseur, , IdEdit)
                Bézier1.Valider()
                Edité = Bézier1
            Case "Glisser/déposer une cote", "Ajuster une cote"
                Cote1.PointCote = New Point3D(H, V, 0)
                Cote1.PointTexte = New Point3D(H, V, 0)
                Edité = Cote1
            Case "Glisser/déposer un texte", "Ajuster un texte"
                Texte1.Position = New Coordonnées(H, V, 0)
                Edité = Texte1
            Case "Edit position symbole"
                Symbole1.Position = New Vecteur(H, V, 0)
                Edité = Symbole1
            Case "Edit lien principal", "Edit lien référent"
                ' A link holds its line at item 3 and its end point at item 4 (see Transformer).
                Dim Lien As Collection
                If Mode = "Edit lien principal" Then Lien = Symbole1.LienPrincipal Else Lien = Symbole1.LienRéférent
                If Lien Is Nothing Then Exit Sub
                If Lien.Count < 4 Then Exit Sub
                Dim C As New Collection
                For Each P As Object In Lien
                    C.Add(P)
                Next P
                Dim Ligne As Droite = C(3)
                Ligne.Pt1 = New Coordonnées(H, V, 0)
                C.Remove(3)
                C.Add(Ligne, , 3)
                C.Remove(4)
                If C.Count < 4 Then C.Add(New Coordonnées(H, V, 0)) Else C.Add(New Coordonnées(H, V, 0), , 4)
                If Mode = "Edit lien principal" Then Symbole1.LienPrincipal = C Else Symbole1.LienRéférent = C
                Edité = Symbole1
        End Select
        If Edité Is Nothing Then Exit Sub
        ' Iédit is the place the edit or the creation tool gave the element; one of another kind
        ' there is left alone.
        If Iédit > 0 And Iédit <= Géométrie.Count Then
            If Géométrie(Iédit).GetType Is Edité.GetType Then
                Géométrie.Remove(Iédit)
                If Iédit > Géométrie.Count Then Géométrie.Add(Edité) Else Géométrie.Add(Edité, , Iédit)
            End If
        End If
        EntitésSélectionnées = New Collection
        Voir(Edité)
    End Sub

End Class
