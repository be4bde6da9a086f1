Option Strict Off

'La planche 2D : déplacements, éditions, copier-coller, import 3D, figures et effacement, par des clics sur la planche.
Public Class Planche2DModificationTests

    'Un point de l'espace vu sur la planche.
    Private Shared Function Feuille(ByVal P As Planche, ByVal C As Coordonnées) As Coordonnées
        ' Applies the drawing's matrix to a point in space to get its place on the sheet; the
        ' import test reads the Z of the result against Profondeur to check that a projected point
        ' lies in the sheet's plane.
        Return Déplace(C, P.Dessin1.Matrice)
    End Function

    'Les bouts d'une droite sont en (H0, V0) et (H1, V1) sur la planche, à l'arrondi du pixel près.
    Private Shared Sub DroiteEn(ByVal P As Planche, ByVal D As Droite, ByVal H0 As Double, ByVal V0 As Double, ByVal H1 As Double, ByVal V1 As Double)
        ' The first pair is checked against Origine and the second against Extrémité, so a line
        ' whose ends come out swapped fails; in the symmetry test the ends are expected at (0,60)
        ' then (0,40).
        EstEn(P, H0, V0, D.Origine.Coor, 0.5)
        EstEn(P, H1, V1, D.Extrémité.Coor, 0.5)
    End Sub

    <Fact>
    Public Sub UneTranslationDéplaceAvecOuSansCopieEtSonInverseLaDéfait()
        ' Three elements: a line (1), a text (2) and a point (3). The text is built directly at
        ' (30,30), so the (60,70) move later brings it to (90,100).
        Dim P As Planche = NouvellePlanche()
        Ligne(P, 0, 0, 20, 0)
        Géométrie.Add(New Texte(New Coordonnées(30, 30, 0), "T", Color.Black, True, CStr(P.Tag), Police, 0))
        Géométrie.Add(New Point3D(PointEn(P, 60, 70)))
        ' Copie carries over from earlier steps, so the menu is clicked only when copy is off;
        ' this leaves copy on for the first move.
        If Not Copie Then Outil(P.MnuDéplacementCopie)
        ' The first two clicks give the translation vector, from (0,0) to (60,70). After them Typ
        ' is "Translation" and the mode is Déplacer, where each further click picks an element to
        ' move.
        Outil(P.MnuDéplacementTranslation)
        Clic(P, 0, 0)
        Clic(P, 60, 70)
        Assert.Equal("Translation", Déplacement1.Typ)
        Assert.Equal("Déplacer", Mode)
        ' With copy on, clicking the line at (10,0) leaves it in place and appends a copy shifted
        ' by (60,70). That gives four elements, with element 4 at (60,70)-(80,70).
        Clic(P, 10, 0)
        Assert.Equal(4, Géométrie.Count)
        DroiteEn(P, Géométrie(1), 0, 0, 20, 0)
        DroiteEn(P, Géométrie(4), 60, 70, 80, 70)
        ' Clicking the copy menu again turns copy off. The next clicks move the elements
        ' themselves, so the count stays at four.
        P.MnuDéplacementCopie.PerformClick()
        Clic(P, 10, 0)
        Clic(P, 30, 30)
        Assert.Equal(4, Géométrie.Count)
        DroiteEn(P, Géométrie(1), 60, 70, 80, 70)
        'Un texte est en coordonnées de la planche.
        Dim T As Texte = Géométrie(2)
        Assert.Equal(90.0, T.Position.X, 6)
        Assert.Equal(100.0, T.Position.Y, 6)
        ' The inverse is named after the first entry of Déplacements. Clicking the moved line at
        ' (70,70) shifts it by (-60,-70), back onto (0,0)-(20,0), while the copy at element 4
        ' stays where it was.
        P.MnuDéplacementInverse.PerformClick()
        Assert.Equal("Inverse de " & CType(Déplacements(1), Déplacement).Nom, Déplacement1.Nom)
        Clic(P, 70, 70)
        DroiteEn(P, Géométrie(1), 0, 0, 20, 0)
        DroiteEn(P, Géométrie(4), 60, 70, 80, 70)
    End Sub

    <Fact>
    Public Sub RotationSymétrieEtHomothétieSurUneDroite()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, 0, 0, 20, 0)
        Ligne(P, -50, 30, 50, 30)
        ' Copy is turned off here if an earlier step left it on, so each transform changes element
        ' 1 in place and the count stays at two.
        If Copie Then Outil(P.MnuDéplacementCopie)
        Outil(P.MnuDéplacementRotation)
        ' The editor gives the angle π/2. The first click gives the centre (0,0) and the second
        ' picks the line, which turns from (0,0)-(20,0) to (0,0)-(0,20).
        AuxDialogues(Taper(Of EditeurAngle)(Math.PI / 2))
        Clic(P, 0, 0)
        Clic(P, 10, 0)
        DroiteEn(P, Géométrie(1), 0, 0, 0, 20)
        ' The axis is the line clicked at (40,30), that is y = 30. Reflecting (0,0)-(0,20) across
        ' it gives (0,60)-(0,40).
        P.MnuDéplacementSymétrie.PerformClick()
        Clic(P, 40, 30)
        Assert.Equal("Symétrie", Déplacement1.Typ)
        Clic(P, 0, 10)
        DroiteEn(P, Géométrie(1), 0, 60, 0, 40)
        ' The ratio 2 comes from the editor, the centre from the click at (-50,30), and then the
        ' line is picked. The end (0,60) maps to (-50,30)+2·(50,30) = (50,90), and (0,40) maps to
        ' (50,50).
        P.MnuDéplacementHomothétie.PerformClick()
        AuxDialogues(Taper(Of EditeurValeur)(2))
        Clic(P, -50, 30)
        Clic(P, 0, 50)
        DroiteEn(P, Géométrie(1), 50, 90, 50, 50)
        'L'homothétie de rapport 0 n'est pas définie.
        Dim Nombre As Integer = Déplacements.Count
        P.MnuDéplacementHomothétie.PerformClick()
        AuxDialogues(Taper(Of EditeurValeur)(0))
        Clic(P, -30, -30)
        Assert.Equal(Nombre, Déplacements.Count)
        Assert.Equal(2, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub LesBoutsEtLaCouleurDUneDroiteEditéeSontDansLaGéométrie()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, 0, 0, 40, 0)
        ' In edit mode, a click on the line selects it and the mode becomes "Editer Droite".
        Outil(P.MnuModifierEditer)
        Clic(P, 20, 0)
        Assert.Equal("Editer Droite", Mode)
        ' The Origine and Extrémité menus make the next click the new position of that end, and
        ' the mode stays the same for further edits.
        P.MnuModifDroiteOrigine.PerformClick()
        Clic(P, -10, 30)
        Assert.Equal("Editer Droite", Mode)
        DroiteEn(P, Géométrie(1), -10, 30, 40, 0)
        P.MnuModifDroiteExtrémité.PerformClick()
        Clic(P, 50, 30)
        DroiteEn(P, Géométrie(1), -10, 30, 50, 30)
        'Glisser l'extrémité, puis toute la droite.
        Appuyer(P, 50, 30)
        Assert.Equal("Editer Droite Down", Mode)
        Souris(P, "OnMouseMove", 60, 10)
        Souris(P, "OnMouseUp", 60, 10)
        Assert.Equal("Editer Droite", Mode)
        DroiteEn(P, Géométrie(1), -10, 30, 60, 10)
        ' Pressing on the line away from its ends shifts the whole line by the drag, here (0,-20):
        ' (-10,30) goes to (-10,10) and (60,10) goes to (60,-10).
        Glisser(P, 25, 20, 25, 0)
        DroiteEn(P, Géométrie(1), -10, 10, 60, -10)
        ' The handler sets ColorDialog1's colour before closing with OK, so the menu reads Blue
        ' from it and stores it on the line in the geometry.
        AuxDialogues(Sub(F As Form)
                         P.ColorDialog1.Color = Color.Blue
                         F.DialogResult = DialogResult.OK
                     End Sub)
        P.MnuModifDroiteCouleur.PerformClick()
        Assert.Equal(Color.Blue.ToArgb, Géométrie(1).Couleur.ToArgb)
        'Un clic loin de la droite en finit l'édition.
        Clic(P, -60, -60)
        Assert.Equal("Editer", Mode)
    End Sub

    <Fact>
    Public Sub LeCentreEtLeRayonDUnCercleEditéSontDansLaGéométrie()
        Dim P As Planche = NouvellePlanche()
        ' A click on the edge at (-40,-15), 15 from the centre, selects the circle.
        Rond(P, -40, -30, 15)
        Outil(P.MnuModifierEditer)
        Clic(P, -40, -15)
        Assert.Equal("Editer Cercle", Mode)
        ' The Centre menu makes the next click the new centre, and the radius stays 15.
        P.MnuModifCercleCentre.PerformClick()
        Clic(P, -40, 20)
        Dim C As Cercle = Géométrie(1)
        EstEn(P, -40, 20, C.Centre.Coor, 0.5)
        Assert.Equal(15.0, C.Rayon, 6)
        ' Pressing on the edge at (-25,20), 15 from the new centre, enters "Editer Cercle Down".
        ' Releasing at (-15,20) sets the radius to the distance from the centre, 25, within half a
        ' unit.
        Appuyer(P, -25, 20)
        Assert.Equal("Editer Cercle Down", Mode)
        Souris(P, "OnMouseMove", -15, 20)
        Souris(P, "OnMouseUp", -15, 20)
        C = Géométrie(1)
        Assert.True(Math.Abs(C.Rayon - 25) < 0.5, C.Rayon.ToString)
        EstEn(P, -40, 20, C.Centre.Coor, 0.5)
        'Avec Shift, le rayon se tape.
        Touche(P, Keys.ShiftKey Or Keys.Shift)
        AuxDialogues(Taper(Of EditeurLongueur)(30))
        Clic(P, -40, 20 + C.Rayon)
        Assert.Equal(30.0, Géométrie(1).Rayon, 6)
        Assert.Equal("Editer Cercle", Mode)
    End Sub

    <Fact>
    Public Sub UnPointRemplacéDansUneCourbeMiCôEtUneCourbeDeBézier()
        Dim P As Planche = NouvellePlanche()
        ' The Mi-Cô curve passes through its Lieu points. The Bézier is shaped by its Réseau
        ' points: with controls (-60,-40), (0,-10), (60,-40), its midpoint is (0, 0.25·-40 +
        ' 0.5·-10 + 0.25·-40) = (0,-25), which is where the later click selects it.
        Dim Lieu As New Collection, Réseau As New Collection
        Lieu.Add(PointEn(P, -60, 40)) : Lieu.Add(PointEn(P, -30, 60)) : Lieu.Add(PointEn(P, 0, 40))
        Réseau.Add(PointEn(P, -60, -40)) : Réseau.Add(PointEn(P, 0, -10)) : Réseau.Add(PointEn(P, 60, -40))
        Dim Crb As New CourbeLT(Lieu) With {.Visible = True}
        Géométrie.Add(Crb)
        Géométrie.Add(New Bézier(Réseau) With {.Visible = True})
        Outil(P.MnuModifierEditer)
        Clic(P, -30, 60)
        Assert.Equal("Editer Courbe JaltaRio", Mode)
        ' Changer replaces the picked point, here the second one, with the next click. Lieu(2)
        ' moves to (-30,70) and the mode stays on the curve.
        Outil(P.MnuModifMiCôChanger)
        Clic(P, -30, 70)
        Assert.Equal("Editer Courbe JaltaRio", Mode)
        EstEn(P, -30, 70, Géométrie(1).Lieu(2), 0.5)
        'Sa couleur, choisie dans son menu, est rangée avec elle.
        AuxDialogues(Sub(F As Form)
                         P.ColorDialog1.Color = Color.Blue
                         F.DialogResult = DialogResult.OK
                     End Sub)
        Outil(P.MnuModifMicoCouleur)
        Assert.Equal(Color.Blue.ToArgb, Géométrie(1).Couleur.ToArgb)
        Outil(P.MnuModifierEditer)
        Clic(P, 0, -25)
        Assert.Equal("Editer Courbe Bézier", Mode)
        ' Remplacer moves the picked Réseau point to the click without adding one, so the count
        ' stays at three.
        Outil(P.MnuModifBézierRemplacer)
        Clic(P, 0, -60)
        EstEn(P, 0, -60, Géométrie(2).Réseau(2), 0.5)
        Assert.Equal(3, Géométrie(2).Réseau.Count)
    End Sub

    <Fact>
    Public Sub UneCopieSeColleDansUnAutreProjetMaisPasDansLeSien()
        ' Copier takes the element clicked after it and puts it on the clipboard under the format
        ' "CopieAcoller".
        Dim P As Planche = NouvellePlanche()
        Ligne(P, 0, 0, 20, 0)
        P.MnuCopier.PerformClick()
        Clic(P, 10, 0)
        Assert.True(My.Computer.Clipboard.ContainsData("CopieAcoller"))
        ' Pasting into the same project is refused with a message titled "Collage refusé", and
        ' nothing is added.
        Assert.Equal({"Collage refusé"}, Titres(Sub() P.MnuColler.PerformClick(), DialogResult.OK))
        Assert.Equal(1, Géométrie.Count)
        ' A window with another Racine counts as another project. There, the paste gives the line
        ' at (0,0)-(20,0) on the new sheet, and the clipboard no longer holds "CopieAcoller".
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.Racine = "Autre"
        Dim P2 As Planche = NouvellePlanche(Fm)
        P2.MnuColler.PerformClick()
        Assert.Equal(1, Géométrie.Count)
        DroiteEn(P2, Géométrie(1), 0, 0, 20, 0)
        Assert.False(My.Computer.Clipboard.ContainsData("CopieAcoller"))
    End Sub

    <Fact>
    Public Sub LImport3DProjetteUneDroiteEtDesCerclesSurLaPlanche()
        Dim P As Planche = NouvellePlanche()
        ' Replace takes sheet coordinates back into space. The line's ends sit at Prof+5 and
        ' Prof-7, so the check at Z = Prof shows that both ends were flattened.
        Dim Prof As Double = P.Dessin1.Profondeur
        Dim M(,) As Double = P.Dessin1.Matrice
        Dim D As New Droite(0, 1) With {.Pt0 = Replace(New Coordonnées(10, 10, Prof + 5), M), .Pt1 = Replace(New Coordonnées(40, 20, Prof - 7), M), .Visible = True}
        'Un cercle incliné sur la planche, et un cercle parallèle à la planche, hors de son plan.
        Dim Axe As New Droite(0, 1) With {.Pt0 = Replace(New Coordonnées(-50, -30, Prof + 3), M), .Pt1 = Replace(New Coordonnées(-49, -30, Prof + 4), M)}
        ' This axis runs along both X and Z, so the circle is not parallel to the sheet.
        Dim Incliné As New Cercle(Axe, New Point3D(Replace(New Coordonnées(-50, -10, Prof + 3), M)))
        ' This axis runs along Z only, so the circle is parallel to the sheet, centred at
        ' (50,-30), with radius 10 given by the point (60,-30).
        Axe = New Droite(0, 1) With {.Pt0 = Replace(New Coordonnées(50, -30, Prof + 10), M), .Pt1 = Replace(New Coordonnées(50, -30, Prof + 11), M)}
        Dim Parallèle As New Cercle(Axe, New Point3D(Replace(New Coordonnées(60, -30, Prof + 10), M)))
        Géométrie.Add(D) : Géométrie.Add(Incliné) : Géométrie.Add(Parallèle)
        ' In the 3D tool, the click at (25,15), the middle of the line's shadow, adds a copy of
        ' the line flattened onto Z = Prof.
        Outil(P.MnuPlanche3D)
        Clic(P, 25, 15)
        Assert.Equal(4, Géométrie.Count)
        Dim Projetée As Droite = Géométrie(4)
        DroiteEn(P, Projetée, 10, 10, 40, 20)
        Assert.Equal(Prof, Feuille(P, Projetée.Pt0).Z, 6)
        Assert.Equal(Prof, Feuille(P, Projetée.Pt1).Z, 6)
        ' Clicking the tenth point of the inclined circle, as seen on the sheet, picks it. The
        ' result is a CourbeLT with one Lieu point per circle point, each keeping its X and Y and
        ' taking Z = Prof.
        Dim Pt As Coordonnées = Feuille(P, Incliné.Points(10))
        Clic(P, Pt.X, Pt.Y)
        Dim Ovale As CourbeLT = Assert.IsType(Of CourbeLT)(Géométrie(5))
        Assert.Equal(Incliné.Points.Count, Ovale.Lieu.Count)
        For I As Integer = 1 To Ovale.Lieu.Count
            Dim Q As Coordonnées = Feuille(P, Ovale.Lieu(I)), R As Coordonnées = Feuille(P, Incliné.Points(I))
            Assert.Equal(R.X, Q.X, 6) : Assert.Equal(R.Y, Q.Y, 6) : Assert.Equal(Prof, Q.Z, 6)
        Next
        ' (50,-20) lies on the parallel circle, 10 from its centre. That circle stays a Cercle,
        ' with its radius kept and its centre brought into the plane.
        Clic(P, 50, -20)
        Dim Rond As Cercle = Assert.IsType(Of Cercle)(Géométrie(6))
        Assert.Equal(10.0, Rond.Rayon, 6)
        Dim Centre As Coordonnées = Feuille(P, Rond.Centre.Coor)
        Assert.Equal(50.0, Centre.X, 6) : Assert.Equal(-30.0, Centre.Y, 6) : Assert.Equal(Prof, Centre.Z, 6)
    End Sub

    <Fact>
    Public Sub UneFigureAssembléeModifiéeFusionnéeEtEclatée()
        Dim P As Planche = NouvellePlanche()
        ' Each pass assembles the two clicked lines, at x -50 and -10, then at 30 and 70, into a
        ' figure that Enter closes. The Liens of the four lines become 1, 1, 2, 2.
        Ligne(P, -60, 0, -40, 0) : Ligne(P, -20, 0, 0, 0) : Ligne(P, 20, 0, 40, 0) : Ligne(P, 60, 0, 80, 0)
        For Each Paire As Integer() In {New Integer() {-50, -10}, New Integer() {30, 70}}
            Outil(P.MnuAssemblerFigure)
            Clic(P, Paire(0), 0)
            Clic(P, Paire(1), 0)
            Touche(P, Keys.Enter)
        Next
        Assert.Equal({1L, 1L, 2L, 2L}, Liens())
        ' The first click picks figure 1 and enters "Ajouter/Supprimer", where a click on a member
        ' removes it. The line at -10 gets Lien 0.
        Outil(P.MnuModifierFigure)
        Clic(P, -50, 0)
        Assert.Equal("Ajouter/Supprimer", Mode)
        Clic(P, -10, 0)
        Touche(P, Keys.Enter)
        Assert.Equal({1L, 0L, 2L, 2L}, Liens())
        ' Merging the figures clicked at -50 and 30 renumbers the second figure's lines to 1.
        Outil(P.MnuFusionnerFigures)
        Clic(P, -50, 0)
        Clic(P, 30, 0)
        Touche(P, Keys.Enter)
        Assert.Equal({1L, 0L, 1L, 1L}, Liens())
        ' Eclater frees every line of the clicked figure. After the merge only figure 1 is left,
        ' so all four Liens fall to 0.
        Outil(P.MnuEclaterFigure)
        Clic(P, 70, 0)
        Assert.Equal({0L, 0L, 0L, 0L}, Liens())
    End Sub

    <Fact>
    Public Sub UneFigureModifiéeReçoitUneDroiteLibre()
        ' Only the line at -50 is assembled, so the line at -10 keeps Lien 0 until it is added.
        Dim P As Planche = NouvellePlanche()
        Ligne(P, -60, 0, -40, 0) : Ligne(P, -20, 0, 0, 0)
        Outil(P.MnuAssemblerFigure)
        Clic(P, -50, 0)
        Touche(P, Keys.Enter)
        Outil(P.MnuModifierFigure)
        Clic(P, -50, 0)
        'La droite libre, grisée tant que la figure n'était pas choisie, est de nouveau à prendre.
        Assert.Contains(2, P.Dessin1.Dans.Cast(Of Integer))
        ' Clicking the free line while the figure is being changed gives it Lien 1, and Enter ends
        ' the change.
        Clic(P, -10, 0)
        Touche(P, Keys.Enter)
        Assert.Equal({1L, 1L}, Liens())
    End Sub

    <Fact>
    Public Sub UnClicDansUneZoneLEditeEtLaRendOpaque()
        Dim P As Planche = NouvellePlanche()
        ' The contour repeats its first point to close the rectangle, and the zone starts with a
        ' transparency of 100.
        Dim Contour As New Collection From {New Point3D(20, 20, 0), New Point3D(80, 20, 0), New Point3D(80, 60, 0), New Point3D(20, 60, 0), New Point3D(20, 20, 0)}
        Géométrie.Add(New Zone(Contour, Color.Green, True, 100, CStr(P.Tag)))
        Outil(P.MnuModifierEditer)
        ' A click inside the rectangle selects the zone and sets the sheet's context menu to
        ' MenuZone.
        Clic(P, 50, 40)
        Assert.Same(P.MenuZone, P.ContextMenu)
        ' Opaque sets Transparence to 255, and the menu item stays visible afterwards.
        Outil(P.MnuZoneOpaque)
        Assert.True(P.MnuZoneOpaque.Visible)
        Assert.Equal(255, CType(Géométrie(1), Zone).Transparence)
    End Sub

    ''' <summary>
    ''' Each element is cast to Droite, so this helper fits only geometries made of lines, as in the
    ''' figure tests.
    ''' </summary>
    Private Shared Function Liens() As Long()
        Dim L As New List(Of Long)
        For Each D As Droite In Géométrie
            L.Add(D.Lien)
        Next
        Return L.ToArray
    End Function

    <Fact>
    Public Sub EffacerRappelerSupprimerEtLeDialogueDUnElémentDéjàEffacé()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, -60, 0, -40, 0) : Ligne(P, -20, 0, 0, 0) : Ligne(P, 20, 0, 40, 0)
        ' Each click hides the clicked element and keeps it in Géométrie with Visible False.
        ' Rappeler shows it again.
        Outil(P.MnuAffichageEffacer)
        Clic(P, -50, 0)
        Clic(P, -10, 0)
        Assert.False(Géométrie(1).Visible)
        Assert.False(Géométrie(2).Visible)
        Outil(P.MnuAffichageRappeler)
        Clic(P, -50, 0)
        Assert.True(Géométrie(1).Visible)
        ' Supprimer removes the clicked line from the collection, so the former third line becomes
        ' element 2.
        P.MnuAffichageSupprimer.PerformClick()
        Clic(P, -10, 0)
        Assert.Equal(2, Géométrie.Count)
        P.MnuAffichageEffacer.PerformClick()
        Clic(P, 30, 0)
        Assert.False(Géométrie(2).Visible)
        'Les éléments effacés tracés, l'effaceur propose de rappeler ou de supprimer celui qu'on pointe.
        P.MnuAffichageEffacés.PerformClick()
        ' The Rappeler button makes the line visible, a second click hides it again, and the
        ' Supprimer button then removes it, leaving only the first line.
        AuxDialogues(Sub(F As Form) CType(F, DialogueEffacer).BoutonRappeler.PerformClick())
        Clic(P, 30, 0)
        Assert.True(Géométrie(2).Visible)
        Clic(P, 30, 0)
        Assert.False(Géométrie(2).Visible)
        AuxDialogues(Sub(F As Form) CType(F, DialogueEffacer).BoutonSupprimer.PerformClick())
        Clic(P, 30, 0)
        Assert.Equal(1, Géométrie.Count)
        DroiteEn(P, Géométrie(1), -60, 0, -40, 0)
    End Sub

    <Fact>
    Public Sub UnCercleEffacéHorsDuPlanDeLaPlancheNEstPasARappeler()
        Dim P As Planche = NouvellePlanche()
        ' The axis runs along both X and Z, so this hidden circle is not parallel to the sheet and
        ' Rappeler stays disabled.
        Dim Axe As New Droite(0, 1) With {.Pt0 = PointEn(P, 0, 0), .Pt1 = Replace(New Coordonnées(1, 0, P.Dessin1.Profondeur + 1), P.Dessin1.Matrice)}
        Géométrie.Add(New Cercle(Axe, New Point3D(PointEn(P, 0, 10))) With {.Visible = False})
        P.MnuAffichage.PerformSelect()
        Assert.False(P.MnuAffichageRappeler.Enabled)
        ' With the axis along Z only, the new hidden circle is parallel to the sheet.
        ' PerformSelect updates the menu, and Rappeler becomes enabled.
        Axe.Pt1 = Replace(New Coordonnées(0, 0, P.Dessin1.Profondeur + 1), P.Dessin1.Matrice)
        Géométrie.Add(New Cercle(Axe, New Point3D(PointEn(P, 0, 10))) With {.Visible = False})
        P.MnuAffichage.PerformSelect()
        Assert.True(P.MnuAffichageRappeler.Enabled)
    End Sub

End Class
