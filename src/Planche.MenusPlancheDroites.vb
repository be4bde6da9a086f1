' Serves the drawing sheet's menus and the click tools that delete or recolour elements, change
' the view and build 2D lines. The menu handlers mostly set the shared Mode string, the context
' menu, the help keyword and an info tip. The tools work from a click, given as coordinates or
' read from the shared Où, and ask Repère for the nearest element of the kinds they want.
' Multi-click tools keep what was picked in the shared Point1, Droite1 and Cercle1, and the
' clicked points in Où1. They use its Visible flag to tell a first click from a later one, and
' reset it once a line is made. Each change to Géométrie is followed by PetitPoucet, while
' rotation and mirror instead compose a new matrix into Dessin1.Matrice and call Encadrement.
Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region "DECLARATIONS"
    ' The clicked points of the lines or circles picked by the multi-click tools, kept with them.
    Dim Où1, Où2, Où3 As Coordonnées

#End Region

#Region " Vues 2D usuelles "
    ''' <summary>
    ''' Deletes the element under the click. If that element belongs to a figure (LienFigure above
    ''' zero), it deletes every point, line, circle, Bézier curve and CourbeLT that shares that
    ''' figure's Lien. Elements of other kinds in the figure stay.
    ''' </summary>
    Private Sub Supprimer()
        ' Nature goes in as the list of kinds that may be picked; Repère replaces it with the kind
        ' it found, or "Rien".
        Dim Nature As String = Entités
        Rep = Repère(Nature, Où, Près, Sauf, Effacés)

        ' When nothing is near the click, the sheet is redrawn and a hidden zone clicked earlier
        ' (IZoneCliquée) is deleted instead, but only if zones are among the pickable kinds.
        If Nature = "Rien" Then
            Dessin1.Refresh()
            If IZoneCliquée = 0 Then Exit Sub
            If InStr(Entités, "Zone") And Géométrie.Item(IZoneCliquée).Visible = False Then
                Nature = "Zone"
                Rep = IZoneCliquée
            Else
                Exit Sub
            End If
        End If

        Dim objet As Object
        objet = Géométrie.Item(Rep)

        ' LienFigure gives the number of the figure the object belongs to; zero or less means the
        ' object stands alone and only it is removed.
        FigureCourante = LienFigure(objet)

        If FigureCourante > 0 Then

            '******************************************
            'Nous allons supprimer tous les éléments objets
            'de la figure.
            '********************************************

            Dim Item As Integer
            Dim H As Object    'Pour identifier les types de figures
            Dim Ch As String    'Pour recevoir le nom du type d'objet

            ' Géométrie is a 1-based Collection, so Item starts at 1 on the first pass. After each
            ' Remove, Item is stepped back so that the element that slid into the freed slot is
            ' tested on the next pass.
            Do
                Item = Item + 1
                H = Géométrie.Item(Item)
                ' The kinds are told apart by their full nested type names, so these strings must
                ' match the module and class names exactly or nothing of that kind is removed.
                Ch = H.GetType.ToString

                '**********************************
                'Pour les points
                '******************************

                If Ch = "Vallevo.ModuleGéométrie+Point3D" Then
                    Point1 = CType(H, Point3D)
                    If Point1.Lien = FigureCourante Then
                        Géométrie.Remove(Item)
                        Item = Item - 1
                    End If
                    Point1 = Nothing
                End If

                '***************************************
                'Pour les droites
                '
                If Ch = "Vallevo.ModuleGéométrie+Droite" Then
                    Droite1 = CType(Géométrie.Item(Item), Droite)
                    If Droite1.Lien = FigureCourante Then
                        Géométrie.Remove(Item)
                        Item = Item - 1
                    End If
                    Droite1 = Nothing
                End If

                '*************************************
                'Pour les cercles
                '
                If Ch = "Vallevo.ModuleGéométrie+Cercle" Then
                    Cercle1 = CType(Géométrie.Item(Item), Cercle)
                    If Cercle1.Lien = FigureCourante Then
                        Géométrie.Remove(Item)
                        Item = Item - 1
                    End If
                    Cercle1 = Nothing
                End If

                '***************************************
                '
                'Pour les courbes de Bézier
                '

                If Ch = "Vallevo.ModuleGéométrie+Bézier" Then
                    Bézier1 = CType(Géométrie.Item(Item), Bézier)
                    If Bézier1.Lien = FigureCourante Then
                        Géométrie.Remove(Item)
                        Item = Item - 1
                    End If
                    Bézier1 = Nothing
                End If

                '******************************************
                '
                'Pour les courbes polynomiales
                '

                If Ch = "Vallevo.ModuleGéométrie+CourbeLT" Then
                    CourbeLT1 = CType(Géométrie.Item(Item), CourbeLT)
                    If CourbeLT1.Lien = FigureCourante Then
                        Géométrie.Remove(Item)
                        Item = Item - 1
                    End If
                    CourbeLT1 = Nothing
                End If

            Loop Until Item = Géométrie.Count

        Else

            '********************************************************
            'L'entité étudiée est isolée
            '*********************************************************

            Géométrie.Remove(Rep)
        End If

        ' PetitPoucet runs before the repaint, and ListeEffacés runs after it.
        PetitPoucet()
        Me.Refresh()
        ListeEffacés()
    End Sub

    ''' <summary>
    ''' Each Affichage handler flips one display flag and repaints at once. The help keyword then
    ''' follows the last option touched.
    ''' </summary>
    Private Sub MnuAffichageCartouche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageCartouche.Click
        Dessin1.VoirBordure = Not Dessin1.VoirBordure
        Me.Refresh()
        HelpProvider1.SetHelpKeyword(Me, "Cadre et cartouche")
    End Sub

    Private Sub MnuAffichageEffacés_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageEffacés.Click
        VoirEffacés = Not VoirEffacés
        Me.Refresh()
        HelpProvider1.SetHelpKeyword(Me, "Tracer les éléménts effacés (dessin 2D)")
    End Sub

    Private Sub MnuAffichageInfoBulle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageInfoBulle.Click
        InfoBulle = Not InfoBulle
        Me.Refresh()
        HelpProvider1.SetHelpKeyword(Me, "Info-bulles (dessin 2D)")
    End Sub

    Private Sub MnuAffichage3D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichage3D.Click
        Voir3D = Not Voir3D
        Me.Refresh()
        HelpProvider1.SetHelpKeyword(Me, "Voir les éléments 3D dans un dessin 2D")
    End Sub

    ''' <summary>
    ''' The four line-style handlers only set Mode and bring back the selection context menu; no
    ''' line is changed until an element is picked afterwards.
    ''' </summary>
    Private Sub MnuTraitsFins_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTraitsFins.Click
        Mode = "Trait : Fin"                                           'Nature de trait
        Me.ContextMenu = MenuSélectionner
        AfficheInfoBulle("Nature de trait : FIN" + vbCr + "Sélectionner une droite, un cercle," + vbCr + "ou une courbe")
    End Sub

    Private Sub MnuTraitsForts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTraitsForts.Click
        Mode = "Trait : Fort"
        Me.ContextMenu = MenuSélectionner
        AfficheInfoBulle("Nature de trait : FORT" + vbCr + "Sélectionner une droite, un cercle," + vbCr + "ou une courbe")
    End Sub

    Private Sub MnuTraitsMixtes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTraitsMixtes.Click
        Mode = "Trait : Mixte"
        Me.ContextMenu = MenuSélectionner
        AfficheInfoBulle("Nature de trait : MIXTE" + vbCr + "Sélectionner une droite, un cercle," + vbCr + "ou une courbe")
    End Sub

    Private Sub MnuTraitsPointillés_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTraitsPointillés.Click
        Mode = "Trait : Pointillé"
        Me.ContextMenu = MenuSélectionner
        AfficheInfoBulle("Nature de trait : POINTILLE" + vbCr + "Sélectionner une droite, un cercle," + vbCr + "ou une courbe")
    End Sub

    ''' <summary>
    ''' Picks the colour given to later picked elements and to every line these tools create. The
    ''' dialog opens on the colour now in use.
    ''' </summary>
    Private Sub MnuTraitCouleur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTraitCouleur.Click
        AfficheInfoBulle("Couleur")
        ColorDialog1.Color = CouleurParDéfaut              'Couleur active memorisée
        If ColorDialog1.ShowDialog = DialogResult.OK Then  'Si OK on continue
            ' The paper colour is refused: the sub leaves without changing Mode, so the colour
            ' tool is not armed.
            If ColorDialog1.Color.Equals(CouleurPapier) Then 'Avertissement couleur du fond
                MsgBox("Il n'est pas judicieux d'utiliser cette couleur" & vbCr & "C'est la couleur du fond", MsgBoxStyle.Information, "ATTENTION")
                Exit Sub
            Else
                CouleurParDéfaut = ColorDialog1.Color
                ' Adds how far each channel is from 255; below 256 the colour is kept but flagged
                ' as light. For example, R=G=B=170 gives 85×3=255 and warns, while 169 gives 258
                ' and does not.
                If (255 - CouleurParDéfaut.R + 255 - CouleurParDéfaut.G + 255 - CouleurParDéfaut.B) < 256 Then
                    MsgBox("Cette couleur claire n'est pas très adaptée pour un dessin sur fond blanc", MsgBoxStyle.Information, "ATTENTION")
                End If
            End If
        End If

        ' Reached also when the dialog is cancelled, in which case the tool is armed with the
        ' colour already in use.
        Mode = "Traits de couleur"  'Modification de la couleur du trait
        Me.ContextMenu = MenuSélectionner
        AfficheInfoBulle("Couleur" + vbCr + "Sélectionner un élément")
    End Sub

    ''' <summary>
    ''' Gives the picked element the current colour by taking it out of Géométrie and putting it
    ''' back at the same index. Its place in the collection, and so any index other code holds, is
    ''' kept.
    ''' </summary>
    Private Sub TraitCouleur()

        Dim Nature As String = Entités
        Rep = Repère(Nature, Où, Près, Sauf, Dans)

        If Nature = "Rien" Then Exit Sub

        Dim Objet As Object
        Objet = Géométrie.Item(Rep)
        ' Late-bound: every pickable kind is expected to expose a Couleur property.
        Objet.Couleur = CouleurParDéfaut
        Géométrie.Remove(Rep)
        ' After Remove the collection is one shorter. For example, with 5 items and Rep=5, Count
        ' becomes 4, so the object is appended and lands at 5 again. With Rep=2 it is inserted
        ' before the new item 2, which is back at 2.
        If Rep > Géométrie.Count Then
            Géométrie.Add(Objet)
        Else
            Géométrie.Add(Objet, , Rep)
        End If
        PetitPoucet()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The 3D import entry is enabled only while Dessin1.Hors holds elements.
    ''' </summary>
    Private Sub MnuPlanche_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPlanche.Select
        MenuInitialise()
        Me.ContextMenu = Nothing

        If Dessin1.Hors.Count = 0 Then
            MnuPlanche3D.Enabled = False
        Else
            MnuPlanche3D.Enabled = True
        End If
        AfficheInfoBulle("Définition de la vue" + vbCr + "et du format de dessin")
        HelpProvider1.SetHelpKeyword(Me, "Planche")
        MontrerMenu(sender, MnuPlanche)
    End Sub

    ''' <summary>
    ''' Applies a new paper size and moves the toolbar to suit it. A zero width or height leaves the
    ''' sheet unchanged and skips the repaint.
    ''' </summary>
    Private Sub MnuPlancheFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPlancheFormat.Click
        HelpProvider1.SetHelpKeyword(Me, "Format")
        Dim EditeurFormat1 As New EditeurFormat
        EditeurFormat1.Aide("Format")
        Me.ContextMenu = Nothing
        EditeurFormat1.initialisation(Dessin1)
        If EditeurFormat1.ShowDialog = DialogResult.OK Then
            If EditeurFormat1.Largeur = 0 Or EditeurFormat1.hauteur = 0 Then EditeurFormat1.Dispose() : Exit Sub
            ' A wider-than-high sheet (say 297 by 210) puts the toolbar along the top and gives
            ' the drawing the rest of the height; otherwise the toolbar goes to the left.
            If EditeurFormat1.Largeur > EditeurFormat1.hauteur Then
                BarreOutils.Dock = DockStyle.Top
                Dessin1.Top = BarreOutils.Height
                Dessin1.Height = Me.ClientSize.Height - BarreOutils.Height
                Dessin1.Left = 0
                Dessin1.Width = Me.ClientSize.Width
            Else
                BarreOutils.Dock = DockStyle.Left
                Dessin1.Top = 0
                Dessin1.Height = Me.ClientSize.Height
                Dessin1.Left = BarreOutils.Width
                Dessin1.Width = Me.ClientSize.Width
            End If
            ' Reformater is given the new size only after the drawing control has been placed.
            Dessin1.Reformater(EditeurFormat1.Largeur, EditeurFormat1.hauteur)
        End If
        EditeurFormat1.Dispose()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The drawing scale changes only on OK, but the overall ratio and the frame are recomputed in
    ''' either case.
    ''' </summary>
    Private Sub MnuPlancheEchelle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPlancheEchelle.Click
        HelpProvider1.SetHelpKeyword(Me, "Echelle")
        Dim EditeurEchelle1 As New EditeurEchelle
        EditeurEchelle1.Aide("Echelle")
        Me.ContextMenu = Nothing
        EditeurEchelle1.Initialisation(Dessin1.EchDessin)
        If EditeurEchelle1.ShowDialog = DialogResult.OK Then
            Dessin1.EchDessin = EditeurEchelle1.Echelle
        End If
        EditeurEchelle1.Dispose()
        ' RapportGlobal is the product of the drawing scale, the screen scale and the zoom. For
        ' example, 0.5 × 4 × 2 gives 4.
        Dessin1.RapportGlobal = Dessin1.EchDessin * Dessin1.EchEcran * Dessin1.Zoom
        Dessin1.Encadrement()
        Me.Refresh()
        EditeurEchelle1.Dispose()
    End Sub

    Private Sub MnuPlancheTitre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPlancheTitre.Click
        HelpProvider1.SetHelpKeyword(Me, "Titre")
        Me.ContextMenu = Nothing
        ' The title is shown in capitals in the window caption and stored in Dessin1.Titre as
        ' well.
        Me.Text = UCase(InputBox("Titre du dessin", "TITRE", Dessin1.Titre))
        ' Each double quote becomes two single quotes. A title typed as A"B is stored as A''B.
        Me.Text = Me.Text.Replace(Chr(34), "''")
        Dessin1.Titre = Me.Text
        Me.Refresh()
    End Sub

    Private Sub MnuPlancheOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPlancheOrigine.Click
        ' Only arms the mode; the new origin is taken from a later click.
        Mode = "Origine Vue"
        Me.ContextMenu = Nothing  'Désolidarisation du menu clic droit pour ne pas le casser
        AfficheInfoBulle("Origine de la vue :" + vbCr + "Position du référentiel dans le dessin")
        HelpProvider1.SetHelpKeyword(Me, "Origine")
    End Sub

    ''' <summary>
    ''' Turns the view within the sheet plane by the angle typed, a quarter turn by default.
    ''' Annotations tagged to this sheet would not follow the matrix, so the turn is refused while
    ''' any exist.
    ''' </summary>
    Private Sub MPlancheRotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MPlancheRotation.Click
        HelpProvider1.SetHelpKeyword(Me, "Rotation planche")
        Dim flag As Boolean = False
        Me.ContextMenu = Nothing
        ' Only cotes, texts, zones and symbols whose Tag equals this form's Tag block the turn;
        ' those of other sheets are ignored.
        For Each o As Object In Géométrie
            Select Case o.GetType.ToString
                Case "Vallevo.ModuleGéométrie+Cote"
                    If CType(o, Cote).Tag = Me.Tag Then flag = True
                Case "Vallevo.ModuleGéométrie+Texte"
                    If CType(o, Texte).Tag = Me.Tag Then flag = True
                Case "Vallevo.ModuleGéométrie+Zone"
                    If CType(o, Zone).Tag = Me.Tag Then flag = True
                Case "Vallevo.ModuleGéométrie+Symbole"
                    If CType(o, Symbole).Tag = Me.Tag Then flag = True
            End Select
        Next
        If flag Then
            MsgBox("On ne peut pas pivoter un dessin s'il contient des cotes, textes, symboles ou zones", MsgBoxStyle.Information, "ATTENTION")
        Else
            Dim M1(2, 2) As Double
            Dim M2(2, 2) As Double
            Dim Editeur1 As New EditeurAngle
            Editeur1.Text = "ANGLE"
            Editeur1.Nombre = Math.PI / 2
            If Editeur1.ShowDialog = DialogResult.OK Then
                ' The angle is negated before the matrix is built. With the default π/2, Angle1 is
                ' −π/2, giving cos 0 and sin −1, so M2 rows are (0,1,0), (−1,0,0), (0,0,1).
                Angle1 = -Editeur1.Nombre
                M2(0, 0) = Math.Cos(Angle1) '**Matrice de rotation**
                M2(0, 1) = -Math.Sin(Angle1)
                M2(1, 0) = Math.Sin(Angle1)
                M2(1, 1) = Math.Cos(Angle1)
                ' M2(2,2)=1 keeps depth unchanged; only the two sheet axes turn.
                M2(2, 2) = 1
                ' ProdMat writes the product of the current matrix and M2 into M1, which then
                ' becomes the view matrix.
                ProdMat(M1, Dessin1.Matrice, M2)    '*** Matrice courante ***
                Dessin1.Matrice = M1
                Dessin1.Encadrement()
                Me.Refresh()
            End If
            Editeur1.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Flips the view left to right, refused for the same reason and in the same cases as the
    ''' rotation.
    ''' </summary>
    Private Sub MnuPlancheMiroir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPlancheMiroir.Click
        HelpProvider1.SetHelpKeyword(Me, "Miroir")
        Dim Flag As Boolean = False
        Me.ContextMenu = Nothing
        For Each o As Object In Géométrie
            Select Case o.GetType.ToString
                Case "Vallevo.ModuleGéométrie+Cote"
                    If CType(o, Cote).Tag = Me.Tag Then Flag = True
                Case "Vallevo.ModuleGéométrie+Texte"
                    If CType(o, Texte).Tag = Me.Tag Then Flag = True
                Case "Vallevo.ModuleGéométrie+Zone"
                    If CType(o, Zone).Tag = Me.Tag Then Flag = True
                Case "Vallevo.ModuleGéométrie+Symbole"
                    If CType(o, Symbole).Tag = Me.Tag Then Flag = True
            End Select
        Next
        If Flag Then
            MsgBox("On ne peut pas retourner un dessin s'il contient des cotes, textes, symboles ou zones", MsgBoxStyle.Information, "ATTENTION")
        Else
            Dim M1(2, 2) As Double
            Dim M2(2, 2) As Double

            ' The matrix negates the first and third axes and keeps the second, so depth is
            ' reversed together with the horizontal.
            M2(0, 0) = -1 '**Matrice de retournement**
            M2(1, 1) = 1
            M2(2, 2) = -1

            ProdMat(M1, Dessin1.Matrice, M2)    '*** Matrice courante ***
            Dessin1.Matrice = M1
            ' Depth and horizontal centring follow the flip. For example, with paper 420 wide and
            ' CentrageH 100, CentrageH becomes 320, and H0 is that value converted to screen
            ' units.
            Dessin1.Profondeur = -Dessin1.Profondeur
            Dessin1.CentrageH = Dessin1.LargeurPapier - Dessin1.CentrageH
            Dessin1.H0 = Dessin1.CentrageH * Dessin1.EchEcran * Dessin1.Zoom
            Dessin1.Encadrement()
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Forces 3D elements on screen so one can be picked for projection. The tip depends on
    ''' Hors.Count.
    ''' </summary>
    Private Sub MnuPlanche3D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPlanche3D.Click
        Mode = "Importer: Projection 3D > 2D"               'Importer du 3D dans la Planche
        Me.ContextMenu = MenuSélectionner      'Restauration du menu contextuel
        Voir3D = True
        Me.Refresh()
        HelpProvider1.SetHelpKeyword(Me, "Importer 3D")
        If Hors.Count = 0 Then
            AfficheInfoBulle("IMPORTER : Projection" & vbCr & "Il n'y a pas d'élément 3D" & vbCr & "à projeter dans le plan du dessin")
        Else
            AfficheInfoBulle("IMPORTER : Projection" & vbCr & "Sélectionner un élément 3D")
        End If
    End Sub

    ''' <summary>
    ''' Entités lists the kinds the move tool may pick. The tool is armed only when at least one
    ''' Déplacement exists; otherwise Mode is cleared and the inverse entry disabled.
    ''' </summary>
    Private Sub MnuDéplacement_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDéplacement.Select
        MenuInitialise()
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio  Cercle Cote Texte Zone Symbole"
        If Déplacements.Count > 0 Then
            Mode = "Déplacer"
            MnuDéplacementInverse.Enabled = True
        Else
            Mode = ""
            MnuDéplacementInverse.Enabled = False
        End If
        ' The menu entry shows the opposite of the current copy setting, so clicking it offers the
        ' other choice.
        If Copie Then MnuDéplacementCopie.Text = "Sans copie" Else MnuDéplacementCopie.Text = "Avec copie"
        HelpProvider1.SetHelpKeyword(Me, "Déplacement / Transformation 2D")
        Me.ContextMenu = MenuSélectionner  'Restauration du menu contextuel
        If Déplacements.Count = 0 Then AfficheInfoBulle("Pas de déplacement défini" & vbCr & "Définir un déplacement") Else If Copie Then _
           AfficheInfoBulle("Sélectionner l'élément à déplacer" & vbCr & Déplacement1.Nom & vbCr & "Avec copie") Else _
           AfficheInfoBulle("Sélectionner l'élément à déplacer" & vbCr & Déplacement1.Nom & vbCr & "Sans copie")
        MontrerMenu(sender, MnuDéplacement)
    End Sub

    Private Sub MnuModifier_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModifier.Select
        MenuInitialise()
        Me.ContextMenu = Nothing
        HelpProvider1.SetHelpKeyword(Me, "Modifier un dessin")
    End Sub

    ''' <summary>
    ''' The line-tool menu handlers only set Mode, the help keyword and the tip; the geometry is
    ''' built by the matching sub when the sheet is clicked.
    ''' </summary>
    Private Sub MnuDroite2Points_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroite2Points.Click
        Mode = "Droite: 2 points"       'Création de droite avec deux points
        AfficheInfoBulle("Droite: 2 Points")
        HelpProvider1.SetHelpKeyword(Me, "Droite 2 points (2D)")
    End Sub

    Private Sub MnuDroiteHorizontale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteHorizontale.Click
        Mode = "Droite horizontale"      'Création d'une droite horizontale
        HelpProvider1.SetHelpKeyword(Me, "Droite horizontale")
        AfficheInfoBulle("Création de droite horizontale:" & vbCr & "définir un point de passage" & vbCr & "SHIFT = valeur numérique")
    End Sub

    ''' <summary>
    ''' Builds a horizontal line through the click spanning the sheet between the margins. Its ends
    ''' are set in sheet coordinates, then brought back to model space through the view matrix.
    ''' </summary>
    Private Sub DroiteHorizontale(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)

        ' Defpoint may refuse the click, and then no line is made.
        If Defpoint(X, Y, Z, H, V) = False Then Exit Sub

        Dim Droite1 As New Droite(0, 1)
        With Droite1
            ' The ends are the paper limits inside Marge, measured from the origin at CentrageH
            ' and divided by EchDessin to give drawing units. For example, with width 420,
            ' CentrageH 210, Marge 10 and scale 1, X runs from 200 to −200.
            .Pt0.X = (Dessin1.LargeurPapier - (Dessin1.CentrageH + Marge)) / Dessin1.EchDessin
            .Pt0.Y = V
            .Pt0.Z = Dessin1.Profondeur
            .Pt1.X = (Marge - Dessin1.CentrageH) / Dessin1.EchDessin
            .Pt1.Y = V
            .Pt1.Z = Dessin1.Profondeur
            ' Démonter maps the sheet-space line back through Dessin1.Matrice; the result replaces
            ' Droite1.
            Droite1 = CType(ModuleGéométrie.Démonter(Droite1, Dessin1.Matrice, Nothing), Droite)
            .Couleur = CouleurParDéfaut
            .Largeur = 1
            .Visible = True
        End With

        Géométrie.Add(Droite1)
        PetitPoucet()
        Me.Refresh()
    End Sub

    Private Sub MnuDroiteVerticale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteVerticale.Click
        Mode = "Droite verticale"        'Création d'une droite verticale
        HelpProvider1.SetHelpKeyword(Me, "Droite verticale")
        AfficheInfoBulle("Création de droite verticale:" & vbCr & "définir un point de passage" & vbCr & "SHIFT = valeur numérique")
    End Sub

    ''' <summary>
    ''' Builds a vertical line through the click's H, spanning the sheet height inside the margins,
    ''' in the same way as the horizontal one.
    ''' </summary>
    Private Sub DroiteVerticale(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)

        If Defpoint(X, Y, Z, H, V) = False Then Exit Sub

        Dim Droite1 As New Droite(0, 1)
        With Droite1
            .Pt0.X = H
            ' For example, with height 297, CentrageV 148, Marge 10 and scale 1, Y runs from
            ' (10+148+10−297) = −129 to (148−10) = 138.
            .Pt0.Y = (10 + Dessin1.CentrageV + Marge - Dessin1.HauteurPapier) / Dessin1.EchDessin
            .Pt0.Z = Dessin1.Profondeur
            .Pt1.X = H
            .Pt1.Y = (Dessin1.CentrageV - Marge) / Dessin1.EchDessin
            .Pt1.Z = Dessin1.Profondeur
            Droite1 = CType(ModuleGéométrie.Démonter(Droite1, Dessin1.Matrice, Nothing), Droite)
            .Couleur = CouleurParDéfaut
            .Largeur = 1
            .Visible = True
        End With

        Géométrie.Add(Droite1)
        PetitPoucet()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Adds a line a tool has made to Géométrie, in the default colour, 1 wide and visible, and
    ''' records the step.
    ''' </summary>
    Private Sub AjouterDroite(ByVal Drt As Droite)
        Drt.Couleur = CouleurParDéfaut
        Drt.Largeur = 1
        Drt.Visible = True
        Géométrie.Add(Drt)
        PetitPoucet()
    End Sub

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

    'Création de droite par 2 points : le premier attend dans Point1
    Private Sub Droite2Points(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)

        ' The first accepted click only places Point1 and shows it; the second one makes the line.
        If Defpoint(X, Y, Z, H, V) = False Then Exit Sub

        If Not Point1.Visible Then
            Point1 = New Point3D(X, Y, Z)
            Voir(Point1)
            Exit Sub
        End If
        ' A second click on the first point gives no line; the first point keeps waiting.
        If DistPP(Point1.Coor, New Coordonnées(X, Y, Z)) = 0 Then Exit Sub

        Dim Drt As New Droite(0, 1)
        Drt.Pt0 = Point1.Coor
        Drt.Pt1 = New Coordonnées(X, Y, Z)
        AjouterDroite(Drt)
        ' A fresh Point3D replaces the waiting point, so the next pair of clicks makes a new line.
        Point1 = New Point3D
        Me.Refresh()
    End Sub

    'Création de droite parallèle : une droite, puis un point de passage (SHIFT = distance numérique)
    Private Sub DroiteParallèle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Drt As Droite
        Dim LungEd As EditeurLongueur

        ' The line comes first and waits in Droite1 (not yet Visible after MenuInitialise).
        If Not Droite1Prise() Then Exit Sub

        If Shift Then
            ' The distance is typed; the click only tells the side.
            Shift = False
            LungEd = New EditeurLongueur
            LungEd.Text = "DISTANCE"
            LungEd.Aide("Droite parallèle (2D)")
            ' The dialog opens on the current distance from the click to the line, so OK without
            ' typing gives a parallel through the click.
            LungEd.Nombre = DistPD(Où, Droite1)
            If LungEd.ShowDialog = DialogResult.OK Then
                Drt = Droite1.Parallèle(LungEd.Nombre, Où, Dessin1)
                LungEd.Dispose()
            Else
                LungEd.Dispose()
                Exit Sub
            End If
        ElseIf Defpoint(X, Y, Z, H, V) Then
            ' The copy is moved so that its middle lies on the passing point.
            Drt = DroitePara(Droite1, New Point3D(X, Y, Z))
        Else
            Exit Sub
        End If

        ' Drt is set on every path that reaches here, either from the typed distance or from the
        ' passing point.
        AjouterDroite(Drt)
        ' A fresh Droite clears the pick, so the next click starts from a new line.
        Droite1 = New Droite
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The line through Pt, square to Drt in the plane of the sheet (about the depth of
    ''' Dessin1.Matrice), as long as Drt and centred on Pt.
    ''' </summary>
    Private Function PerpendiculaireEn(ByVal Drt As Droite, ByVal Pt As Coordonnées) As Droite
        ' The sheet's depth axis (0,0,1) is mapped by Replace through the view matrix into model
        ' space.
        Dim Profond As Coordonnées = Replace(New Coordonnées(0, 0, 1), Dessin1.Matrice)
        Dim Normale As New Vecteur(Profond.X, Profond.Y, Profond.Z)
        ' The cross product of the depth axis and the line's direction lies in the sheet plane and
        ' is square to the line.
        Dim Travers As Vecteur = ProdVect(Normale, New Vecteur(Drt.Pt0, Drt.Pt1))
        Travers.Longueur = Drt.Longueur / 2
        PerpendiculaireEn = New Droite(0, 1)
        PerpendiculaireEn.Pt0 = New Coordonnées(Pt.X - Travers.X, Pt.Y - Travers.Y, Pt.Z - Travers.Z)
        PerpendiculaireEn.Pt1 = New Coordonnées(Pt.X + Travers.X, Pt.Y + Travers.Y, Pt.Z + Travers.Z)
    End Function

    'Création de droite perpendiculaire : une droite, puis un point de passage
    Private Sub DroitePerpendiculaire(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Drt As Droite
        Dim Pied As Coordonnées

        If Not Droite1Prise() Then Exit Sub

        If Defpoint(X, Y, Z, H, V) = False Then Exit Sub

        ' ProjPoint gives the foot of the perpendicular from the click onto the line.
        Pied = Droite1.ProjPoint(New Coordonnées(X, Y, Z))
        ' Within 0.000001 the click counts as lying on the line.
        If DistPP(Pied, New Coordonnées(X, Y, Z)) < 0.000001 Then
            ' A point on the line: the perpendicular is raised there, in the sheet.
            Drt = PerpendiculaireEn(Droite1, Pied)
        Else
            ' Otherwise it joins the point to its foot on the line.
            Drt = New Droite(0, 1)
            Drt.Pt0 = New Coordonnées(X, Y, Z)
            Drt.Pt1 = Pied
        End If

        AjouterDroite(Drt)
        Droite1 = New Droite
        Me.Refresh()
    End Sub

    'Création de droite bissectrice : deux droites, la première attend dans Droite1 avec son point cliqué dans Où1
    Private Sub DroiteBissectrice()
        Dim Msg As String = "Droite"
        ' The matrix is read once so that the lines and points go up and come back through the
        ' same matrix.
        Dim M(,) As Double = Dessin1.Matrice
        Dim Drt As Droite

        Rep = Repère(Msg, Où, Près, , Dans)
        If Msg <> "Droite" Then Exit Sub
        ' The first line picked waits in Droite1 together with the point clicked on it; only the
        ' second pick builds the bisector.
        If Not Droite1.Visible Then
            Droite1 = CType(Géométrie(Rep), Droite)
            Où1 = Où
            Voir(Droite1)
            Exit Sub
        End If

        ' The bisector halves the angle that holds both clicks. It is found on the sheet, where
        ' Intersect2droites works, and brought back.
        Drt = Bissectrice(Monter(Droite1, M), Déplace(Où1, M), Monter(Géométrie(Rep), M), Déplace(Où, M))
        Drt = CType(Démonter(Drt, M), Droite)
        ' Parallel lines have no bisector.
        If Drt.Longueur > 0 Then AjouterDroite(Drt)
        ' The pick and the selection are both cleared whether or not a line was added.
        Droite1 = New Droite
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    'Création de droite médiatrice d'un segment
    Private Sub DroiteMédiatrice()
        Dim Msg As String = "Droite"
        Dim Drt As Droite

        Rep = Repère(Msg, Où, Près, , Dans)
        ' A click on anything but a line does nothing.
        If Msg <> "Droite" Then Exit Sub
        Drt = CType(Géométrie(Rep), Droite)
        Drt = PerpendiculaireEn(Drt, Drt.Milieu)
        AjouterDroite(Drt)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' A circle or a point is picked first and waits in Cercle1 (clicked point in Où1) or Point1.
    ''' The next pick ends: a second circle gives their common tangent nearest both clicks, a point
    ''' with a circle the tangent through the point on the side of the click on the circle, and the
    ''' same circle again the tangent at the point clicked on it.
    ''' </summary>
    Private Sub DroiteTangente(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Msg As String = "Cercle Point"
        Dim Drt As Droite
        Dim Crcl As Cercle

        ' Neither a circle nor a point waits yet, so this click only picks one; a click on
        ' anything else is ignored.
        If Not (Cercle1.Visible Or Point1.Visible) Then
            Rep = Repère(Msg, Où, Près, , Dans)
            Select Case Msg
                Case "Cercle"
                    Cercle1 = CType(Géométrie(Rep), Cercle)
                    Où1 = Où
                    Voir(Cercle1)
                Case "Point"
                    Point1 = CType(Géométrie(Rep), Point3D)
                    Voir(Point1)
            End Select
            Exit Sub
        End If

        ' With a point in hand only a circle can follow.
        If Point1.Visible Then Msg = "Cercle"
        ' A click that picks nothing leaves the waiting circle or point in place.
        Rep = Repère(Msg, Où, Près, , Dans)
        Select Case Msg
            Case "Cercle"
                Crcl = CType(Géométrie(Rep), Cercle)
                If Point1.Visible Then
                    Drt = DrtTangCrcl(Point1.Coor, Où, Crcl, Dessin1)
                ElseIf DistPP(Crcl.Centre.Coor, Cercle1.Centre.Coor) = 0 And Crcl.Rayon = Cercle1.Rayon Then
                    ' The tangent at the click is square to the radius running from the centre to
                    ' the click. It is as long as that radius and centred on the click: with
                    ' radius 5, it runs 2.5 each side.
                    Drt = PerpendiculaireEn(New Droite(0, 1) With {.Pt0 = Crcl.Centre.Coor, .Pt1 = Où}, Où)
                Else
                    Drt = DrtTang2Crcl(Où1, Où, Cercle1, Crcl, Dessin1)
                End If
            Case "Point"
                ' A circle waits and a point follows: the tangent runs from that point, on the
                ' side given by the click stored with the circle.
                Drt = DrtTangCrcl(CType(Géométrie(Rep), Point3D).Coor, Où1, Cercle1, Dessin1)
            Case Else
                Exit Sub
        End Select

        ' A point inside the circle, or a circle inside the other, has no tangent.
        If Drt.Visible And Drt.Longueur > 0 Then AjouterDroite(Drt)
        ' Both waiting elements and the selection are cleared after any second pick, whether or
        ' not a tangent was added.
        Cercle1 = New Cercle
        Point1 = New Point3D
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only arms the oblique tool; the passing point and the angle are taken afterwards.
    ''' </summary>
    Private Sub MnuDroiteOblique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDroiteOblique.Click
        Mode = "Droite oblique"        'Création d'une droite oblique
        HelpProvider1.SetHelpKeyword(Me, "Droite oblique")
        AfficheInfoBulle("Création de droite oblique:" & vbCr & "définir un point de passage et" & vbCr & "un angle avec l'horizontale")
    End Sub

#End Region

End Class
