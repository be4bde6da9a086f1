' Turns toolbar and menu choices on the drawing sheet into a current tool. Most handlers change no
' geometry: they set the Mode string, the help keyword, the tooltip and sometimes the context menu
' and the Entités filter. A few routines here do real work when a point or curve is picked.
' DroiteOblique asks for an angle and adds a line through the picked point, clipped to the paper.
' LieuDeCourbe adds the points of a picked curve to Géométrie, and DéplacementTranslation builds a
' translation from two picked points. Mode, Entités, Géométrie, Angle1, Point1, Alignement, Texte1
' and the selection collection are form state shared with the rest of Planche.
Option Strict On

Imports Microsoft.VisualBasic.ControlChars
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class Planche
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds an oblique line through the picked point once Defpoint accepts it. The user confirms or
    ''' changes Angle1 in an EditeurAngle dialog, and the line is built as a very long segment
    ''' through H, V. Its ends are pulled back inside the printable sheet, then it is passed through
    ''' Dessin1.Matrice and stored in Géométrie. Angle1 keeps the last accepted angle, so the dialog
    ''' offers it again next time.
    ''' </summary>
    Private Sub DroiteOblique(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        'préparation de la 3e dimension
        'par affichage du curseur point à 3 dimensions
        If Defpoint(X, Y, Z, H, V) Then
            ' The accepted point is shown as a 3D point before the angle dialog opens.
            Voir(New Point3D(X, Y, Z))
            Dim EA As New EditeurAngle
            EA.Aide("Droite oblique")
            EA.Text = "ANGLE"
            EA.Nombre = Angle1
            ' Cancelling clears the selection, redraws and leaves without adding anything; the
            ' dialog is disposed on both paths.
            If EA.ShowDialog = DialogResult.OK Then
                Angle1 = EA.Nombre
            Else
                EntitésSélectionnées = New Collection
                Me.Refresh()
                EA.Dispose()
                Exit Sub
            End If
            EA.Dispose()
            ' Both ends start 1,000,000 drawing units either side of (H, V) along the direction
            ' (Cos Angle1, Sin Angle1), at the current depth Dessin1.Profondeur; the clipping
            ' below shortens them.
            Dim d As New Droite(0, 1)
            'cas 2 : point 2d, angle donnés
            d.Pt0.X = H - ((1000000) * Cos(Angle1))
            d.Pt0.Y = V - ((1000000) * Sin(Angle1))
            d.Pt0.Z = Dessin1.Profondeur
            d.Pt1.X = H + ((1000000) * Cos(Angle1))
            d.Pt1.Y = V + ((1000000) * Sin(Angle1))
            d.Pt1.Z = Dessin1.Profondeur
            'cas spéciaux: droites parallèles aux axes
            If Cos(Angle1) <> 0 Then
                If d.Pt0.X < (Marge - Dessin1.CentrageH) / Dessin1.EchDessin Then
                    d.Pt0.X = (Marge - Dessin1.CentrageH) / Dessin1.EchDessin
                    d.Pt0.Y = V - (((H - d.Pt0.X) / Cos(Angle1)) * Sin(Angle1))
                End If
                If d.Pt1.X < (Marge - Dessin1.CentrageH) / Dessin1.EchDessin Then
                    d.Pt1.X = (Marge - Dessin1.CentrageH) / Dessin1.EchDessin
                    d.Pt1.Y = V + (((d.Pt1.X - H) / Cos(Angle1)) * Sin(Angle1))
                End If
                If d.Pt0.X > ((Dessin1.LargeurPapier - (Dessin1.CentrageH + Marge)) / Dessin1.EchDessin) Then
                    d.Pt0.X = (Dessin1.LargeurPapier - (Dessin1.CentrageH + Marge)) / Dessin1.EchDessin
                    d.Pt0.Y = V - (((H - d.Pt0.X) / Cos(Angle1)) * Sin(Angle1))
                End If
                If d.Pt1.X > ((Dessin1.LargeurPapier - (Dessin1.CentrageH + Marge)) / Dessin1.EchDessin) Then
                    d.Pt1.X = (Dessin1.LargeurPapier - (Dessin1.CentrageH + Marge)) / Dessin1.EchDessin
                    d.Pt1.Y = V + (((d.Pt1.X - H) / Cos(Angle1)) * Sin(Angle1))
                End If
            End If
            ' Clamps Y the same way, against the bottom edge (10 + CentrageV + Marge −
            ' HauteurPapier)/EchDessin and the top edge (CentrageV − Marge)/EchDessin, with X
            ' recomputed. This pass runs after the X pass, so an end already moved to a side edge
            ' that still lies above or below the sheet is moved again onto the top or bottom edge.
            If Sin(Angle1) <> 0 Then
                If d.Pt0.Y < (10 + Dessin1.CentrageV + Marge - Dessin1.HauteurPapier) / Dessin1.EchDessin Then
                    d.Pt0.Y = (10 + Dessin1.CentrageV + Marge - Dessin1.HauteurPapier) / Dessin1.EchDessin
                    d.Pt0.X = H - (((V - d.Pt0.Y) / Sin(Angle1)) * Cos(Angle1))
                End If
                If d.Pt1.Y < (10 + Dessin1.CentrageV + Marge - Dessin1.HauteurPapier) / Dessin1.EchDessin Then
                    d.Pt1.Y = (10 + Dessin1.CentrageV + Marge - Dessin1.HauteurPapier) / Dessin1.EchDessin
                    d.Pt1.X = H + (((d.Pt1.Y - V) / Sin(Angle1)) * Cos(Angle1))
                End If
                If d.Pt0.Y > (Dessin1.CentrageV - Marge) / Dessin1.EchDessin Then
                    d.Pt0.Y = (Dessin1.CentrageV - Marge) / Dessin1.EchDessin
                    d.Pt0.X = H - (((V - d.Pt0.Y) / Sin(Angle1)) * Cos(Angle1))
                End If
                If d.Pt1.Y > (Dessin1.CentrageV - Marge) / Dessin1.EchDessin Then
                    d.Pt1.Y = (Dessin1.CentrageV - Marge) / Dessin1.EchDessin
                    d.Pt1.X = H + (((d.Pt1.Y - V) / Sin(Angle1)) * Cos(Angle1))
                End If
            End If

            ' The clipped line goes through Démonter with the current view matrix, and the result,
            ' cast back to Droite, is what gets stored, in the default colour and width 1.
            d = CType(Démonter(d, Dessin1.Matrice), Droite)
            d.Couleur = CouleurParDéfaut
            d.Largeur = 1
            d.Visible = True
            Géométrie.Add(d)
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub


#Region "Menus Droites"
    'Création de droite parallèle
    Private Sub MnuDroiteParallèle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteParallèle.Click
        ' Like the other creation items here, this only sets Mode, the help keyword and the
        ' tooltip; the tooltip's SHIFT line tells the user that Shift switches to typed input.
        Mode = "Droite parallèle"
        HelpProvider1.SetHelpKeyword(Me, "Droite parallèle (2D)")
        AfficheInfoBulle("Création de droite parallèle:" & vbCr & _
        "Sélectionner une droite et" & vbCr & "un point de passage" & vbCr & "SHIFT = numérique")
    End Sub
    'Création de droite perpendiculaire
    Private Sub MnuDroitePerpendiculaire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroitePerpendiculaire.Click
        Mode = "Droite perpendiculaire"
        HelpProvider1.SetHelpKeyword(Me, "Droite perpendiculaire (2D)")
        AfficheInfoBulle("Création de droite perpendiculaire:" & vbCr & _
        "Sélectionner une droite et" & vbCr & "un point de passage")
    End Sub
    'Création de droite bissectrice
    Private Sub MnuDroiteBissectrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteBissectrice.Click
        Mode = "Droite bissectrice"
        HelpProvider1.SetHelpKeyword(Me, "Bissectrice (2D)")
        AfficheInfoBulle("Création de droite bissectrice:" & vbCr & _
        "Sélectionner deux droites")
    End Sub

    'Création de droite médiatrice
    Private Sub MnuDroiteMédiatrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteMédiatrice.Click
        Mode = "Droite médiatrice"
        HelpProvider1.SetHelpKeyword(Me, "Médiatrice (2D)")
        AfficheInfoBulle("Création de droite médiatrice:" & vbCr & _
        "Sélectionner une droite")
    End Sub
    'Création de droite tangente
    'Un cercle, deux cercles, un cercle et un point
    Private Sub MnuDroiteTangente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteTangente.Click
        Mode = "Droite tangente"
        HelpProvider1.SetHelpKeyword(Me, "Tangente (2D)")
        AfficheInfoBulle("Création de droite tangente:" & vbCr & _
        "Sélectionner les éléments à tangenter")
    End Sub


    'Menu surgissant pour Droites
    Private Sub MenuDroite_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDroite.Popup
        ' Each popup of the tool menus (lines, circles, curves, points) calls MenuInitialise
        ' first, so every opening starts from the state it sets up.
        MenuInitialise()
    End Sub
#End Region


#Region "Menus Cercles"
    Private Sub MenuCercle_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCercle.Popup
        MenuInitialise()
    End Sub

    Private Sub MenuCourbe_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuCourbe.Popup
        MenuInitialise()
    End Sub

    Private Sub MenuPoint_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPoint.Popup
        MenuInitialise()
        ' The point menu also restores the help keyword of the POINT button, which the other
        ' popups leave unchanged.
        HelpProvider1.SetHelpKeyword(Me, "Bouton POINT (2D)")
    End Sub

    ''' <summary>
    ''' Each toolbar button starts the first tool of its kind and attaches that kind's menu as the
    ''' sheet's context menu, where the other tools of the kind are offered (SYMBOLE: none until a
    ''' symbol is in hand). The button is told by its Tag, so the order of the buttons does not matter.
    ''' </summary>
    Private Sub BarreOutils_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles BarreOutils.ButtonClick
        MenuInitialise()
        ' Tags are compared as exact strings; a button whose Tag matches no case still runs
        ' MenuInitialise but keeps the previous Mode and context menu.
        Select Case CStr(e.Button.Tag)
            Case "POINT"
                Mode = "Point: Pointage"
                AfficheInfoBulle("Pointer dans la vue" & vbCr & "SHIFT = numérique")
                Me.ContextMenu = MenuPoint
                HelpProvider1.SetHelpKeyword(Me, "Bouton POINT (2D)")
            Case "DROITE"
                Mode = "Droite: 2 points"
                AfficheInfoBulle("Droite: 2 Points")
                Me.ContextMenu = MenuDroite
                HelpProvider1.SetHelpKeyword(Me, "Bouton DROITE (2D)")
            Case "CERCLE"
                Mode = "Cercle Centre+Point"
                AfficheInfoBulle("Création de cercle:" & vbCr & "Centre et point")
                Me.ContextMenu = MenuCercle
                HelpProvider1.SetHelpKeyword(Me, "Bouton CERCLE (2D)")
            Case "COURBE"
                Mode = "Courbe JaltaRio"
                AfficheInfoBulle("Courbe : Lieu des points de passage" & vbCr & "<Return> ou <Entrée> pour valider")
                Me.ContextMenu = MenuCourbe
                HelpProvider1.SetHelpKeyword(Me, "Bouton COURBE (2D)")
            Case "COTE"
                Mode = "Cote"
                AfficheInfoBulle("Cotation :" & vbCr & "Sélectionner les éléments à coter")
                Me.ContextMenu = MenuCotes
                HelpProvider1.SetHelpKeyword(Me, "Bouton COTE (2D)")
            Case "TEXTE"
                Mode = "Texte"
                AfficheInfoBulle("Texte :" & vbCr & "Pointer la position du texte")
                Me.ContextMenu = MenuTexte
                HelpProvider1.SetHelpKeyword(Me, "Bouton TEXTE (2D)")
            Case "ZONE"
                Mode = "Zone"
                ' A new zone starts from an empty outline and takes the default colour until one
                ' is chosen in its menu.
                CouleurImposée = Color.Empty
                AfficheInfoBulle("Zone : Sélectionner les éléments du contour" & vbCr & "<Return> ou <Entrée> pour valider")
                Me.ContextMenu = MenuZone
                HelpProvider1.SetHelpKeyword(Me, "Bouton ZONE (2D)")
            Case "SYMBOLE"
                Mode = "Symbole"
                AfficheInfoBulle("Symbole :" & vbCr & "Pointer la position du symbole")
                ' No symbol is in hand yet: Symboliser attaches its menu once one is placed.
                Me.ContextMenu = Nothing
                HelpProvider1.SetHelpKeyword(Me, "Bouton SYMBOLE (2D)")
        End Select
    End Sub


    'Création de cercle, centre + point
    Private Sub MnuCercleCentrePoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercleCentrePoint.Click
        ' Uses the same Mode and tooltip as the CERCLE toolbar button, so this item returns the
        ' sheet to the default circle tool.
        Mode = "Cercle Centre+Point"
        HelpProvider1.SetHelpKeyword(Me, "Centre et point (cercle 2D)")
        AfficheInfoBulle("Création de cercle:" & vbCr & "Centre et point")
    End Sub
    'Création de cercle, centre + rayon
    Private Sub MnuCercleCentreRayon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercleCentreRayon.Click
        Mode = "Cercle Centre+Rayon"
        HelpProvider1.SetHelpKeyword(Me, "Centre et rayon (cercle 2D)")
        AfficheInfoBulle("Création de cercle:" & vbCr & "Centre et rayon")
    End Sub

    Private Sub MnuCercleConcentrique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercleConcentrique.Click
        ' This Mode is not set by the CERCLE toolbar button, which starts Centre+Point instead.
        Mode = "Cercle Concentrique"
        HelpProvider1.SetHelpKeyword(Me, "Concentrique (cercle 2D)")
        AfficheInfoBulle("Création de cercle:" & vbCr & "Concentrique")
    End Sub

    'Création de cercle, trois points
    Private Sub MnuCercle3Points_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercle3Points.Click
        Mode = "Cercle 3 points"
        HelpProvider1.SetHelpKeyword(Me, "Trois points (cercle 2D)")
        AfficheInfoBulle("Création de cercle:" & vbCr & "Définir 3 points")
    End Sub

    'Création de cercle, tangent à 1, 2 ou 3 droites/cercles
    'N.B. : Pas de fonction tangent à 3 points
    Private Sub MnuCercleTangent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCercleTangent.Click
        Mode = "Cercle tangent"
        HelpProvider1.SetHelpKeyword(Me, "Tangent (cercle 2D)")
        AfficheInfoBulle("Création de cercle tangent:" & vbCr & "Sélection des éléments tangents" & vbCr & "ou du centre")
    End Sub


#End Region

#Region "Menu sélection filtrée"

    Private Sub MenuSélectionner_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSélectionner.Popup
        ' Each opening rebuilds the filter list from scratch: every item is hidden, the all-types
        ' item is shown, then one item for each kind whose name appears in Entités.
        Dim Élément As MenuItem
        For Each Élément In MenuSélectionner.MenuItems
            Élément.Visible = False
        Next Élément
        MnuSélectionnerTousTypes.Visible = True
        ' InStr searches Entités as plain text, so kinds are matched by substring. Example: with
        ' Entités = "Droite Cercle Courbe de Bézier Courbe JaltaRio", as set by Segmenter, Limiter
        ' and Raccorder, the Droites, Cercles and Courbes items appear, while Points, Cotes,
        ' Textes, Zone and Symbole stay hidden.
        If InStr(Entités, "Point") > 0 Then MnuSélectionnerPoints.Visible = True
        If InStr(Entités, "Droite") > 0 Then MnuSélectionnerDroites.Visible = True
        If InStr(Entités, "Cercle") > 0 Then MnuSélectionnerCercles.Visible = True
        ' Both curve kinds share the one Courbes item.
        If InStr(Entités, "Courbe de Bézier") > 0 Then MnuSélectionnerCourbes.Visible = True
        If InStr(Entités, "Courbe JaltaRio") > 0 Then MnuSélectionnerCourbes.Visible = True
        If InStr(Entités, "Cote") > 0 Then MnuSélectionnerCotes.Visible = True
        If InStr(Entités, "Texte") > 0 Then MnuSélectionnerTextes.Visible = True
        If InStr(Entités, "Zone") > 0 Then MnuSélectionnerZone.Visible = True
        If InStr(Entités, "Symbole") > 0 Then MnuSélectionnerSymbole.Visible = True
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub
#End Region

#Region "Menus Courbes"
    'Création de courbe Parallèle
    Private Sub MnuCourbeParallèle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeParallèle.Click
        Mode = "Courbe parallèle"
        HelpProvider1.SetHelpKeyword(Me, "Courbe parallèle (2D)")
        AfficheInfoBulle("Création de courbe parallèle:" & vbCr & "Sélectionnner une courbe" & vbCr & "et un point de passage")
    End Sub
    'Lance le segmenteur
    Private Sub MnuModifierSegmenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifierSegmenter.Click
        ' Mode and Entités are set together, with MenuSélectionner as the context menu, so the
        ' filter menu opened during segmenting offers only the kinds this tool works on.
        Mode = "Segmenter"
        HelpProvider1.SetHelpKeyword(Me, "Segmenter")
        AfficheInfoBulle("SEGMENTER : Sélectionner une" & vbCr & "droite, un cercle ou une courbe," & vbCr & " et un point de coupure")
        Me.ContextMenu = MenuSélectionner
        Entités = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
    End Sub

    'Calcule un lieu de courbe
    Private Sub MnuPointsLieu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPointsLieu.Click
        ' Only Mode is set here, with no tooltip or help keyword.
        Mode = "Lieu de courbe"
    End Sub

    ''' <summary>
    ''' Adds every point of the curve found near the cursor as a separate Point3D entity: the Points
    ''' of a CourbeLT or the Lieu of a Bézier. The picked curve is also kept in CourbeLT1 or
    ''' Bézier1.
    ''' </summary>
    Private Sub LieuDeCourbe()
        Dim CrbLT As CourbeLT
        Dim Crb As Bézier
        Dim PtsLt, PtsCrb As Coordonnées
        Dim NomEntité As String = "Courbe JaltaRio Courbe de Bézier"
        ' Repère is given both curve names as the allowed kinds. The tests below match only if it
        ' leaves a single kind name in NomEntité; if the combined string is left unchanged,
        ' neither branch runs and only the refresh happens. Rep is then used as the key of the
        ' curve in Géométrie.
        Rep = Repère(NomEntité, Où, Près, Nothing, Dans)
        If NomEntité = "Courbe JaltaRio" Then
            CrbLT = CType(Géométrie.Item(Rep), CourbeLT)
            CourbeLT1 = CrbLT
            For Each PtsLt In CrbLT.Points
                Géométrie.Add(New Point3D(PtsLt))
            Next PtsLt
        End If
        If NomEntité = "Courbe de Bézier" Then
            Crb = CType(Géométrie.Item(Rep), Bézier)
            Bézier1 = Crb
            For Each PtsCrb In Crb.Lieu
                Géométrie.Add(New Point3D(PtsCrb))
            Next PtsCrb
        End If
        Me.Refresh()
    End Sub

#End Region

    'Bascule le cadrillage
    Private Sub MnuAffichageCadrillage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageCadrillage.Click
        ' Toggles the grid. The grid context menu is attached only when the grid is switched on;
        ' switching it off leaves whatever context menu was already there.
        Dessin1.CadrillageActif = Not Dessin1.CadrillageActif
        HelpProvider1.SetHelpKeyword(Me, "Quadrillage")

        If Dessin1.CadrillageActif = True Then
            AfficheInfoBulle("Cadrillage actif")
            Me.ContextMenu = MenuQuadrillage
        End If
        Me.Refresh()
    End Sub

#Region "Menus Texte"

    Private Sub MnuTexteAlignement_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTexteAlignement.Select
        AfficheInfoBulle("Editer un texte: Alignement")
        HelpProvider1.SetHelpKeyword(Me, "Alignement (Editer un texte)")

        ' Alignement codes are 0 centred, 1 left and 2 right, as set by the three click handlers
        ' below; any other value leaves the check marks unchanged.
        If Alignement = 0 Then
            MnuTexteAlignGauche.Checked = False
            MnuTexteAlignCentré.Checked = True
            MnuTexteAlignDroite.Checked = False
        End If
        If Alignement = 1 Then
            MnuTexteAlignGauche.Checked = True
            MnuTexteAlignCentré.Checked = False
            MnuTexteAlignDroite.Checked = False
        End If
        If Alignement = 2 Then
            MnuTexteAlignGauche.Checked = False
            MnuTexteAlignCentré.Checked = False
            MnuTexteAlignDroite.Checked = True
        End If
    End Sub

    Private Sub MnuTexteAlignGauche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexteAlignGauche.Click
        ' Alignement is set first so that Texte1 carries the new value when passed to RangerEdité;
        ' the selection is then emptied and the text shown again.
        Alignement = 1
        Texte1.Alignement = Alignement
        RangerEdité(Texte1)
        EntitésSélectionnées = New Collection
        Voir(Texte1)
        AfficheInfoBulle("Texte aligné à gauche")
    End Sub

    Private Sub MnuTexteAlignCentré_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexteAlignCentré.Click
        ' Centred is code 0, the value the Select handler maps to the Centré check mark.
        Alignement = 0
        Texte1.Alignement = Alignement
        RangerEdité(Texte1)
        EntitésSélectionnées = New Collection

        Voir(Texte1)
        AfficheInfoBulle("Texte centré")
    End Sub

    Private Sub MnuTexteAlignDroite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexteAlignDroite.Click
        Alignement = 2
        Texte1.Alignement = Alignement
        RangerEdité(Texte1)
        EntitésSélectionnées = New Collection
        Voir(Texte1)
        AfficheInfoBulle("Texte aligné à droite")
    End Sub
#End Region

    'Limiteur (Segmentateur)
    Private Sub MnuModifierLimiter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifierLimiter.Click
        ' Limiter, Segmenter and Raccorder share the same kind filter, so the selection menu
        ' offers lines, circles and both curve kinds for each of them.
        Mode = "Limiter"
        HelpProvider1.SetHelpKeyword(Me, "Limiter")
        AfficheInfoBulle("LIMITER: Sélectionner une" & vbCr & "droite, un cercle ou une courbe," & vbCr & " et un point limite")
        Me.ContextMenu = MenuSélectionner
        Entités = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
    End Sub

    'Lance le raccordeur
    Private Sub MnuModifierRaccorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifierRaccorder.Click
        Mode = "Raccorder"
        HelpProvider1.SetHelpKeyword(Me, "Raccorder")
        AfficheInfoBulle("RACCORDER: Sélectionner des" & vbCr & "droites, cercles ou courbes," & vbCr & " à raccorder par un rayon")
        Me.ContextMenu = MenuSélectionner
        Entités = "Droite Cercle Courbe de Bézier Courbe JaltaRio"

    End Sub

    'Lance l'outil Translation numérique
    Private Sub MnuDéplacementTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDéplacementTranslation.Click
        Mode = "Déplacement Translation"
        AfficheInfoBulle("Sélectionner le départ et arrivée de la translation")
        HelpProvider1.SetHelpKeyword(Me, "Translation (dessin 2D)")
        ' The translation tool attaches no context menu, unlike the Modifier tools, which attach
        ' the filter menu.
        Me.ContextMenu = Nothing
    End Sub

    ''' <summary>
    ''' Defines a translation by two points, the start then the end (Defpoint, so a point, an end
    ''' or an intersection can be taken, and Shift types it). The start is kept in Point1, which
    ''' MenuInitialise leaves hidden (Visible False) until the first click. The translation
    ''' (Matrice identity, Vecteur = end − start) is added to Déplacements and becomes the current
    ''' one, and the sheet goes on to "Déplacer".
    ''' </summary>
    Private Sub DéplacementTranslation(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' A point refused by Defpoint changes nothing, so the start or end can simply be picked
        ' again.
        If Not Defpoint(X, Y, Z, H, V) Then Exit Sub
        ' A hidden Point1 means no start is held yet, so this point becomes the start, is shown,
        ' and the routine waits for the end.
        If Not Point1.Visible Then
            Point1 = New Point3D(X, Y, Z)
            Voir(Point1)
            AfficheInfoBulle("TRANSLATION: sélectionner l'arrivée")
            Exit Sub
        End If
        Dim Translation As Déplacement
        ' Matrice is sized 3×3 and only its diagonal is set; the other entries stay 0, so the move
        ' is a pure translation.
        ReDim Translation.Matrice(2, 2)
        Translation.Matrice(0, 0) = 1
        Translation.Matrice(1, 1) = 1
        Translation.Matrice(2, 2) = 1
        ' Example: start (10, 20, 0) and end (15, 18, 0) give Vecteur (5, −2, 0).
        Translation.Vecteur = New Vecteur(X - Point1.X, Y - Point1.Y, Z - Point1.Z)
        Translation.Typ = "Translation"
        ' Names are numbered from the count of existing moves: with two already in Déplacements,
        ' the new one is "Translation 3".
        Translation.Nom = "Translation " & CStr(Déplacements.Count + 1)
        ' Point1 is replaced before NouveauDéplacement runs, so this start point is not reused for
        ' the next translation.
        Point1 = New Point3D
        NouveauDéplacement(Translation)
    End Sub

End Class
