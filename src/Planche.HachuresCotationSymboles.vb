Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region " Procédures de menu "
    
    ''' <summary>
    ''' Draws the hatches of the closed outline in Contour with the chosen angle and spacing and
    ''' records them in a new figure of Géométrie. The dialog's choices are stored even when it is
    ''' cancelled, and hatching then goes ahead with the previous settings.
    ''' </summary>
    Private Sub Hachurer()
        Dim Gr2 As Graphics = Dessin1.PictureBox1.CreateGraphics
        ' With no outline there is nothing to cut, so it leaves before the dialog opens.
        If Contour.Count = 0 Then Gr2.Dispose() : Exit Sub
        Dim DroiteH As Droite
        Dim Opt As New OptionsHachures
        ' Checks the radio button that matches the stored angle. An angle outside these six values
        ' leaves none checked, and the angle is kept unless one is picked.
        If AngleHachures = -Math.PI / 3 Then Opt.RadioButton1.Checked = True
        If AngleHachures = -Math.PI / 4 Then Opt.RadioButton2.Checked = True
        If AngleHachures = -Math.PI / 6 Then Opt.RadioButton3.Checked = True
        If AngleHachures = Math.PI / 6 Then Opt.RadioButton4.Checked = True
        If AngleHachures = Math.PI / 4 Then Opt.RadioButton5.Checked = True
        If AngleHachures = Math.PI / 3 Then Opt.RadioButton6.Checked = True
        Opt.Ecartement.Value = CShort(EcartementHachures)
        Opt.Alluminium.Checked = Allu
        If Opt.ShowDialog() = DialogResult.OK Then
            If Opt.RadioButton1.Checked = True Then AngleHachures = -Math.PI / 3
            If Opt.RadioButton2.Checked = True Then AngleHachures = -Math.PI / 4
            If Opt.RadioButton3.Checked = True Then AngleHachures = -Math.PI / 6
            If Opt.RadioButton4.Checked = True Then AngleHachures = Math.PI / 6
            If Opt.RadioButton5.Checked = True Then AngleHachures = Math.PI / 4
            If Opt.RadioButton6.Checked = True Then AngleHachures = Math.PI / 3
            EcartementHachures = CShort(Opt.Ecartement.Value)
            Allu = Opt.Alluminium.Checked
        End If
        Opt.Dispose()
        Me.Refresh()
        Cursor.Current = Cursors.WaitCursor

        Dim Pt As Coordonnées
        ' A positive angle starts the sweep from the left edge of the paper and a negative one
        ' from the right edge. Dividing by EchDessin converts paper units into drawing units.
        If AngleHachures > 0 Then
            Pt = New Coordonnées(-Dessin1.CentrageH / Dessin1.EchDessin, Dessin1.CentrageV / Dessin1.EchDessin, Dessin1.Profondeur)
        Else
            Pt = New Coordonnées((Dessin1.LargeurPapier - Dessin1.CentrageH) / Dessin1.EchDessin, Dessin1.CentrageV / Dessin1.EchDessin, Dessin1.Profondeur)
        End If
        DroiteH = New Droite(0, 1)
        ' The start is pulled back 1000 paper units along the direction and the end pushed far
        ' ahead, so the line crosses the whole outline before it is clipped.
        DroiteH.Pt0.X = Pt.X - 1000 * Cos(AngleHachures) / Dessin1.EchDessin
        DroiteH.Pt0.Y = Pt.Y - 1000 * Sin(AngleHachures) / Dessin1.EchDessin
        DroiteH.Pt0.Z = Dessin1.Profondeur
        DroiteH.Pt1.X = Pt.X + 1000000 * Cos(AngleHachures)
        DroiteH.Pt1.Y = Pt.Y + 1000000 * Sin(AngleHachures)
        DroiteH.Pt1.Z = Dessin1.Profondeur
        ' Surf is reset so the area shown at the end covers only this run.
        Surf = 0
        FigureCourante = NouvelleFigure(Géométrie)
        Dim I As Integer
        Dim RapportH As Single
        Dim X0, X1, Y0, Y1 As Single
        Dim CrayonEffacé As New Pen(CouleurEffacé)
        ' The number of lines is the paper diagonal divided by the spacing. For example, a 297 x
        ' 210 sheet has a diagonal of about 363.7, so a spacing of 5 gives 72 lines.
        For I = 1 To Sqrt(Dessin1.LargeurPapier ^ 2 + Dessin1.HauteurPapier ^ 2) / EcartementHachures
            ' In aluminium mode even-numbered lines move 1.5 spacings and odd ones move 1, which
            ' gives alternating gaps. The step (sin, -cos) is perpendicular to the direction (cos,
            ' sin), so each line moves sideways and its angle does not change.
            If Allu And I = 2 * Int(I / 2) Then
                DroiteH.Pt0.X = DroiteH.Pt0.X + EcartementHachures * Math.Sin(AngleHachures) * 1.5 / Dessin1.EchDessin
                DroiteH.Pt0.Y = DroiteH.Pt0.Y - EcartementHachures * Math.Cos(AngleHachures) * 1.5 / Dessin1.EchDessin
                DroiteH.Pt1.X = DroiteH.Pt1.X + EcartementHachures * Math.Sin(AngleHachures) * 1.5 / Dessin1.EchDessin
                DroiteH.Pt1.Y = DroiteH.Pt1.Y - EcartementHachures * Math.Cos(AngleHachures) * 1.5 / Dessin1.EchDessin
            Else
                DroiteH.Pt0.X = DroiteH.Pt0.X + EcartementHachures * Math.Sin(AngleHachures) / Dessin1.EchDessin
                DroiteH.Pt0.Y = DroiteH.Pt0.Y - EcartementHachures * Math.Cos(AngleHachures) / Dessin1.EchDessin
                DroiteH.Pt1.X = DroiteH.Pt1.X + EcartementHachures * Math.Sin(AngleHachures) / Dessin1.EchDessin
                DroiteH.Pt1.Y = DroiteH.Pt1.Y - EcartementHachures * Math.Cos(AngleHachures) / Dessin1.EchDessin
            End If
            Hachure(DroiteH, Contour, Dessin1, FigureCourante)
            ' DoEvents lets the window repaint during a long sweep. It can reset Cursor.Current,
            ' so the wait cursor is set again after it.
            Application.DoEvents()

            ' The loop stops early once Contour is empty.
            If Contour.Count = 0 Then Exit For
            Cursor.Current = Cursors.WaitCursor
            Me.Refresh()
            ' u0 and u1 are the parameters of the clipped span along the line. Each end is mapped
            ' to screen pixels by RapportGlobal and the H0/dH and V0/dV offsets. Y is subtracted
            ' from V0 because screen Y grows downward.
            X0 = (DroiteH.u0 * (DroiteH.Pt1.X - DroiteH.Pt0.X) + DroiteH.Pt0.X) * Dessin1.RapportGlobal + Dessin1.H0 + Dessin1.dH
            X1 = (DroiteH.u1 * (DroiteH.Pt1.X - DroiteH.Pt0.X) + DroiteH.Pt0.X) * Dessin1.RapportGlobal + Dessin1.H0 + Dessin1.dH
            Y0 = Dessin1.V0 - ((DroiteH.u0 * (DroiteH.Pt1.Y - DroiteH.Pt0.Y) + DroiteH.Pt0.Y) * Dessin1.RapportGlobal + Dessin1.dV)
            Y1 = Dessin1.V0 - ((DroiteH.u1 * (DroiteH.Pt1.Y - DroiteH.Pt0.Y) + DroiteH.Pt0.Y) * Dessin1.RapportGlobal + Dessin1.dV)
            Gr2.DrawLine(CrayonEffacé, X0, Y0, X1, Y1)
        Next
        CrayonEffacé.Dispose() : Gr2.Dispose()
        ' The area is reported only for plain hatching.
        If Allu = False Then MsgBox("Surface hachurée ~ " & Int(Surf), , Mode)
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Remplir()
        Dim Gr2 As Graphics = Dessin1.PictureBox1.CreateGraphics
        Dim Chemin As New System.Drawing.Drawing2D.GraphicsPath
        Dim Brosse As New SolidBrush(CouleurParDéfaut)
        Dim Elément As Object
        Dim Droite1 As Droite
        Dim PtX0, PtX1 As PointF
        Dim NomType As String
        For Each Elément In Contour
            NomType = Elément.GetType.ToString
            If NomType = "Vallevo.ModuleGéométrie+Droite" Then
                Droite1 = Monter(Elément, Dessin1.Matrice, Nothing)
                PtX0 = New PointF(Droite1.Pt0.X * Dessin1.RapportGlobal + Dessin1.H0 + Dessin1.dH, Dessin1.V0 - (Droite1.Pt0.Y * Dessin1.RapportGlobal + Dessin1.dV))
                PtX1 = New PointF(Droite1.Pt1.X * Dessin1.RapportGlobal + Dessin1.H0 + Dessin1.dH, Dessin1.V0 - (Droite1.Pt1.Y * Dessin1.RapportGlobal + Dessin1.dV))
                Chemin.AddLine(PtX0, PtX1)
                Gr2.FillPath(Brosse, Chemin)
            End If
        Next
        Brosse.Dispose() : Chemin.Dispose() : Gr2.Dispose()
        MsgBox("Pause")
    End Sub

    ''' <summary>
    ''' Resets the menus before printing the sheet.
    ''' </summary>
    Private Sub MnuSortieImprimante_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSortieImprimante.Click
        MenuInitialise()
        Dessin1.Imprimer()
        HelpProvider1.SetHelpKeyword(Me, "Imprimer")
    End Sub

    Private Sub MnuSortieBitmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSortieBitmap.Click
        ' Enters capture mode; the capture itself does not happen in this handler.
        Dessin1.ModeCapture = True
        Mode = "Capture"
        AfficheInfoBulle("Capture d'image (Bitmap)")
        HelpProvider1.SetHelpKeyword(Me, "Image Bitmap")
    End Sub

    Private Sub MnuTrait_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTrait.Select
        MenuInitialise()
        HelpProvider1.SetHelpKeyword(Me, "Trait")
        Entités = " Droite Courbe de Bézier Courbe JaltaRio  Cercle"
    End Sub

    ''' <summary>
    ''' Closing a visible sheet asks for confirmation. Yes deletes the dimensions, texts, symbols
    ''' and zones whose Tag equals this sheet's Tag and keeps every other element. No cancels the
    ''' close. A hidden sheet closes without asking and keeps its elements.
    ''' </summary>
    Private Sub Planche_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.Visible = True Then
            Dim Check As MsgBoxResult = MsgBox(Dessin1.Titre, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "SUPPRIMER")
            If Check = MsgBoxResult.Yes Then
                ' The collection is rebuilt instead of having items removed while it is being
                ' enumerated.
                Dim Gardés As New Collection()
                Dim Elément As Object
                For Each Elément In Géométrie
                    ' Types are matched by their full name as a string, so renaming the namespace
                    ' or the classes silently stops the deletion.
                    If Elément.GetType.ToString = "Vallevo.ModuleGéométrie+Cote" Or Elément.GetType.ToString = "Vallevo.ModuleGéométrie+Texte" Or Elément.GetType.ToString = "Vallevo.ModuleGéométrie+Symbole" Or Elément.GetType.ToString = "Vallevo.ModuleGéométrie+Zone" Then
                        If Elément.Tag = Me.Tag Then
                        Else
                            Gardés.Add(Elément)
                        End If
                    Else
                        Gardés.Add(Elément)
                    End If
                Next
                Géométrie = Gardés
            Else
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub MnuDésactverQuadrillage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuDésactverQuadrillage.Click
        Dessin1.CadrillageActif = False
        Me.ContextMenu = Nothing
        Me.Refresh()
    End Sub

    Private Sub MnuPasDuQuadrillage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPasDuQuadrillage.Click
        ' The spacing is shown in user units and stored multiplied by Unité. Val returns 0 for
        ' empty or non-numeric text, so a cancelled box sets the spacing to 0.
        Dessin1.EcartementDeGrille = Val(InputBox("Ecartement de la grille", "Quadrillage", Dessin1.EcartementDeGrille / Unité)) * Unité
        Dessin1.Grillager()
        Me.Refresh()
    End Sub

    Private Sub MnuCouleurQuadrillage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCouleurQuadrillage.Click
        ColorDialog1.Color = CouleurLigneRappel
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            CouleurLigneRappel = ColorDialog1.Color
            Me.Refresh()
        End If
    End Sub

    Private Sub MnuPlancheMarge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPlancheMarge.Click
        Dim Chaine As String = InputBox("Largeur de marge", "MARGE", Marge)
        Marge = Numcara(Chaine)
        ' The margin is shared, so the frame of every open Planche child is rebuilt, not only this
        ' one.
        For Each Planchette As Form In Fmère.MdiChildren
            If Planchette.GetType.ToString = "Vallevo.Planche" Then
                Dim PA As Planche = CType(Planchette, Planche)
                PA.Dessin1.Encadrement()
            End If
        Next Planchette
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The chosen colour is kept in CouleurImposée. It is applied to the zone right away only in
    ''' edit mode.
    ''' </summary>
    Private Sub MnuZoneCouleur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuZoneCouleur.Click
        AfficheInfoBulle("Couleur")
        ColorDialog1.Color = CouleurParDéfaut
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            CouleurImposée = ColorDialog1.Color
            If Mode = "Editer" Then
                Zone1.Couleur = CouleurImposée
                ' Removing the zone and adding it again before index Iédit puts the edited zone
                ' back at the same position in the 1-based collection.
                Géométrie.Remove(Iédit)
                Géométrie.Add(Zone1, , Iédit)
                PetitPoucet()
                Me.Refresh()
            End If
        End If
    End Sub

    Private Sub MenuZone_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuZone.Popup
        If Mode = "Editer" Then
            MnuZoneOpaque.Visible = True
            MnuZoneTransparent.Visible = True
            MnuZoneDessus.Visible = True
            MnuZoneDessous.Visible = True
            ' A Transparence below 255 counts as transparent. Only 255 is opaque.
            If Zone1.Transparence < 255 Then
                MnuZoneOpaque.Checked = False
                MnuZoneTransparent.Checked = True
                Séparateur.Visible = False
            Else
                MnuZoneOpaque.Checked = True
                MnuZoneTransparent.Checked = False
                Séparateur.Visible = True
            End If
        Else
            MnuZoneOpaque.Visible = False
            MnuZoneTransparent.Visible = False
            Séparateur.Visible = False
            MnuZoneDessus.Visible = False
            MnuZoneDessous.Visible = False
        End If
        HelpProvider1.SetHelpKeyword(Me, "Bouton ZONE (2D)")
    End Sub

    Private Sub MnuZoneOpaque_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuZoneOpaque.Click
        Zone1.Transparence = 255
        Géométrie.Remove(Iédit)
        Géométrie.Add(Zone1, , Iédit)
        PetitPoucet()
        Me.Refresh()
        Me.ContextMenu = Nothing
    End Sub

    Private Sub MnuZoneTransparent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuZoneTransparent.Click
        ' Opacité is used as the transparency value of the zone.
        Zone1.Transparence = Opacité
        Géométrie.Remove(Iédit)
        Géométrie.Add(Zone1, , Iédit)
        PetitPoucet()
        Me.Refresh()
        Me.ContextMenu = Nothing
    End Sub

    Private Sub MnuZoneDessus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuZoneDessus.Click
        ' The zone moves to the end of Géométrie, so Iédit no longer points at it. Clearing the
        ' context menu ends this edit.
        Géométrie.Remove(Iédit)
        Géométrie.Add(Zone1)
        PetitPoucet()
        Me.Refresh()
        Me.ContextMenu = Nothing
    End Sub

    Private Sub MnuZoneDessous_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuZoneDessous.Click
        Géométrie.Remove(Iédit)
        ' Inserting at position 1 moves the zone to the front of Géométrie, so Iédit is stale
        ' afterwards.
        Géométrie.Add(Zone1, , 1)
        PetitPoucet()
        Me.Refresh()
        Me.ContextMenu = Nothing
    End Sub

    Private Sub MenuSymbole_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSymbole.Popup
        ' The first five items are text slots and are all hidden first. Writing I, which is
        ' 1-based, then labels menu item I-1, so slots follow the order of Ecritures.
        For I As Integer = 1 To 5
            MenuSymbole.MenuItems(I - 1).Visible = False
        Next I
        Dim TexteSymbole As Texte
        For I As Integer = 1 To Symbole1.Ecritures.Count
            TexteSymbole = Symbole1.Ecritures(I)
            MenuSymbole.MenuItems(I - 1).Text = TexteSymbole.Tag
            MenuSymbole.MenuItems(I - 1).Visible = True
            SéparSymbole.Visible = True
        Next I
        If Symbole1.HVA = "HV" Then
            MnuSymboleHorizontal.Visible = True
            MnuSymboleVertical.Visible = True
            MnuSymboleSens.Visible = False
            ' Orientations are compared exactly, which only matches the 0 and -π/2 values set by
            ' the handlers below.
            If Symbole1.Orientation = 0 Then
                MnuSymboleHorizontal.Checked = True
            Else
                MnuSymboleHorizontal.Checked = False
            End If
            If Symbole1.Orientation = -Math.PI / 2 Then
                MnuSymboleVertical.Checked = True
            Else
                MnuSymboleVertical.Checked = False
            End If
        Else
            MnuSymboleHorizontal.Visible = False
            MnuSymboleVertical.Visible = False
            MnuSymboleSens.Visible = True
            If Symbole1.HVA = "HVA" Then
                ' An "HVA" symbol with four main links offers no reversal.
                If Symbole1.LienPrincipal.Count = 4 Then
                    MnuSymboleSens.Visible = False
                End If
            End If
        End If
    End Sub

    Private Sub MnuSymboleHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSymboleHorizontal.Click
        Symbole1.Orientation = 0
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
    End Sub

    Private Sub MnuSymboleVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSymboleVertical.Click
        Symbole1.Orientation = -Math.PI / 2
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
        Me.Refresh()
    End Sub

    Private Sub MnuSymboleSens_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuSymboleSens.Click
        ' Adding π and wrapping keeps the angle in [-π/2, 3π/2). For example, π/2 becomes 3π/2 and
        ' wraps to -π/2, and 0 becomes π, then 2π, which wraps back to 0.
        Symbole1.Orientation += Math.PI
        If Symbole1.Orientation >= 3 * Math.PI / 2 Then Symbole1.Orientation -= 2 * Math.PI
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
        Me.Refresh()
    End Sub

    Private Sub MnuSymboleCouleur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSymboleCouleur.Click
        ColorDialog1.Color = Color.Black
        ' Color.Empty means the symbol has no colour yet, so the dialog opens on black.
        If Symbole1.Couleur.Equals(System.Drawing.Color.Empty) = False Then ColorDialog1.Color = Symbole1.Couleur
        If ColorDialog1.ShowDialog() = DialogResult.OK Then Symbole1.Couleur = ColorDialog1.Color
        RangerEdité(Symbole1)
    End Sub

    Private Sub MnuTexteChaine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexteChaine.Click
        Chaine = InputBox("Chaine de caractères à écrire", "TEXTE", Texte1.Chaine)
        ' Cancel gives an empty string and keeps the text.
        If Chaine = "" Then Exit Sub
        If Majuscule Then Texte1.Chaine = UCase(Chaine) Else Texte1.Chaine = Chaine
        ' Stored text never keeps a double quote; each one becomes two single quotes.
        Texte1.Chaine = Texte1.Chaine.Replace("""", "''")
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Texte1)
        Voir(Texte1)
    End Sub

    Private Sub MnuTexte1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexte1.Click
        ' Only this slot checks for a missing collection. The other slots check the count of
        ' writings.
        If Symbole1.Ecritures Is Nothing Then
            Exit Sub
        End If
        Dim TexteSymbole As Texte = Symbole1.Ecritures(1)
        Dim Norm As New EditeurNorme
        Norm.Initialisation(ChmPath & "\Normalisation.chm", MnuTexte1.Text, TexteSymbole.Chaine)
        If Norm.ShowDialog() = DialogResult.OK Then
            TexteSymbole.Chaine = Norm.Réponse
        End If
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace("""", "''")
        ' Periods become commas, so decimals are always written with a comma.
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace(".", ",")
        ' The writing is removed and added again at the same index, which keeps the order of the
        ' slots.
        Symbole1.Ecritures.Remove(1)
        Symbole1.Ecritures.Add(TexteSymbole, , 1)
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
    End Sub

    Private Sub MnuTexte2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexte2.Click
        If Symbole1.Ecritures.Count < 2 Then
            Exit Sub
        End If
        HelpProvider1.SetHelpKeyword(Me, MnuTexte2.Text)
        Dim TexteSymbole As Texte = Symbole1.Ecritures(2)
        Dim Norm As New EditeurNorme
        Norm.Initialisation(ChmPath & "\Normalisation.chm", MnuTexte2.Text, TexteSymbole.Chaine)
        If Norm.ShowDialog() = DialogResult.OK Then
            TexteSymbole.Chaine = Norm.Réponse
        End If
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace("""", "''")
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace(".", ",")
        Symbole1.Ecritures.Remove(2)
        Symbole1.Ecritures.Add(TexteSymbole, , 2)
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
    End Sub

    Private Sub MnuTexte3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexte3.Click
        If Symbole1.Ecritures.Count < 3 Then
            Exit Sub
        End If
        HelpProvider1.SetHelpKeyword(Me, MnuTexte3.Text)
        Dim TexteSymbole As Texte = Symbole1.Ecritures(3)
        Dim Norm As New EditeurNorme
        Norm.Initialisation(ChmPath & "\Normalisation.chm", MnuTexte3.Text, TexteSymbole.Chaine)
        If Norm.ShowDialog() = DialogResult.OK Then
            TexteSymbole.Chaine = Norm.Réponse
        End If
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace("""", "''")
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace(".", ",")
        Symbole1.Ecritures.Remove(3)
        Symbole1.Ecritures.Add(TexteSymbole, , 3)
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
    End Sub

    Private Sub MnuTexte4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTexte4.Click
        If Symbole1.Ecritures.Count < 4 Then
            Exit Sub
        End If
        HelpProvider1.SetHelpKeyword(Me, MnuTexte4.Text)
        Dim TexteSymbole As Texte = Symbole1.Ecritures(4)
        Dim Norm As New EditeurNorme
        Norm.Initialisation(ChmPath & "\Normalisation.chm", MnuTexte4.Text, TexteSymbole.Chaine)
        If Norm.ShowDialog() = DialogResult.OK Then
            TexteSymbole.Chaine = Norm.Réponse
        End If
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace("""", "''")
        TexteSymbole.Chaine = TexteSymbole.Chaine.Replace(".", ",")
        Symbole1.Ecritures.Remove(4)
        Symbole1.Ecritures.Add(TexteSymbole, , 4)
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Symbole1)
        Voir(Symbole1)
    End Sub

    Private Sub MnuCoteAbsolu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteAbsolu.Click
        If MnuCoteAbsolu.Checked = True Then
            MnuCoteAbsolu.Checked = False
            ' Unchecking cuts the text at the first "absolu".
            Cote1.Text = Microsoft.VisualBasic.Left(Cote1.Text, InStr(Cote1.Text, "absolu") - 1)
        Else
            MnuCoteAbsolu.Checked = True
            ' A blank text first gets the formatted value, so the suffix is never alone.
            If Cote1.Text = "" Then Cote1.Text = Format(Cote1.Valeur, Cote1.Format)
            Cote1.Text += "absolu"
        End If
        EntitésSélectionnées = New Microsoft.VisualBasic.Collection
        RangerEdité(Cote1)
        Voir(Cote1)
    End Sub

    ''' <summary>
    ''' Cotation, one step per click, in sheet coordinates (H, V). The first click picks what is
    ''' dimensioned: a circle (type 3), a line (the first side of an angle), or else a point, an end
    ''' or a centre, as Defpoint gives it (the first end of a linear dimension). The second click gives
    ''' the second end (type 11 horizontal, 12 vertical or 1 oblique, as OrientationCote holds them,
    ''' which MnuCoteHorizontale/Verticale/Oblique then change) or the second line of the angle (type
    ''' 32, the angle less than a half turn that holds the next click). The last click places the
    ''' dimension line and the text: it goes through that point, Valeur is measured from the
    ''' geometry (diameter for a circle, degrees for an angle), and the dimension is added with the
    ''' current FormatCote, Police and TailleDesFlèches and the sheet's Tag. The mode becomes "Ajuster
    ''' une cote", so the dimension follows the pointer until the button is released (Iédit is its
    ''' place), and the next dimension starts afresh.
    ''' </summary>
    Private Sub Cotation(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Dim Nature As String
        Dim A, B As Droite
        Dim O As Coordonnées
        Dim Ici As New Coordonnées(H, V, 0)

        If Point2.Visible Or Cercle1.Visible Then
            'Le clic qui place la ligne de cote et le texte
            If Cercle1.Visible Then
                Cote1.Type = 3
                Cote1.Cercle = Monter(Cercle1, Dessin1.Matrice)
                Cote1.Valeur = 2 * Cercle1.Rayon
            ElseIf Cote1.Type = 32 Then
                ' Each side is the ray of its line that lies on the click's side of the other line;
                ' the arc runs counterclockwise from the first ray to the second, through the click.
                O = Point2.Coor
                Dim Ua As New Vecteur(Cote1.DroiteA.Pt0, Cote1.DroiteA.Pt1)
                Dim Ub As New Vecteur(Cote1.DroiteB.Pt0, Cote1.DroiteB.Pt1)
                Dim Vp As New Vecteur(O, Ici)
                If Math.Sign(Ub.X * Ua.Y - Ub.Y * Ua.X) <> Math.Sign(Ub.X * Vp.Y - Ub.Y * Vp.X) Then Ua = New Vecteur(-Ua.X, -Ua.Y, 0)
                If Math.Sign(Ua.X * Ub.Y - Ua.Y * Ub.X) <> Math.Sign(Ua.X * Vp.Y - Ua.Y * Vp.X) Then Ub = New Vecteur(-Ub.X, -Ub.Y, 0)
                Ua.Longueur = Vp.Longueur
                Ub.Longueur = Vp.Longueur
                ' The lines are drawn on to the arc when it lies beyond them.
                Dim U As Double = Cote1.DroiteA.Upoint(New Coordonnées(O.X + Ua.X, O.Y + Ua.Y, Cote1.DroiteA.Pt0.Z))
                If U > Cote1.DroiteA.u1 Then Cote1.DroiteA.u1 = U
                If U < Cote1.DroiteA.u0 Then Cote1.DroiteA.u0 = U
                U = Cote1.DroiteB.Upoint(New Coordonnées(O.X + Ub.X, O.Y + Ub.Y, Cote1.DroiteB.Pt0.Z))
                If U > Cote1.DroiteB.u1 Then Cote1.DroiteB.u1 = U
                If U < Cote1.DroiteB.u0 Then Cote1.DroiteB.u0 = U
                Dim Alpha0 As Double = Math.Atan2(Ua.Y, Ua.X)
                Dim Alpha1 As Double = Math.Atan2(Ub.Y, Ub.X)
                If Ua.X * Ub.Y - Ua.Y * Ub.X < 0 Then
                    Alpha0 = Alpha1
                    Alpha1 = Math.Atan2(Ua.Y, Ua.X)
                End If
                If Alpha1 < Alpha0 Then Alpha1 += 2 * Math.PI
                Cote1.Cercle = New Cercle(Alpha0, Alpha1)
                Cote1.Cercle.Rayon = Vp.Longueur
                Cote1.Cercle.Vecteur = New Vecteur(O.X, O.Y, 0)
                Cote1.Cercle.Valider()
                Cote1.Valeur = (Alpha1 - Alpha0) * 180 / Math.PI
            End If
            Cote1.PointCote = New Point3D(H, V, 0)
            Cote1.PointTexte = New Point3D(H, V, 0)
            Géométrie.Add(Cote1)
            Iédit = Géométrie.Count
            PetitPoucet()
            Point1 = New Point3D
            Point2 = New Point3D
            Droite1 = New Droite
            Cercle1 = New Cercle
            Sauf = New Collection
            Mode = "Ajuster une cote"
            EntitésSélectionnées = New Collection
            Voir(Cote1)
            Exit Sub
        End If

        If Point1.Visible Then
            'Deuxième extrémité d'une cote linéaire
            If Defpoint(X, Y, Z, H, V) = False Then Exit Sub
            Point2 = New Point3D(X, Y, Z)
            Cote1.PointB = New Point3D(H, V, 0)
            If OrientationCote = 11 Or OrientationCote = 12 Then Cote1.Type = OrientationCote Else Cote1.Type = 1
            Select Case Cote1.Type
                Case 11
                    Cote1.Valeur = Math.Abs(Cote1.PointB.X - Cote1.PointA.X)
                Case 12
                    Cote1.Valeur = Math.Abs(Cote1.PointB.Y - Cote1.PointA.Y)
                Case Else
                    Cote1.Valeur = DistPP(Cote1.PointA.Coor, Cote1.PointB.Coor)
            End Select
            ' Until it is placed, the dimension line lies on the two points.
            Cote1.PointCote = New Point3D((Cote1.PointA.X + H) / 2, (Cote1.PointA.Y + V) / 2, 0)
            Cote1.PointTexte = Cote1.PointCote
            MnuCoteVerticale.Visible = True
            MnuCoteHorizontale.Visible = True
            MnuCoteOblique.Visible = True
            AfficheInfoBulle("Cotation :" & vbCr & "Pointer la position de la cote")
            EntitésSélectionnées = New Collection
            Voir(Cote1)
            Exit Sub
        End If

        If Droite1.Visible Then
            'Deuxième côté d'un angle
            Nature = "Droite"
            Rep = Repère(Nature, Où, Près, Sauf, Dans)
            If Nature = "Rien" Then Exit Sub
            A = Monter(Droite1, Dessin1.Matrice)
            B = Monter(Géométrie(Rep), Dessin1.Matrice)
            ' Parallel lines make no angle.
            If (A.Pt1.X - A.Pt0.X) * (B.Pt1.Y - B.Pt0.Y) - (A.Pt1.Y - A.Pt0.Y) * (B.Pt1.X - B.Pt0.X) = 0 Then Exit Sub
            O = Intersect2droites(A, B, Ici)
            Cote1.Type = 32
            Cote1.DroiteA = A
            Cote1.DroiteB = B
            Cote1.PointA = New Point3D(O.X, O.Y, 0)
            Point2 = New Point3D(O.X, O.Y, 0)
            AfficheInfoBulle("Cotation :" & vbCr & "Pointer la position de la cote")
            Voir(Géométrie(Rep))
            Exit Sub
        End If

        'Premier clic : ce qui est coté. La cote nouvelle n'a pas encore de place : son menu ne la range sur aucune autre.
        Cote1 = New Cote With {.Text = "", .Format = FormatCote, .Police = Police, .TailleDesFlèches = TailleDesFlèches, .Visible = True, .Tag = CStr(Me.Tag)}
        Iédit = 0
        MnuCoteVerticale.Visible = False
        MnuCoteHorizontale.Visible = False
        MnuCoteOblique.Visible = False
        EntitésSélectionnées = New Collection
        Nature = "Point Origine Extrémité Centre Droite Cercle"
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        Select Case Nature
            Case "Cercle"
                Cercle1 = Géométrie(Rep)
                Cercle1.Visible = True
                Voir(Cercle1)
            Case "Droite"
                Droite1 = Géométrie(Rep)
                Droite1.Visible = True
                Sauf.Add(Rep)
                Voir(Droite1)
            Case Else
                Où = New Coordonnées(X, Y, Z)
                If Defpoint(X, Y, Z, H, V) = False Then Exit Sub
                Point1 = New Point3D(X, Y, Z)
                Cote1.PointA = New Point3D(H, V, 0)
                Voir(Point1)
        End Select
    End Sub

    ''' <summary>
    ''' A text typed for the clicked place: the string (in capitals when Majuscule is set, each double
    ''' quote made two single quotes) is written at (H, V) with the current Police and Alignement and
    ''' the sheet's Tag. While the button is still down, the mode becomes "Ajuster un texte", so the
    ''' text follows the pointer until it is released (Iédit is its place); once the box has taken the
    ''' release, the next click starts another text. An empty string writes nothing.
    ''' </summary>
    Private Sub Ecriture(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        Chaine = InputBox("Chaine de caractères à écrire", "TEXTE", "")
        If Chaine = "" Then Exit Sub
        Dim Ecrit As String = Chaine
        If Majuscule Then Ecrit = UCase(Chaine)
        Ecrit = Ecrit.Replace("""", "''")
        Texte1 = New Texte(New Coordonnées(H, V, 0), Ecrit, CouleurParDéfaut, True, CStr(Me.Tag), Police, Alignement)
        Géométrie.Add(Texte1)
        Iédit = Géométrie.Count
        PetitPoucet()
        If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then Mode = "Ajuster un texte"
        EntitésSélectionnées = New Collection
        Voir(Texte1)
    End Sub

    ''' <summary>
    ''' "Editer texte": the text nearest the click becomes the one edited (Texte1 at Iédit; the one
    ''' already in hand keeps its pending changes), it is put at (H, V) and written back at Iédit,
    ''' ready for the drag ("Glisser/déposer un texte") that Bougée and Stopée carry on.
    ''' </summary>
    Private Sub ReplaceTexte(ByVal H As Double, ByVal V As Double)
        Dim Nature As String = "Texte"
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        If Nature = "Texte" And Rep <> Iédit Then
            Iédit = Rep
            Texte1 = Géométrie(Rep)
            Chaine = Texte1.Chaine
        End If
        If Iédit < 1 Or Iédit > Géométrie.Count Then Exit Sub
        If Not TypeOf Géométrie(Iédit) Is Texte Then Exit Sub
        Texte1.Position = New Coordonnées(H, V, 0)
        RangerEdité(Texte1)
        EntitésSélectionnées = New Collection
        Voir(Texte1)
    End Sub

    ''' <summary>
    ''' "Editer cote": the dimension nearest the click becomes the one edited (Cote1 at Iédit; the
    ''' one already in hand keeps its pending changes), its line and text are put through (H, V) and
    ''' it is written back at Iédit, ready for the drag ("Glisser/déposer une cote") that Bougée and
    ''' Stopée carry on.
    ''' </summary>
    Private Sub ReplaceCote(ByVal H As Double, ByVal V As Double)
        Dim Nature As String = "Cote"
        Rep = Repère(Nature, Où, Près, Sauf, Dans)
        If Nature = "Cote" And Rep <> Iédit Then
            Iédit = Rep
            Cote1 = Géométrie(Rep)
            OrientationCote = Cote1.Type
        End If
        If Iédit < 1 Or Iédit > Géométrie.Count Then Exit Sub
        If Not TypeOf Géométrie(Iédit) Is Cote Then Exit Sub
        Cote1.PointCote = New Point3D(H, V, 0)
        Cote1.PointTexte = New Point3D(H, V, 0)
        RangerEdité(Cote1)
        EntitésSélectionnées = New Collection
        Voir(Cote1)
    End Sub

    ''' <summary>
    ''' "Symbole". A click near the position of the symbol in hand (Symbole1, at Iédit), or near the
    ''' end of one of its links, starts dragging it ("Edit position symbole", "Edit lien principal",
    ''' "Edit lien référent", carried on by Bougée until Stopée). Any other click shows the drawing's
    ''' symbols (Symboles), each in a Symbolisation control, and places at (H, V) a copy of the one
    ''' clicked, with the sheet's Tag; it becomes the symbol in hand, which the next click on it drags
    ''' and the right click edits (MenuSymbole).
    ''' </summary>
    Private Sub Symboliser(ByVal H As Double, ByVal V As Double)
        Dim Ici As New Coordonnées(H, V, 0)
        Dim Lien As Collection
        If Iédit > 0 And Iédit <= Géométrie.Count Then
            If TypeOf Géométrie(Iédit) Is Symbole Then
                If DistPP(Ici, New Coordonnées(Symbole1.Position.X, Symbole1.Position.Y, 0)) <= Près Then
                    Mode = "Edit position symbole"
                    Exit Sub
                End If
                For I As Integer = 1 To 2
                    If I = 1 Then Lien = Symbole1.LienPrincipal Else Lien = Symbole1.LienRéférent
                    If Not Lien Is Nothing Then
                        If Lien.Count > 3 Then
                            If Lien(1) And DistPP(Ici, Lien(4)) <= Près Then
                                If I = 1 Then Mode = "Edit lien principal" Else Mode = "Edit lien référent"
                                Exit Sub
                            End If
                        End If
                    End If
                Next I
            End If
        End If

        'Choix du symbole parmi ceux de la figure
        If Symboles.Count = 0 Then
            MsgBox("Aucun symbole dans la figure", MsgBoxStyle.Information, "SYMBOLE")
            Exit Sub
        End If
        Dim Choix As New Form
        Dim Vignette As Symbolisation
        Choix.Text = "SYMBOLES"
        Choix.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        Choix.StartPosition = FormStartPosition.CenterParent
        Choix.AutoScroll = True
        Dim EnMain As Symbole = Symbole1
        Symbole1 = New Symbole
        For Each Modèle As Symbole In Symboles
            Vignette = New Symbolisation(Modèle)
            Vignette.Top = Choix.Controls.Count * Vignette.Height
            Choix.Controls.Add(Vignette)
            ' Its own MouseDown makes Symbole1 a copy of the symbol; the release then closes the choice,
            ' so the choice takes the whole click and the sheet gets none of it.
            AddHandler Vignette.PictureBox1.MouseUp, Sub() Choix.DialogResult = DialogResult.OK
        Next Modèle
        Choix.ClientSize = New Size(Choix.Controls(0).Width, Math.Min(Choix.Controls.Count, 6) * Choix.Controls(0).Height)
        Choix.ShowDialog()
        Choix.Dispose()
        ' Closed with no pick, the choice leaves the symbol in hand (EnMain, at Iédit) as it was.
        If Symbole1.Géométrie Is Nothing Then
            Symbole1 = EnMain
            Exit Sub
        End If

        Symbole1.Position = New Vecteur(H, V, 0)
        Symbole1.Tag = CStr(Me.Tag)
        Symbole1.Visible = True
        Géométrie.Add(Symbole1)
        Iédit = Géométrie.Count
        PetitPoucet()
        EntitésSélectionnées = New Collection
        Voir(Symbole1)
        Me.ContextMenu = MenuSymbole
    End Sub

    Private Sub Planche_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub Planche_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Shift holds only while the key is down: the click made meanwhile opens the numeric entry.
        Shift = e.Shift
    End Sub

    ''' <summary>
    ''' Shift asks the next click for numeric entry (Defpoint and the editors read it). Enter ends
    ''' the work in progress of the current mode and keeps it: the curve being drawn is added, the
    ''' outline collected by Contourer is hatched, made a zone or gives its centre of gravity, and
    ''' the next curve or outline starts empty. Escape drops the work in progress. The mode stays,
    ''' so the next work can start at once.
    ''' </summary>
    Private Sub Planche_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Shift = e.Shift
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Mode
                    Case "Courbe JaltaRio"
                        ' CourbeMiCôLieu has already given the curve its tangents and points.
                        If CourbeLT1.Lieu.Count > 1 Then
                            CourbeLT1.Visible = True
                            Géométrie.Add(CourbeLT1)
                            PetitPoucet()
                        End If
                        MenuInitialise()
                    Case "Courbe de Bézier"
                        If Bézier1.Réseau.Count > 1 Then
                            Bézier1.Valider()
                            Bézier1.Visible = True
                            Géométrie.Add(Bézier1)
                            PetitPoucet()
                        End If
                        MenuInitialise()
                    Case "Hachures"
                        Hachurer()
                        PetitPoucet()
                        MenuInitialise()
                    Case "Centre de gravité"
                        If Contour.Count > 0 Then
                            CentreDeGravité()
                            PetitPoucet()
                        End If
                        MenuInitialise()
                    Case "Zone"
                        If Contour.Count > 0 Then
                            Dim Points As Collection = ContourZone(Contour, Dessin1)
                            ' ContourZone leaves in Contour the elements it could not join; the
                            ' zone is made only from a closed outline. An empty CouleurImposée
                            ' draws in the default colour.
                            If Contour.Count = 0 Then
                                Géométrie.Add(New Zone(Points, CouleurImposée, True, CByte(Opacité), CStr(Me.Tag)))
                                PetitPoucet()
                            End If
                        End If
                        MenuInitialise()
                    Case "Assembler une figure", "Ajouter/Supprimer", "Fusionner figures"
                        ' The figure work, done in GéométrieNouvelle, goes back into Géométrie.
                        ValiderFigure()
                End Select
            Case Keys.Escape
                MenuInitialise()
        End Select
    End Sub

    Private Sub MnuPointCentreGravité_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuPointCentreGravité.Click
        Mode = "Centre de gravité"
        HelpProvider1.SetHelpKeyword(Me, "Centre de gravité")
        AfficheInfoBulle("Centre de gravité" & vbCr & "Sélectionner les éléments" & vbCr & "du contour")
    End Sub

#End Region

End Class
