Option Strict Off

'La planche 2D : cotes, textes, symboles, hachures, zones, centre de gravité ; segmenter, limiter, raccorder.
Public Class Planche2DCotationTests

    'Les deux bouts d'une droite, vus sur la planche.
    Private Shared Function Bouts(ByVal P As Planche, ByVal D As Droite) As PointF()
        Dim A As Coordonnées = Déplace(D.Origine.Coor, P.Dessin1.Matrice), B As Coordonnées = Déplace(D.Extrémité.Coor, P.Dessin1.Matrice)
        Return New PointF() {New PointF(A.X, A.Y), New PointF(B.X, B.Y)}
    End Function

    <Fact>
    Public Sub LesCotesMesurentDeuxPointsUnCercleEtUnAngle()
        Dim P As Planche = NouvellePlanche()
        Géométrie.Add(New Point3D(PointEn(P, 10, 10)))
        Géométrie.Add(New Point3D(PointEn(P, 40, 50)))
        Rond(P, 100, 0, 20)
        Ligne(P, 0, -60, 100, -60)
        Ligne(P, 0, -60, 60, 0)
        Bouton(P, "COTE")
        'Entre deux points, horizontale, verticale puis oblique : le menu choisit le sens avant le clic qui place la cote.
        For Each Sens As Object() In {New Object() {P.MnuCoteHorizontale, 11, 30.0}, New Object() {P.MnuCoteVerticale, 12, 40.0}, New Object() {P.MnuCoteOblique, 1, 50.0}}
            Clic(P, 10, 10)
            Clic(P, 40, 50)
            Assert.True(P.MnuCoteHorizontale.Visible)
            CType(Sens(0), MenuItem).PerformClick()
            Clic(P, 25, 70)
            Dim Ct As Cote = Dernier(Of Cote)()
            Assert.Equal(CByte(Sens(1)), Ct.Type)
            Assert.Equal(CDbl(Sens(2)), Ct.Valeur, 6)
            Assert.Equal(25, Ct.PointCote.X, 1.0)
            Assert.Equal(70, Ct.PointTexte.Y, 1.0)
            Assert.Equal(CStr(P.Tag), Ct.Tag)
            Assert.Equal("Cote", Mode)
        Next
        'Chacune garde sa place : le menu d'une cote commencée ne la range pas sur la précédente.
        Assert.Equal(New Byte() {11, 12, 1}, {Géométrie(6).Type, Géométrie(7).Type, Géométrie(8).Type})
        'Le diamètre d'un cercle, passant par le point de cote.
        Clic(P, 100, 20)
        Clic(P, 130, 30)
        Dim Cc As Cote = Géométrie(Géométrie.Count)
        Assert.Equal(3, Cc.Type)
        Assert.Equal(40, Cc.Valeur, 6)
        Assert.Equal(100, Cc.Cercle.Centre.X, 6)
        'Un angle entre deux droites : celui des deux secteurs qui contient le clic.
        Clic(P, 50, -60)
        Clic(P, 30, -30)
        Clic(P, 30, -50)
        Dim Ca As Cote = Géométrie(Géométrie.Count)
        Assert.Equal(32, Ca.Type)
        Assert.Equal(45, Ca.Valeur, 6)
        Clic(P, 50, -60)
        Clic(P, 30, -30)
        Clic(P, -20, -50)
        Ca = Géométrie(Géométrie.Count)
        Assert.Equal(135, Ca.Valeur, 6)
        Assert.Equal(0, Ca.Cercle.Centre.X, 6)
        Assert.Equal(-60, Ca.Cercle.Centre.Y, 6)
        Assert.Equal(5 + 6, Géométrie.Count)
    End Sub

    <Fact>
    Public Sub UnTexteSePlaceEtSeGlisseDeMêmeQuUneCote()
        Dim P As Planche = NouvellePlanche()
        Bouton(P, "TEXTE")
        AuxDialogues(Saisie("Vue de ""face"""))
        'Le texte est écrit au clic.
        Clic(P, 30, 90)
        Dim T As Texte = Dernier(Of Texte)()
        Assert.Equal("Vue de ''face''", T.Chaine)
        Assert.Equal(30, T.Position.X, 1.0)
        Assert.Equal(90, T.Position.Y, 1.0)
        Assert.Equal(CStr(P.Tag), T.Tag)
        Assert.Same(Police, T.Police)
        Assert.Equal("Texte", Mode)
        'Editer : le texte cliqué se glisse ailleurs, à sa place dans la géométrie.
        Dim Ct As New Cote With {.Type = 11, .PointA = New Point3D(-80, 0, 0), .PointB = New Point3D(-20, 0, 0), .PointCote = New Point3D(-50, 20, 0),
                                 .PointTexte = New Point3D(-50, 20, 0), .Valeur = 60, .Format = "0", .Visible = True, .Tag = CStr(P.Tag)}
        Géométrie.Add(Ct)
        Géométrie.Add(New Point3D(PointEn(P, 60, -60)))
        Outil(P.MnuModifierEditer)
        Clic(P, 30, 90)
        Assert.Equal("Editer texte", Mode)
        Glisser(P, 31, 89, -40, 60)
        Assert.Equal("Editer texte", Mode)
        T = Géométrie(1)
        Assert.Equal(-40, T.Position.X, 1.0)
        Assert.Equal(60, T.Position.Y, 1.0)
        'Sa chaîne : Annuler la garde.
        AuxDialogues(Fermer(DialogResult.Cancel))
        P.MnuTexteChaine.PerformClick()
        Assert.Equal("Vue de ''face''", CType(Géométrie(1), Texte).Chaine)
        'Une cote glissée : sa ligne et son texte passent par le point lâché, sa mesure reste.
        P.MnuModifierEditer.PerformClick()
        Clic(P, -50, 20)
        Assert.Equal("Editer cote", Mode)
        Glisser(P, -50, 21, -50, 40)
        Assert.Equal(3, Géométrie.Count)
        Ct = Géométrie(2)
        Assert.Equal(40, Ct.PointCote.Y, 1.0)
        Assert.Equal(40, Ct.PointTexte.Y, 1.0)
        Assert.Equal(60, Ct.Valeur)
    End Sub

    'La boîte du texte s'ouvre au bouton enfoncé et en prend le relâchement, le choix des symboles ne se ferme qu'au
    'relâchement sur la vignette : le texte et le symbole restent au clic quand le pointeur bouge, et le clic suivant
    'écrit un autre texte ou rouvre le choix.
    <Fact>
    Public Sub UnTexteEtUnSymboleRestentOùIlsSontCliqués()
        Dim P As Planche = NouvellePlanche()
        Bouton(P, "TEXTE")
        AuxDialogues(Saisie("T"), Saisie("T"))
        Appuyer(P, 20, 80)
        Souris(P, "OnMouseMove", 40, 60)
        Appuyer(P, 40, 60)
        Assert.Equal(2, Géométrie.Count)
        Assert.Equal(20, CType(Géométrie(1), Texte).Position.X, 1.0)
        Dim Modèle As New Symbole With {.Nom = "S", .Géométrie = New Collection From {New Droite(0, 1)}, .Ecritures = New Collection, .Visible = True}
        Symboles = New Collection From {Modèle}
        Bouton(P, "SYMBOLE")
        Dim OuvertBoutonEnfoncé As Boolean
        AuxDialogues(Sub(F As Form)
                         Dim Vignette As PictureBox = CType(F.Controls(0), Symbolisation).PictureBox1
                         Cliquer(Vignette, 5, 5)
                         OuvertBoutonEnfoncé = F.DialogResult = DialogResult.None
                         Déclencher(Vignette, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                     End Sub)
        Appuyer(P, -40, -30)
        Souris(P, "OnMouseMove", 0, 0)
        Assert.True(OuvertBoutonEnfoncé)
        Assert.Equal(-40, CType(Géométrie(3), Symbole).Position.X, 1.0)
        Assert.Equal("Symbole", Mode)
    End Sub

    <Fact>
    Public Sub UnSymboleDeLaFigureSePlaceSurLaPlanche()
        Dim P As Planche = NouvellePlanche()
        Dim D As New Droite(0, 1)
        D.Pt1 = New Coordonnées(10, 5, 0)
        Dim Modèle As New Symbole With {.Nom = "Vanne", .Géométrie = New Collection, .Ecritures = New Collection, .Xmax = 10, .Ymax = 5, .Visible = True}
        Modèle.Géométrie.Add(D)
        Symboles = New Collection
        Symboles.Add(Modèle)
        Dim Noms As New List(Of String)
        Bouton(P, "SYMBOLE")
        AuxDialogues(Sub(F As Form)
                         For Each S As Symbolisation In F.Controls
                             Noms.Add(S.Titre.Text)
                             Cliquer(S.PictureBox1, 5, 5)
                             Déclencher(S.PictureBox1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                         Next
                     End Sub, Fermer(DialogResult.Cancel))
        Clic(P, 40, -30)
        Assert.Equal({"Vanne"}, Noms)
        Dim Sb As Symbole = Dernier(Of Symbole)()
        Assert.Equal("Vanne", Sb.Nom)
        Assert.Equal(1, Sb.Géométrie.Count)
        Assert.NotSame(Modèle.Géométrie, Sb.Géométrie)
        Assert.Equal(40, Sb.Position.X, 1.0)
        Assert.Equal(-30, Sb.Position.Y, 1.0)
        Assert.Equal(CStr(P.Tag), Sb.Tag)
        'Un clic sur sa position le reprend pour le déplacer, sans en placer un autre.
        Glisser(P, 40, -30, 50, -20)
        Assert.Equal(1, Géométrie.Count)
        Sb = Géométrie(1)
        Assert.Equal(50, Sb.Position.X, 1.0)
        Assert.Equal("Symbole", Mode)
        'Le choix fermé par sa case (Cancel) ne pose rien et laisse le symbole en main à son menu.
        Clic(P, -40, 30)
        Outil(P.MnuSymboleSens)
        Assert.Equal(1, Géométrie.Count)
        Assert.Equal(Math.PI, CType(Géométrie(1), Symbole).Orientation, 6)
    End Sub

    <Fact>
    Public Sub UnContourFerméDevientZoneDonneSonCentreDeGravitéEtSeHachure()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, 10, 10, 70, 10) : Ligne(P, 70, 10, 70, 50) : Ligne(P, 70, 50, 10, 50) : Ligne(P, 10, 50, 10, 10)
        Dim Contourer As Action = Sub()
                                      Clic(P, 40, 10) : Clic(P, 70, 30) : Clic(P, 40, 50) : Clic(P, 10, 30)
                                      Touche(P, Keys.Enter)
                                  End Sub
        'Une zone de la couleur choisie.
        Bouton(P, "ZONE")
        AuxDialogues(Sub(F As Form)
                         P.ColorDialog1.Color = Color.Red
                         F.DialogResult = DialogResult.OK
                     End Sub)
        P.MnuZoneCouleur.PerformClick()
        Contourer()
        Dim Zn As Zone = Assert.IsType(Of Zone)(Géométrie(5))
        Assert.Equal(Color.Red.ToArgb, Zn.Couleur.ToArgb)
        Assert.Equal(CStr(P.Tag), Zn.Tag)
        Assert.Equal(5, Zn.Contour.Count)
        'Le centre de gravité du rectangle.
        P.MnuPointCentreGravité.PerformClick()
        Contourer()
        Dim G As Point3D = Assert.IsType(Of Point3D)(Géométrie(6))
        Dim Gv As Coordonnées = Déplace(G.Coor, P.Dessin1.Matrice)
        Assert.Equal(40, Gv.X, 1 / P.Dessin1.EchDessin)
        Assert.Equal(30, Gv.Y, 0.001)
        'Hachures à 30° espacées de 3 : les traits, parallèles, restent dans le rectangle.
        P.MnuHachures.PerformClick()
        AuxDialogues(Sub(F As Form)
                         Dim O As OptionsHachures = F
                         O.RadioButton4.Checked = True
                         O.Ecartement.Value = 3
                         F.DialogResult = DialogResult.OK
                     End Sub, Fermer(DialogResult.OK))
        Contourer()
        Assert.True(Géométrie.Count > 10)
        Dim Ecarts As New List(Of Double)
        For I As Integer = 7 To Géométrie.Count
            Dim B As PointF() = Bouts(P, Géométrie(I))
            Assert.Equal(30, Math.Atan2(B(1).Y - B(0).Y, B(1).X - B(0).X) * 180 / Math.PI, 0.01)
            For Each Pt As PointF In B
                Assert.InRange(Pt.X, 9.99, 70.01)
                Assert.InRange(Pt.Y, 9.99, 50.01)
            Next
            'La distance de chaque trait à la droite de pente 30° passant par l'origine.
            Ecarts.Add(B(0).Y * Math.Cos(Math.PI / 6) - B(0).X * Math.Sin(Math.PI / 6))
        Next
        Ecarts.Sort()
        For I As Integer = 1 To Ecarts.Count - 1
            Assert.Equal(3 / P.Dessin1.EchDessin, Ecarts(I) - Ecarts(I - 1), 0.001)
        Next
        'Un disque hachuré de traits verticaux (un angle qu'aucun bouton du dialogue ne change) : chaque trait va d'un bord à l'autre.
        Rond(P, 110, 30, 15)
        Dim N As Integer = Géométrie.Count
        AngleHachures = Math.PI / 2
        AuxDialogues(Sub(F As Form)
                         'Aucun angle coché : l'angle en cours est gardé.
                         Dim O As OptionsHachures = F
                         For Each R As RadioButton In {O.RadioButton1, O.RadioButton2, O.RadioButton3, O.RadioButton4, O.RadioButton5, O.RadioButton6}
                             R.Checked = False
                         Next
                         F.DialogResult = DialogResult.OK
                     End Sub, Fermer(DialogResult.OK))
        Clic(P, 110, 45)
        Touche(P, Keys.Enter)
        Assert.InRange(Géométrie.Count - N, 8, 10)
        For I As Integer = N + 1 To Géométrie.Count
            Dim B As PointF() = Bouts(P, Géométrie(I))
            Assert.Equal(B(0).X, B(1).X, 0.001)
            For Each Pt As PointF In B
                Assert.Equal(15, Math.Sqrt((Pt.X - 110) ^ 2 + (Pt.Y - 30) ^ 2), 0.001)
            Next
        Next
        'Un trait horizontal sur un contour polyligne qui commence par un côté horizontal : les côtés suivants le coupent.
        Dim Crb As New CourbeLT
        Crb.Points = New Collection
        For Each Pt As PointF In {New PointF(0, -70), New PointF(20, -70), New PointF(20, -50), New PointF(0, -50), New PointF(0, -70)}
            Crb.Points.Add(PointEn(P, Pt.X, Pt.Y))
        Next
        N = Géométrie.Count
        Hachure(New Droite(0, 1) With {.Pt0 = New Coordonnées(-50, -60, 0), .Pt1 = New Coordonnées(50, -60, 0)}, New Collection From {Crb}, P.Dessin1, 0)
        Dim H As PointF() = Bouts(P, Assert.IsType(Of Droite)(Géométrie(N + 1)))
        Assert.Equal(0, H(0).X, 3) : Assert.Equal(20, H(1).X, 3) : Assert.Equal(-60, H(1).Y, 3)
    End Sub

    <Fact>
    Public Sub UneDroiteSeCoupeSeLimiteEtSeRaccorde()
        Dim P As Planche = NouvellePlanche()
        Ligne(P, -80, -40, -20, -40)
        Géométrie.Add(New Point3D(PointEn(P, -50, -40)))
        Ligne(P, 0, -40, 60, -40)
        Ligne(P, 40, -70, 40, -10)
        Ligne(P, 100, -80, 160, -80)
        Ligne(P, 100, -80, 100, -20)
        'Coupée au point : deux droites, celle du premier clic à sa place.
        Outil(P.MnuModifierSegmenter)
        Clic(P, -70, -40)
        Clic(P, -50, -40)
        Assert.Equal(New PointF() {New PointF(-80, -40), New PointF(-50, -40)}, Bouts(P, Géométrie(1)))
        Assert.Equal(New PointF() {New PointF(-50, -40), New PointF(-20, -40)}, Bouts(P, Géométrie(7)))
        'Limitée à la droite qui la croise, du côté cliqué.
        Outil(P.MnuModifierLimiter)
        Clic(P, 10, -40)
        Clic(P, 40, -20)
        Assert.Equal(New PointF() {New PointF(0, -40), New PointF(40, -40)}, Bouts(P, Géométrie(3)))
        'Deux droites raccordées par un arc du rayon tapé.
        Outil(P.MnuModifierRaccorder)
        AuxDialogues(Taper(Of EditeurLongueur)(10))
        Clic(P, 140, -80)
        Clic(P, 100, -40)
        Assert.Equal(New PointF() {New PointF(110, -80), New PointF(160, -80)}, Bouts(P, Géométrie(5)))
        Assert.Equal(New PointF() {New PointF(100, -70), New PointF(100, -20)}, Bouts(P, Géométrie(6)))
        Dim Arc As Cercle = Assert.IsType(Of Cercle)(Géométrie(8))
        Assert.Equal(10, Arc.Rayon, 6)
        Assert.Equal(Math.PI / 2, Math.Abs(Arc.Alpha1 - Arc.Alpha0), 6)
        Dim C As Coordonnées = Déplace(Arc.Centre.Coor, P.Dessin1.Matrice)
        Assert.Equal(110, C.X, 6)
        Assert.Equal(-70, C.Y, 6)
    End Sub

End Class
