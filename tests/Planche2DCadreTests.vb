Option Strict Off

'La planche 2D : barre d'outils, touches, pointeur et édition.
Public Class Planche2DCadreTests

    <Fact>
    Public Sub ChaqueBoutonChoisitSonModeEtSonMenu()
        Dim P As Planche = NouvellePlanche()
        Dim Attendus As New Dictionary(Of String, String) From {{"POINT", "Point: Pointage"}, {"DROITE", "Droite: 2 points"},
            {"CERCLE", "Cercle Centre+Point"}, {"COURBE", "Courbe JaltaRio"}, {"COTE", "Cote"}, {"TEXTE", "Texte"},
            {"ZONE", "Zone"}, {"SYMBOLE", "Symbole"}}
        Dim Menus As New List(Of ContextMenu)
        For Each B As ToolBarButton In P.BarreOutils.Buttons
            ' Buttons with other tags, such as separators or non-drawing tools, are skipped.
            If Not Attendus.ContainsKey(CStr(B.Tag)) Then Continue For
            ' A ToolBarButton cannot be clicked directly, so the bar's protected OnButtonClick is
            ' invoked with that button.
            Déclencher(P.BarreOutils, "OnButtonClick", New ToolBarButtonClickEventArgs(B))
            Assert.Equal(Attendus(CStr(B.Tag)), Mode)
            ' Each expected tag is removed once it is seen. The final Assert.Empty then proves
            ' every expected tool has a button.
            Attendus.Remove(CStr(B.Tag))
            'Le menu du symbole attend un symbole en main : SYMBOLE n'attache aucun menu, ni celui de l'outil d'avant.
            If CStr(B.Tag) = "SYMBOLE" Then
                Assert.Null(P.ContextMenu)
                Continue For
            End If
            Assert.NotNull(P.ContextMenu)
            ' Each tool must attach its own menu, not one left over from an earlier button.
            Assert.DoesNotContain(P.ContextMenu, Menus)
            Menus.Add(P.ContextMenu)
        Next
        Assert.Empty(Attendus)
    End Sub

    <Fact>
    Public Sub LeMenuAffichéMontreLesEtatsDeLaPlanche()
        Dim P As Planche = NouvellePlanche()
        ' With Copie off, the copy item offers "Avec copie", and this is checked on the merged
        ' menu's copies.
        Copie = False
        ' Affiché opens the displayed copy. The index of P's own item locates the matching copy
        ' inside it.
        Dim Dép As MenuItem = Affiché(P, P.MnuDéplacement)
        Assert.False(Dép.MenuItems(P.MnuDéplacementInverse.Index).Enabled)
        Assert.Equal("Avec copie", Dép.MenuItems(P.MnuDéplacementCopie.Index).Text)
        Dim Aff As MenuItem = Affiché(P, P.MnuAffichage)
        Assert.False(Aff.MenuItems(P.MnuAffichageEffacés.Index).Checked)
        Assert.False(Aff.MenuItems(P.MnuAffichageRappeler.Index).Enabled)
        Assert.False(Affiché(P, P.MnuFigure).MenuItems(P.MnuModifierFigure.Index).Enabled)
        Outil(P.MnuDéplacementTranslation)
        Clic(P, 0, 0)
        Clic(P, 10, 0)
        ' Once a translation has been made with two clicks, the inverse item becomes available.
        Assert.True(Affiché(P, P.MnuDéplacement).MenuItems(P.MnuDéplacementInverse.Index).Enabled)
    End Sub

    <Fact>
    Public Sub ShiftOuvreLaSaisieEtEchapAbandonneLaCourbe()
        Dim P As Planche = NouvellePlanche()
        P.MnuDroiteHorizontale.PerformClick()
        Dim Titre As String = Nothing
        ' The answer is queued before the key press, because the dialog opens modally inside the
        ' click.
        AuxDialogues(Sub(F As Form)
                         Titre = F.Text
                         CType(F, EditeurLongueur).Nombre = 25
                         F.DialogResult = DialogResult.OK
                     End Sub)
        Touche(P, Keys.ShiftKey Or Keys.Shift)
        Clic(P, 10, 10)
        Assert.Equal("Position droite horizontale", Titre)
        Dim D As Droite = Assert.IsType(Of Droite)(Géométrie(Géométrie.Count))
        ' The line's first point, seen in the planche frame, takes the typed 25 as its V, not the
        ' clicked 10.
        Assert.Equal(25, Déplace(D.Pt0, P.Dessin1.Matrice).Y, 6)
        'Une courbe en cours : Echap l'abandonne, Entrée n'ajoute alors rien.
        Dim N As Integer = Géométrie.Count
        Bouton(P, "COURBE")
        Clic(P, 0, 0) : Clic(P, 30, 20) : Clic(P, 60, 0)
        ' Each click adds one point to the curve being drawn.
        Assert.Equal(3, CourbeLT1.Lieu.Count)
        Touche(P, Keys.Escape)
        ' Entrée comes after Echap. It must find nothing left to finish: the geometry count stays
        ' at N and the curve's Lieu is empty.
        Touche(P, Keys.Enter)
        Assert.Equal(N, Géométrie.Count)
        Assert.Equal(0, CourbeLT1.Lieu.Count)
    End Sub

    <Fact>
    Public Sub LePointeurMontreSesCoordonnéesEtEditerRetientLaDroite()
        Dim P As Planche = NouvellePlanche()
        Dim Px As Point = Pixel(P, 40, 30)
        ' The move carries no button, so it only updates the coordinate display.
        Déclencher(P.Dessin1.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, Px.X, Px.Y, 0))
        Dim D0 As Dessin = P.Dessin1
        ' The expected text inverts Pixel from the rounded pixel, not from (40,30). It shows H
        ' over V in Unité with FormatCote, separated by a line break.
        Assert.Equal(Format((Px.X - D0.H0 - D0.dH) / D0.RapportGlobal / Unité, FormatCote) & vbCrLf &
                     Format((D0.V0 - Px.Y - D0.dV) / D0.RapportGlobal / Unité, FormatCote), P.HV.Text)
        ' The point added first makes the line item 2 of the 1-based Collection.
        Géométrie.Add(New Point3D(0, 0, 0))
        Ligne(P, -50, 0, 50, 0)
        P.MnuModifierEditer.PerformClick()
        Clic(P, 20, 0)
        Assert.Equal("Editer Droite", Mode)
        Assert.Same(P.MenuModifDroite, P.ContextMenu)
        ' The private field Iédit must hold the Collection index of the line being edited.
        Assert.Equal(2, GetType(Planche).GetField("Iédit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(P))
    End Sub

End Class
