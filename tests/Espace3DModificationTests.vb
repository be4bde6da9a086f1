Option Strict Off

'Les outils de modification de l'espace 3D : déplacements, édition, copier/coller, vues, nouveau dessin dans un plan.
'Vue de face (VueF) : X en largeur, Z en hauteur ; vue de dessus (VueD) : X et Y.
'Les positions se vérifient à une demi-unité près (Egal(..., 0.5)) : les clics reprennent des points existants.
Public Class Espace3DModificationTests

    Private Q As QuatreVues

    'L'espace 3D ouvert comme le fait le programme ; la copie des déplacements est active, comme au démarrage.
    Public Sub New()
        Q = Espace3D()
        Copie = True
    End Sub

#Region "Déplacements"

    <Fact>
    Public Sub UneTranslationDéplaceAvecEtSansCopie()
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Ajouter(CercleZ(-50, -50, 20))
        Ajouter(New Point3D(50, 50, 0))
        Ajouter(New Point3D(60, 70, 0))
        'Départ puis arrivée, pris sur deux points : la translation devient le déplacement courant.
        Outil(Q.MnuDepTranslation)
        Viser(Q.VueD, 50, 50, 0)
        Viser(Q.VueD, 60, 70, 0)
        Assert.Equal("Translation", Déplacement1.Typ)
        Assert.Equal("Déplacer", Mode)
        'Avec copie : la droite déplacée s'ajoute, l'originale reste.
        Viser(Q.VueD, 20, 0, 0)
        Assert.Equal(5, Géométrie.Count)
        Egal(New Coordonnées(10, 20, 0), Géométrie(5).Pt0, 0.5)
        Egal(New Coordonnées(0, 0, 0), Géométrie(1).Pt0, 0.5)
        'Sans copie : le cercle est remplacé à sa place.
        Outil(Q.MnuDepCopie)
        Viser(Q.VueD, -30, -50, 0)
        Assert.Equal(5, Géométrie.Count)
        Egal(New Coordonnées(-40, -30, 0), Géométrie(2).Centre.Coor, 0.5)
        Assert.Equal(20, Géométrie(2).Rayon, 6)
    End Sub

    <Fact>
    Public Sub RotationEtSymétrie()
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Ajouter(Segment(-60, 0, -40, -60, 0, 40))
        Ajouter(New Plan(New Coordonnées(70, 0, 0), New Vecteur(1, 0, 0)))
        Ajouter(CercleZ(0, -60, 10))
        Outil(Q.MnuDepCopie)
        'Rotation : l'axe (vertical, vu de face), puis l'angle.
        Outil(Q.MnuDepRotation)
        AuxDialogues(Taper(Of EditeurAngle)(Math.PI / 2))
        Viser(Q.VueF, -60, 0, 20)
        Assert.Equal("Rotation", Déplacement1.Typ)
        'Un quart de tour autour de l'axe x = -60, y = 0 : (0, 0) va en (-60, 60) et (40, 0) en (-60, 100).
        Viser(Q.VueD, 20, 0, 0)
        Egal(New Coordonnées(-60, 60, 0), Géométrie(1).Pt0, 0.5)
        Egal(New Coordonnées(-60, 100, 0), Géométrie(1).Pt1, 0.5)
        'Symétrie par le plan x = 70, appliquée au cercle.
        Outil(Q.MnuDepSymétrie)
        Viser(Q.VueD, 70, 20, 0)
        Assert.Equal("Symétrie", Déplacement1.Typ)
        Viser(Q.VueD, 10, -60, 0)
        Egal(New Coordonnées(140, -60, 0), Géométrie(4).Centre.Coor, 0.5)
        Assert.Equal(10, Géométrie(4).Rayon, 6)
        'Annuler l'angle ne définit rien.
        Outil(Q.MnuDepRotation)
        AuxDialogues(Fermer(DialogResult.Cancel))
        Viser(Q.VueF, -60, 0, 20)
        Assert.Equal(2, Déplacements.Count)
    End Sub

    <Fact>
    Public Sub BalancementEtHomothétie()
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Ajouter(CercleZ(-50, -50, 10))
        For Each P As Double() In {New Double() {10, 0}, New Double() {0, 10}, New Double() {50, 50}, New Double() {50, 60}, New Double() {40, 50}}
            Ajouter(New Point3D(P(0), P(1), 0))
        Next
        Outil(Q.MnuDepCopie)
        'Balancement : 3 points de départ, 3 d'arrivée ; (0,0) → (50,50), X → Y.
        Outil(Q.MnuDepBalancement)
        For Each P As Double() In {New Double() {0, 0}, New Double() {10, 0}, New Double() {0, 10}, New Double() {50, 50}, New Double() {50, 60}}
            Viser(Q.VueD, P(0), P(1), 0)
        Next
        Assert.Equal(0, Déplacements.Count)
        Viser(Q.VueD, 40, 50, 0)
        Assert.Equal("Balancement", Déplacement1.Typ)
        Viser(Q.VueD, 30, 0, 0)
        Egal(New Coordonnées(50, 50, 0), Géométrie(1).Pt0, 0.5)
        Egal(New Coordonnées(50, 90, 0), Géométrie(1).Pt1, 0.5)
        'Homothétie de centre (-50,-40,0) et de rapport 2 : le rayon double.
        Ajouter(New Point3D(-50, -40, 0))
        Outil(Q.MnuDepHomothétie)
        AuxDialogues(Taper(Of EditeurValeur)(2))
        Viser(Q.VueD, -50, -40, 0)
        Viser(Q.VueD, -60, -50, 0)
        Egal(New Coordonnées(-50, -60, 0), Géométrie(2).Centre.Coor, 0.5)
        Assert.Equal(20, Géométrie(2).Rayon, 6)
        'Des points alignés ne définissent pas de balancement.
        Outil(Q.MnuDepBalancement)
        For Each P As Double() In {New Double() {0, 0}, New Double() {10, 0}, New Double() {0, 0}, New Double() {50, 50}, New Double() {50, 60}, New Double() {40, 50}}
            Viser(Q.VueD, P(0), P(1), 0)
        Next
        Assert.Equal(2, Déplacements.Count)
    End Sub

    <Fact>
    Public Sub ActiverComposerEtInverser()
        Dim Axe As Droite = Segment(0, 0, 0, 0, 0, 1)
        Dim Quart As New Déplacement(Axe, Math.PI / 2)
        Quart.Nom = "Quart" : Quart.Typ = "Rotation"
        Dim Dix As New Déplacement(Axe, 0)
        Dix.Vecteur = New Vecteur(10, 0, 0)
        Dix.Nom = "Dix" : Dix.Typ = "Translation"
        Déplacements.Add(Quart)
        Déplacements.Add(Dix)
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Outil(Q.MnuDepCopie)
        'Activer : la liste s'ouvre et le déplacement choisi devient courant.
        AuxDialogues(Sub(F As Form) CType(F, ListeDéplacements).ComboBox1.SelectedIndex = 1)
        Outil(Q.MnuDepActiver)
        Assert.Equal("Dix", Déplacement1.Nom)
        Assert.Equal("Déplacer", Mode)
        'Suite : « Dix » puis « Quart », dans l'ordre cochés ; (0,0) → (10,0) → (0,10).
        AuxDialogues(Sub(F As Form)
                         Dim S As SuiteDéplacements = F
                         S.ListBox1.SetSelected(1, True)
                         S.ListBox1.SetSelected(0, True)
                         S.BoutonValider.PerformClick()
                     End Sub)
        Outil(Q.MnuDepSuite)
        Assert.Equal("Suite", Déplacement1.Typ)
        Viser(Q.VueD, 20, 0, 0)
        Egal(New Coordonnées(0, 10, 0), Géométrie(1).Pt0, 0.5)
        Egal(New Coordonnées(0, 50, 0), Géométrie(1).Pt1, 0.5)
        'L'inverse ramène la droite.
        Outil(Q.MnuDepInverse)
        Viser(Q.VueD, 0, 30, 0)
        Egal(New Coordonnées(0, 0, 0), Géométrie(1).Pt0, 0.5)
        Egal(New Coordonnées(40, 0, 0), Géométrie(1).Pt1, 0.5)
        Assert.Equal(4, Déplacements.Count)
    End Sub

#End Region

#Region "Edition"

    <Fact>
    Public Sub LesBoutsDUneDroiteSeModifient()
        Ajouter(New Point3D(30, 30, 30))
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Q.MnuEditer.PerformClick()
        Viser(Q.VueD, 20, 0, 0)
        Assert.Equal("Editer Droite", Mode)
        Assert.Same(Q.MenuModifDroite, Q.ContextMenu)
        'L'origine glissée dans la vue de dessus : X et Y suivent, Z reste.
        Glisser(Q.VueD, New Coordonnées(0, 0, 0), New Coordonnées(-10, 5, 0))
        Assert.Equal("Editer Droite", Mode)
        Egal(New Coordonnées(-10, 5, 0), Géométrie(2).Pt0, 0.5)
        'L'extrémité prise sur un point, par le menu.
        Outil(Q.MnuModifDroiteExtrémité)
        Viser(Q.VueD, 30, 30, 0)
        Egal(New Coordonnées(30, 30, 30), Géométrie(2).Pt1, 0.5)
        Outil(Q.MnuModifDroiteSens)
        Egal(New Coordonnées(30, 30, 30), Géométrie(2).Pt0, 0.5)
        'Un clic hors de la droite termine son édition.
        Viser(Q.VueD, -80, -80, 0)
        Assert.Equal("Editer", Mode)
        Assert.Equal(2, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub LeCentreLeRayonEtLesBoutsDUnCercleSeModifient()
        Ajouter(CercleZ(0, 0, 20))
        Ajouter(New Point3D(60, 60, 0))
        Q.MnuEditer.PerformClick()
        Viser(Q.VueD, 20, 0, 0)
        Assert.Equal("Editer Cercle", Mode)
        Assert.Same(Q.MenuModifCercle, Q.ContextMenu)
        Glisser(Q.VueD, New Coordonnées(0, 0, 0), New Coordonnées(10, 5, 0))
        Egal(New Coordonnées(10, 5, 0), Géométrie(1).Centre.Coor, 0.5)
        'Le rayon tapé.
        AuxDialogues(Taper(Of EditeurLongueur)(30))
        Outil(Q.MnuModifCercleRayon)
        Assert.Equal(30, Géométrie(1).Rayon, 6)
        'Le centre pris sur un point.
        Outil(Q.MnuModifCercleCentre)
        Viser(Q.VueD, 60, 60, 0)
        Egal(New Coordonnées(60, 60, 0), Géométrie(1).Centre.Coor, 0.5)
        'Origine puis extrémité, cliquées sur le cercle : l'arc va de l'une à l'autre.
        Outil(Q.MnuModifCercleOrigine)
        Viser(Q.VueD, 90, 60, 0)
        Outil(Q.MnuModifCercleExtrémité)
        Viser(Q.VueD, 60, 30, 0)
        Dim C As Cercle = Géométrie(1)
        Egal(New Coordonnées(90, 60, 0), C.PointAlpha(C.Alpha0), 0.5)
        Egal(New Coordonnées(60, 30, 0), C.PointAlpha(C.Alpha1), 0.5)
        Assert.Equal("Editer Cercle", Mode)
    End Sub

    <Fact>
    Public Sub UnPointDeCourbeSeGlisseOuSeRemplace()
        Dim Bz As New Bézier(Points(0, 0, 0, 20, 30, 0, 40, 0, 0))
        Bz.Valider()
        Ajouter(Bz)
        Ajouter(New Point3D(20, -30, 0))
        Q.MnuEditer.PerformClick()
        Viser(Q.VueD, 0, 0, 0)
        Assert.Equal("Editer Courbe Bézier", Mode)
        'Le point de contrôle 2 glissé : le réseau et la courbe rangés changent.
        Glisser(Q.VueD, New Coordonnées(20, 30, 0), New Coordonnées(20, 40, 0))
        Assert.Equal("Editer Courbe Bézier", Mode)
        Egal(New Coordonnées(20, 40, 0), Géométrie(1).Réseau(2), 0.5)
        Egal(New Coordonnées(20, 20, 0), Géométrie(1).PointU(0.5), 0.5)
        'Puis remplacé par un point, par le menu (le point nommé est le plus proche du dernier clic).
        Outil(Q.MnuModifBézierRemplacer)
        Viser(Q.VueD, 20, -30, 0)
        Egal(New Coordonnées(20, -30, 0), Géométrie(1).Réseau(2), 0.5)
        'La courbe MiCô : glisser un point, puis le remplacer.
        Géométrie = New Collection
        Dim Lt As New CourbeLT(Points(0, 0, 0, 20, 30, 0, 40, 0, 0))
        Lt.Tangenter()
        Lt.Valider()
        Ajouter(Lt)
        Ajouter(New Point3D(20, -30, 0))
        Q.MnuEditer.PerformClick()
        Viser(Q.VueD, 40, 0, 0)
        Assert.Equal("Editer Courbe JaltaRio", Mode)
        Assert.Same(Q.MenuModifCourbeMiCôSurf, Q.ContextMenu)
        Glisser(Q.VueD, New Coordonnées(20, 30, 0), New Coordonnées(20, 40, 0))
        Assert.Equal("Editer Courbe JaltaRio", Mode)
        Egal(New Coordonnées(20, 40, 0), Géométrie(1).Lieu(2), 0.5)
        Outil(Q.MnuModifCourbeMiCôSurfPoint)
        Viser(Q.VueD, 20, -30, 0)
        Egal(New Coordonnées(20, -30, 0), Géométrie(1).Lieu(2), 0.5)
        Assert.Equal(2, Géométrie.Count)
    End Sub

#End Region

#Region "Copier / coller, vues, nouveau dessin"

    <Fact>
    Public Sub CopiéDansUnProjetColléDansUnAutre()
        Fmère.Racine = "Premier"
        Ajouter(Segment(0, 0, 0, 40, 0, 0))
        Outil(Q.MnuCopier)
        Viser(Q.VueD, 20, 0, 0)
        Assert.True(Clipboard.ContainsData("CopieAcoller"))
        'Dans le même projet, le collage est refusé.
        AuxDialogues(Fermer(DialogResult.OK))
        Outil(Q.MnuColler)
        Assert.Equal(1, Géométrie.Count)
        'Un nouveau projet reçoit la droite.
        Q = Espace3D()
        Assert.True(Clipboard.ContainsData("CopieAcoller"))
        Outil(Q.MnuColler)
        Dim D As Droite = Assert.Single(Géométrie)
        Egal(New Coordonnées(40, 0, 0), D.Pt1, 0.5)
    End Sub

    <Fact>
    Public Sub LeMenuAffichéMontreLesEtatsDeLEspace3D()
        Dim Dép As MenuItem = Affiché(Q, Q.MnuDep)
        Assert.False(Dép.MenuItems(Q.MnuDepInverse.Index).Enabled)
        Assert.Equal("Sans copie", Dép.MenuItems(Q.MnuDepCopie.Index).Text)
        Assert.False(Affiché(Q, Q.MnuAffichage).MenuItems(Q.MnuAffichageRappeler.Index).Enabled)
    End Sub

    <Fact>
    Public Sub LesVuesTournentGlissentZoomentEtSeRéinitialisent()
        Dim Avant As New List(Of Double(,))
        For Each V As Vue In Vues()
            Avant.Add(V.Matrice.Clone)
        Next
        'Shift + glisser (bouton du milieu) : les quatre vues tournent, chacune avec sa propre matrice.
        Dim Px As Point = Pixel(Q.VueF, New Coordonnées(0, 0, 0))
        Cliquer(Q.VueF.PictureBox1, Px.X, Px.Y, MouseButtons.Middle)
        Q.Shift = True
        Déclencher(Q.VueF.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Middle, 0, Px.X + 60, Px.Y, 0))
        Déclencher(Q.VueF.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Middle, 1, Px.X + 60, Px.Y, 0))
        Q.Shift = False
        Assert.NotEqual(Avant(0)(0, 0), Q.VueF.Matrice(0, 0))
        For Each V As Vue In Vues()
            For Each W As Vue In Vues()
                If V IsNot W Then Assert.NotSame(V.Matrice, W.Matrice)
            Next
        Next
        'Initialiser rend à chaque vue sa matrice de départ.
        Q.MnuAffichageInitialiser.PerformClick()
        For I As Integer = 0 To 3
            Assert.Equal(Avant(I), Vues()(I).Matrice)
        Next
        'Glisser sans Shift : le foyer suit la souris (10 pixels vers la droite dans la vue de dessus).
        Dim Foyer As Double = Focal.X
        Px = Pixel(Q.VueD, New Coordonnées(0, 0, 0))
        Cliquer(Q.VueD.PictureBox1, Px.X, Px.Y, MouseButtons.Middle)
        Déclencher(Q.VueD.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Middle, 0, Px.X + 10, Px.Y, 0))
        Déclencher(Q.VueD.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Middle, 1, Px.X + 10, Px.Y, 0))
        Assert.Equal(Foyer - 10 / Echelle, Focal.X, 6)
        'La molette : un cran agrandit de 6 %.
        Dim Ech As Double = Echelle
        Déclencher(Q.VueD.PictureBox1, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, Px.X, Px.Y, 120))
        Assert.Equal(Ech * 1.06, Echelle, 6)
        Assert.Equal(PréciRep / Echelle, CDbl(Q.GetType.GetField("Près", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Q)), 6)
    End Sub

    <Fact>
    Public Sub UnPlanSeVoitDeFaceEnPerspective()
        Ajouter(New Plan(New Coordonnées(0, 0, 10), New Vecteur(1, 0, 1)))
        Déclencher(Q.BarreOutils, "OnButtonClick", New ToolBarButtonClickEventArgs(Q.BoutonVue))
        Assert.Same(Q.MenuVue, Q.ContextMenu)
        Outil(Q.MnuVuePerspective)
        Viser(Q.VueF, 0, 0, 10)
        'Les points du plan x + z = 10 sont tous à la même profondeur, celle de la vue.
        For Each P As Coordonnées In {New Coordonnées(0, 0, 10), New Coordonnées(10, 0, 0), New Coordonnées(3, 50, 7)}
            Assert.Equal(Q.VueP.Profondeur, Déplace(P, Q.VueP.Matrice).Z, 6)
        Next
        Assert.Equal(10 / Math.Sqrt(2), Q.VueP.Profondeur, 6)
    End Sub

    <Fact>
    Public Sub RecadrerPlaceLeCroisementDesVuesSousLaSouris()
        Q.MnuAffichageRecadrer.PerformClick()
        Cursor.Position = Q.PointToScreen(New Point(300, 250))
        Cliquer(Q.VueF.PictureBox1, 10, 10)
        Assert.Equal("Editer cadrage", Mode)
        Assert.Equal(300, Q.VueF.Width)
        Assert.Equal(250, Q.VueF.Top + Q.VueF.Height)
        Assert.Equal(250, Q.VueD.Top)
        Assert.Equal(Q.ClientSize.Height, Q.VueD.Top + Q.VueD.Height)
        'Le croisement suit la souris jusqu'au relâchement.
        Cursor.Position = Q.PointToScreen(New Point(400, 200))
        Déclencher(Q.VueF.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 20, 20, 0))
        Déclencher(Q.VueF.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0))
        Assert.Equal("Recadrer", Mode)
        Assert.Equal(400, Q.VueG.Left)
        Assert.Equal(200, Q.VueP.Top)
    End Sub

    <Fact>
    Public Sub UnNouveauDessinSePoseDansLePlanCliqué()
        Ajouter(New Plan(New Coordonnées(0, 0, 10), New Vecteur(1, 0, 1)))
        Fmère.MnuFenêtreNouveauDessin2D.PerformClick()
        Assert.Equal("MiCôPlan", Mode)
        Viser(Q.VueF, 0, 0, 10)
        Dim P As Planche = Assert.Single(Filles(Of Planche)(Fmère))
        For Each C As Coordonnées In {New Coordonnées(0, 0, 10), New Coordonnées(10, 0, 0), New Coordonnées(3, 50, 7)}
            Assert.Equal(P.Dessin1.Profondeur, Déplace(C, P.Dessin1.Matrice).Z, 6)
        Next
    End Sub

#End Region

#Region "Aides"

    Private Function Vues() As Vue()
        Return New Vue() {Q.VueF, Q.VueG, Q.VueD, Q.VueP}
    End Function

    'Bouton gauche enfoncé en A, glissé jusqu'en B, relâché.
    Private Sub Glisser(ByVal V As Vue, ByVal A As Coordonnées, ByVal B As Coordonnées)
        Dim Pa As Point = Pixel(V, A)
        Dim Pb As Point = Pixel(V, B)
        Cliquer(V.PictureBox1, Pa.X, Pa.Y)
        Déclencher(V.PictureBox1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, Pb.X, Pb.Y, 0))
        Déclencher(V.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, Pb.X, Pb.Y, 0))
    End Sub

#End Region

End Class
