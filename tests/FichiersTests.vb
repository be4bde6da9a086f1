Option Strict Off

'Les fichiers : enregistrer et rouvrir un dessin, les fichiers récents, les options, Nouveau et Quitter.
Public Class FichiersTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh folder under the temp directory for each test instance, named with a GUID in "N"
    ''' format (hex digits only), so the files written by one test never meet another's; Dispose
    ''' deletes it with all its contents.
    ''' </summary>
    Private ReadOnly Dossier As String = IO.Path.Combine(IO.Path.GetTempPath, "FichiersTests-" & Guid.NewGuid.ToString("N"))

    'Les réglages (fichiers récents, réouverture automatique) partent vides et ne restent pas après le test.
    Public Sub New()
        IO.Directory.CreateDirectory(Dossier)
        ' Clears the stored settings before the test, so the recent files list and automatic
        ' reopening start empty.
        EffacerRéglages()
    End Sub

    ''' <summary>
    ''' Runs after each test: the settings are cleared a second time, so nothing written during the
    ''' test reaches the next one, and the folder is removed recursively (True), including every
    ''' .cao and .bmp file the test wrote.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        EffacerRéglages()
        IO.Directory.Delete(Dossier, True)
    End Sub

    '---- Les travaux ----

    <Fact>
    Public Sub UnDessinEnregistréSeRouvreÀLIdentique()
        ' Two planches, and only the second is customised. If the file lost the planches' order,
        ' their tags or their titles, that would show up on Pl(1).
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        NouvellePlanche(Fm)
        Dim P2 As Planche = NouvellePlanche(Fm)
        P2.Dessin1.Titre = "Coupe AA"
        ' A permutation matrix, each row a different unit axis, so any swap of rows or columns on
        ' reading would change it.
        P2.Dessin1.Matrice = New Double(,) {{0, 1, 0}, {0, 0, 1}, {1, 0, 0}}
        P2.Dessin1.EchDessin = 0.5
        Dim Q As QuatreVues = Espace3D(Fm)
        ' Rows are orthonormal (0.8² + 0.6² = 1): a turn about Y, set only on the perspective view
        ' so it can be told apart from the fixed front view.
        Q.VueP.Matrice = New Double(,) {{0.8, 0, 0.6}, {0, 1, 0}, {-0.6, 0, 0.8}}
        ' The planche's tag is passed so that the cotes, texts, zones and symbols are attached to
        ' P2, not to the first planche.
        ChaqueSorteDElément(CStr(P2.Tag))
        ' Type names in collection order, e.g. "Point3D Droite Cercle ...". Comparing them after
        ' reopening checks both the kinds of elements and their order.
        Dim Sortes As String = SortesDe(Géométrie)
        Dim A As String = Chemin("tout.cao"), B As String = Chemin("encore.cao")
        Enregistrer(Fm, A)

        Fm = NouvelleFenêtre()
        Ouvrir(Fm, A)
        ' The reopened collection must hold the same kinds of elements in the same order as before
        ' saving.
        Assert.Equal(Sortes, SortesDe(Géométrie))
        Dim Pl As List(Of Planche) = Filles(Of Planche)(Fm)
        Assert.Equal(2, Pl.Count)
        Assert.Equal(P2.Tag, Pl(1).Tag)
        Assert.Equal("Coupe AA", Pl(1).Dessin1.Titre)
        Assert.Equal(P2.Dessin1.Matrice, Pl(1).Dessin1.Matrice)
        Assert.Equal(0.5, Pl(1).Dessin1.EchDessin)
        Dim Q2 As QuatreVues = Assert.Single(Filles(Of QuatreVues)(Fm))
        Assert.Equal(Q.VueP.Matrice, Q2.VueP.Matrice)
        Assert.Equal(Q.VueF.Matrice, Q2.VueF.Matrice)
        'Les textes, cotes, zones et symboles reviennent sur leur planche.
        Pl(0).Dessin1.Refresh() : Pl(1).Dessin1.Refresh()
        ' The first planche must show no annotation, because every one was tagged with P2's tag.
        ' The second shows them in the order ChaqueSorteDElément adds them.
        Assert.Equal("", Annotations(Pl(0)))
        Assert.Equal("Cote Texte Zone Symbole ", Annotations(Pl(1)))
        'Tout ce qui a été lu s'écrit à nouveau à l'identique.
        Enregistrer(Fm, B)
        ' Writing back what was read must give identical text. Any field that is read but not
        ' written, or written in another form, makes the two files differ.
        Assert.Equal(IO.File.ReadAllText(A), IO.File.ReadAllText(B))
    End Sub

    <Fact>
    Public Sub LesRécentsListentLesFichiersOuverts()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Dim A As String = Chemin("a.cao"), B As String = Chemin("b.cao")
        Géométrie.Add(New Point3D(1, 2, 3))
        Enregistrer(Fm, A)
        Géométrie.Add(New Point3D(4, 5, 6))
        Enregistrer(Fm, B)
        ' Clearing the settings after the two saves means the list built next comes only from the
        ' two opens. B, opened last, is therefore first.
        EffacerRéglages()
        Fm = NouvelleFenêtre()
        Ouvrir(Fm, A)
        Ouvrir(Fm, B)
        Assert.Equal({B, A}, Récents(Fm))
        'Un clic rouvre le fichier, qui passe en tête.
        Fm.MnuFichierRécent2.PerformClick()
        Assert.Equal(1, Géométrie.Count)
        Assert.Equal({A, B}, Récents(Fm))
        'Un fichier disparu est signalé et retiré de la liste.
        IO.File.Delete(B)
        ' B now sits second. Opening a deleted file brings up one message titled "FICHIER", closed
        ' with OK, and B leaves the list.
        Assert.Equal({"FICHIER"}, Titres(Sub() Fm.MnuFichierRécent2.PerformClick(), DialogResult.OK))
        Assert.Equal({A}, Récents(Fm))
        'La liste reste au démarrage suivant.
        Fm = NouvelleFenêtre()
        Assert.Equal({A}, Récents(Fm))
    End Sub

    <Fact>
    Public Sub LesOptionsValidéesChangentEspaceUnitéEtCouleurs()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        ' Units, colours and culture are shared state. They are saved here and restored in
        ' Finally, so a failed assertion cannot leak them into other tests.
        Dim AncienneUnité As Double = Unité, AnciennesDroites As Color = CouleurDroites, AnciennesCourbes As Color = CouleurCourbeLT
        Dim AncienneCouleur As Color = CouleurParDéfaut, Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            AuxDialogues(Sub(F As Form)
                             Dim O As FeuilleOptions = F
                             O.Centimètre.Checked = True
                             O.TextBox2.Modified = True
                             O.TextBox2.Text = "30"
                             O.CarréCouleurDroite.BackColor = Color.Olive
                             O.CarréCouleurCourbeLT.BackColor = Color.Navy
                             O.BoutonValider.PerformClick()
                         End Sub)
            Fm.MnuOptions.PerformClick()
            ' 30 typed in TextBox2 with centimetres chosen gives Xmaxi 300, consistent with Unité
            ' becoming 10. Xmini keeps -100.
            Assert.Equal(300, Espace.Xmaxi)
            Assert.Equal(-100, Espace.Xmini)
            Assert.Equal(10, Unité)
            Assert.Equal(Color.Olive.ToArgb, CouleurDroites.ToArgb)
            Assert.Equal(Color.Navy.ToArgb, CouleurCourbeLT.ToArgb)
            'Annuler ne change rien, même après les couleurs par défaut, qui ne changent que les carrés.
            CouleurParDéfaut = Color.Blue
            Dim Carré As Color
            AuxDialogues(Sub(F As Form)
                             Dim O As FeuilleOptions = F
                             O.Mètre.Checked = True
                             O.TextBox1.Modified = True
                             O.TextBox1.Text = "-5"
                             O.TabControl1.SelectedTab = O.TabPage4
                             O.BoutonCouleurDéfaut.PerformClick()
                             ' The square's colour is read before Annuler, because the form is
                             ' closed afterwards. It shows the default button changed the square
                             ' only.
                             Carré = O.CarréCouleurCourbeLT.BackColor
                             O.BoutonAnnuler.PerformClick()
                         End Sub)
            Fm.MnuOptions.PerformClick()
            ' After Annuler, the -5 typed in metres and the default colours must have changed
            ' nothing from the first validation.
            Assert.Equal(-100, Espace.Xmini)
            Assert.Equal(10, Unité)
            Assert.Equal(Color.Olive.ToArgb, CouleurDroites.ToArgb)
            Assert.Equal(Color.FromArgb(128, 128, 255), Carré)
            Assert.Equal(Color.Navy.ToArgb, CouleurCourbeLT.ToArgb)
            Assert.Equal(Color.Blue.ToArgb, CouleurParDéfaut.ToArgb)
            'Une unité à soi se montre cochée ; tapée avec un point, elle se lit aussi sous une culture à point décimal.
            Unité = 25.4
            Dim Autre As Boolean
            ' Under en-US the decimal separator is a point, so "2.54" must be read as 2.54,
            ' checked to 9 digits.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            AuxDialogues(Sub(F As Form)
                             Dim O As FeuilleOptions = F
                             Autre = O.UnitéAutre.Checked And Not O.Millimètre.Checked
                             O.mmUnité.Modified = True
                             O.mmUnité.Text = "2.54"
                             O.BoutonValider.PerformClick()
                         End Sub)
            Fm.MnuOptions.PerformClick()
            Assert.True(Autre)
            Assert.Equal(2.54, Unité, 9)
        Finally
            ' Restored even when an assertion above fails.
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Unité = AncienneUnité : CouleurDroites = AnciennesDroites : CouleurCourbeLT = AnciennesCourbes : CouleurParDéfaut = AncienneCouleur
        End Try
    End Sub

    <Fact>
    Public Sub NouveauEtQuitterProposentDEnregistrerEtAnnulerGardeLeDessin()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Géométrie.Add(New Point3D(1, 2, 3))
        ' Titres closes each message box with the given result and returns their titles. Here one
        ' question, answered Cancel, keeps the point and the planche.
        Assert.Equal({"Nouveau projet"}, Titres(Sub() Fm.MnuFichierNouveau.PerformClick(), DialogResult.Cancel))
        Assert.Equal(1, Géométrie.Count)
        Assert.Single(Filles(Of Planche)(Fm))
        'Quitter pose sa question avant celles des planches ; Annuler arrête tout.
        Assert.Equal({"Quitter"}, Titres(Sub() Fm.MnuQuitter.PerformClick(), DialogResult.Cancel))
        Assert.False(Fm.IsDisposed)
        Assert.Equal(1, Géométrie.Count)
        Assert.Single(Filles(Of Planche)(Fm))
    End Sub

    'Oui, puis le dialogue d'enregistrement fermé sans enregistrer : Nouveau ne jette rien.
    <Fact>
    Public Sub NouveauOuiPuisAnnulerGardeLeDessin()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Géométrie.Add(New Point3D(1, 2, 3))
        ' Yes opens the save dialog, titled "ENREGISTRER". When it closes without saving, Nouveau
        ' must keep the point and the planche.
        Assert.Equal({"Nouveau projet", "ENREGISTRER"}, Titres(Sub() Fm.MnuFichierNouveau.PerformClick(), DialogResult.Yes))
        Assert.Equal(1, Géométrie.Count)
        Assert.Single(Filles(Of Planche)(Fm))
    End Sub

    'Oui, puis le dialogue d'enregistrement fermé sans enregistrer : Quitter s'arrête.
    <Fact>
    Public Sub QuitterOuiPuisAnnulerNeQuittePas()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Assert.Equal({"Quitter", "ENREGISTRER"}, Titres(Sub() Fm.MnuQuitter.PerformClick(), DialogResult.Yes))
        Assert.False(Fm.IsDisposed)
    End Sub

    'Sortie > Fichier Bitmap : le rectangle tiré sur la planche s'enregistre en .bmp, avec le trait qu'il couvre.
    <Fact>
    Public Sub FichierBitmapEnregistreLeRectangleTiré()
        Dim P As Planche = NouvellePlanche()
        ' A horizontal line at height 10, running from -50 to 50.
        Dim D As Droite = Ligne(P, -50, 10, 50, 10)
        Dim A As String = Chemin("capture.bmp")
        AuxDialogues(Choisir(A))
        Outil(P.MnuSortieBitmap)
        ' The rectangle from (-40,-20) to (40,20) covers the line along its width.
        Glisser(P, -40, -20, 40, 20)
        Using B As New Bitmap(A)
            ' Column B.Width \ 4 lies near x = -20, inside the line's span, so at least one pixel
            ' in that column must have the line's colour.
            Assert.Contains(D.Couleur.ToArgb, Enumerable.Range(0, B.Height).Select(Function(J) B.GetPixel(B.Width \ 4, J).ToArgb))
        End Using
    End Sub

    'Enregistrer pendant l'édition d'une droite la laisse en main : son menu la retourne ensuite.
    <Fact>
    Public Sub EnregistrerPendantUneEditionGardeLElémentEdité()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Dim P As Planche = NouvellePlanche(Fm)
        Ligne(P, -40, 0, 40, 0)
        Outil(P.MnuModifierEditer)
        ' The click at (0,0) lands on the middle of the line and puts it under edition.
        Clic(P, 0, 0)
        Enregistrer(Fm, Chemin("edition.cao"))
        Outil(P.MnuModifDroiteSens)
        ' After saving, Sens must still act on the edited line: its origin becomes the former end
        ' (40,0).
        EstEn(P, 40, 0, Géométrie(1).Pt0)
    End Sub

    <Fact>
    Public Sub UnFichierDUnAutreFormatEstRefusé()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Géométrie.Add(New Point3D(1, 2, 3))
        Dim Autre As String = Chemin("autre.cao")
        ' A file whose header names another program. It must be rejected before any of it is read.
        IO.File.WriteAllText(Autre, """Autre logiciel 2.0""" & vbCrLf & "1" & vbCrLf)
        Dim Titre As String = ""
        ' Two handlers, in the order the forms open: first the file dialog, then the error
        ' message, whose title is recorded and which is closed with OK.
        AuxDialogues(Choisir(Autre), Sub(F As Form)
                                         Titre = F.Text
                                         F.DialogResult = DialogResult.OK
                                     End Sub)
        Dim Nom As String = Fm.Text
        Fm.MnuFichierOuvrir.PerformClick()
        Assert.Equal("ERREUR", Titre)
        ' Title, Racine, geometry and planche are all unchanged: the refused file replaces
        ' nothing.
        Assert.Equal(Nom, Fm.Text)
        Assert.Equal("Nouveau", Fm.Racine)
        Assert.Equal(1, Géométrie.Count)
        Assert.Single(Filles(Of Planche)(Fm))
    End Sub

    '---- Les règles ----

    'Les champs de texte vides et un symbole sans liens s'écrivent et se relisent sans décaler la suite.
    <Fact>
    Public Sub LesChampsVidesEtUnSymboleSansLiensSeRelisent()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        ' A symbol model with an empty geometry and no link collections, to check that absent
        ' links are written and read back as empty.
        Dim Modèle As New Symbole With {.Géométrie = New Collection, .Visible = True}
        Géométrie.Add(New Symbole(Modèle))
        ' Text, tag and font passed as Nothing, so the empty-field path is written.
        Géométrie.Add(New Texte(New Coordonnées(1, 2, 0), Nothing, Color.Black, True, Nothing, Nothing, 0))
        Géométrie.Add(New Zone(Nothing, Color.Green, True, 100, Nothing))
        Géométrie.Add(New Cote With {.Type = 11, .Visible = True})
        Géométrie.Add(New Point3D(7, 8, 9))
        Dim A As String = Chemin("vides.cao")
        Enregistrer(Fm, A)
        ' No "#ERROR" marker may appear in the written file.
        Assert.DoesNotContain("#ERROR", IO.File.ReadAllText(A))
        Fm = NouvelleFenêtre()
        Ouvrir(Fm, A)
        Assert.Equal(5, Géométrie.Count)
        Dim S As Symbole = Géométrie(1)
        Assert.Equal(0, S.LienPrincipal.Count + S.LienRéférent.Count)
        Assert.Equal("", S.Nom & S.Tag & S.HVA)
        Dim T As Texte = Géométrie(2)
        Assert.Equal("", T.Chaine & T.Tag)
        Dim Z As Zone = Géométrie(3)
        Assert.Equal("", Z.Tag)
        Dim C As Cote = Géométrie(4)
        Assert.Equal("", C.Text & C.Format & C.Tag)
        ' The last point's Z still reads 9, so the empty fields before it did not shift the
        ' reading.
        Assert.Equal(9, Géométrie(5).Z)
    End Sub

    'Oui enregistre avant de repartir ou de quitter : sous le nom choisi pour un projet neuf, sous son nom pour un fichier ouvert.
    <Fact>
    Public Sub OuiEnregistreAvantNouveauEtQuitter()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Géométrie.Add(New Point3D(1, 2, 3))
        Dim A As String = Chemin("neuf.cao")
        ' Handlers in order: Yes to the question, the file dialog with A, then the options form
        ' that follows, closed with Annuler.
        AuxDialogues(Fermer(DialogResult.Yes), Choisir(A), Sub(F As Form) CType(F, FeuilleOptions).BoutonAnnuler.PerformClick())
        Fm.MnuFichierNouveau.PerformClick()
        ' The project was saved first, then emptied: no element and no planche remain.
        Assert.Equal(0, Géométrie.Count)
        Assert.Empty(Filles(Of Planche)(Fm))
        Ouvrir(Fm, A)
        Géométrie.Add(New Point3D(4, 5, 6))
        ' For an opened file, Yes saves under the file's own name. The second message, titled
        ' "SUPPRIMER", is also answered Yes, and the window closes.
        Assert.Equal({"Quitter", "SUPPRIMER"}, Titres(Sub() Fm.MnuQuitter.PerformClick(), DialogResult.Yes))
        Assert.True(Fm.IsDisposed)
        Fm = NouvelleFenêtre()
        Ouvrir(Fm, A)
        ' Two points: the one added after reopening was saved on quitting.
        Assert.Equal(2, Géométrie.Count)
        Assert.Single(Filles(Of Planche)(Fm))
    End Sub

    'Dans un dessin neuf, un trait pointillé ou mixte se dessine.
    <Fact>
    Public Sub LesTraitsPointillésEtMixtesSeDessinentDansUnDessinNeuf()
        Dim P As Planche = NouvellePlanche()
        ' Counts the pixels that are not the paper colour before any element is drawn, as a
        ' baseline.
        Dim Vide As Integer = PixelsTracés(P.Dessin1.PictureBox1, CouleurPapier)
        For Each Style As Single() In {StylePointillé, StyleMixte}
            Dim D As New Droite(0, 1) With {.Style = Style}
            ' Replace takes the planche coordinates, at the drawing's depth, through its matrix,
            ' so the line lies in the drawing's plane.
            D.Pt0 = Replace(New Coordonnées(-50, 0, P.Dessin1.Profondeur), P.Dessin1.Matrice)
            D.Pt1 = Replace(New Coordonnées(50, 0, P.Dessin1.Profondeur), P.Dessin1.Matrice)
            ' Only this line is in the geometry, so any extra pixels come from its dashed or mixed
            ' style.
            Géométrie = New Collection From {D}
            P.Dessin1.Refresh()
            Assert.True(PixelsTracés(P.Dessin1.PictureBox1, CouleurPapier) > Vide)
        Next
    End Sub

    'Un ancien fichier micoplan3.1 : le flot des éléments seul, les traits mis aux styles et épaisseurs en cours.
    <Fact>
    Public Sub UnFichierMicoplan31SeLitAvecLesTraitsEnCours()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Dim A As String = Chemin("ancien.mcp")
        ' Legacy VB file I/O: Write puts comma-separated values, with strings quoted, the form an
        ' old file reader expects.
        Dim N As Integer = FreeFile()
        FileOpen(N, A, OpenMode.Output)
        ' Header, then the element count, 2.
        Write(N, "micoplan3.1", 2)
        Write(N, "Vallevo.ModuleGéométrie+Droite", 0, 0, 0, 10, 0, 0, 0, 1, Color.Red.ToArgb, 3, 5, 2, 1, 2, 1, True)
        Write(N, "Vallevo.ModuleGéométrie+Point3D", 1, 2, 3, Color.Blue.ToArgb, 0, True)
        FileClose(N)
        Ouvrir(Fm, A)
        Assert.Equal(2, Géométrie.Count)
        Dim D As Droite = Géométrie(1)
        ' Assert.Same requires the very StyleMixte array of the current settings, not an equal
        ' copy. The width is likewise the current fine stroke.
        Assert.Same(StyleMixte, D.Style)
        Assert.Equal(EpaisseurTraitFin, D.Largeur)
        Assert.Equal(10, D.Pt1.X)
        Assert.Equal(3, Géométrie(2).Z)
    End Sub

    'La liste des récents dans le menu fusionné d'une fenêtre fille, Dernier, l'effacement de la liste.
    <Fact>
    Public Sub LesRécentsSUtilisentDepuisUneFenêtreFilleEtSEffacent()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Dim A As String = Chemin("a.cao"), B As String = Chemin("b.cao")
        ' A is saved empty. B then gets a planche and a point, and is saved last, so it heads the
        ' list.
        Enregistrer(Fm, A)
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Géométrie.Add(New Point3D(1, 2, 3))
        Enregistrer(Fm, B)
        'Le menu affiché avec une planche ouverte est une copie fusionnée : la position de l'article donne le fichier.
        Dim Menu As MainMenu = Fm.ActiveMdiChild.MergedMenu
        Dim Fichier As MenuItem = Menu.MenuItems(Fm.MnuFichier.Index)
        Dim Liste As MenuItem = Fichier.MenuItems(Fm.MnuFichierRécents.Index)
        ' Selecting the submenu fills its items. Entry 1 is A, since B at 0 was saved last.
        Liste.PerformSelect()
        Assert.Equal(A, Liste.MenuItems(1).Text)
        Liste.MenuItems(1).PerformClick()
        ' A was empty, so opening it leaves no element and no planche.
        Assert.Equal(0, Géométrie.Count)
        Assert.Empty(Filles(Of Planche)(Fm))
        Fm.MnuFichierDernier.PerformClick()
        Assert.Equal(0, Géométrie.Count)
        ' Clears the recent list. The list stays empty in a new window, and Dernier is then
        ' disabled.
        Fm.MenuItem1.PerformClick()
        Assert.Empty(Récents(Fm))
        Fm = NouvelleFenêtre()
        Assert.Empty(Récents(Fm))
        Fm.MnuFichier.PerformSelect()
        Assert.False(Fm.MnuFichierDernier.Enabled)
    End Sub

    'La réouverture automatique choisie dans les options rouvre le dernier fichier au démarrage suivant.
    <Fact>
    Public Sub LaRéouvertureAutomatiqueRouvreLeDernierFichier()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Géométrie.Add(New Point3D(1, 2, 3))
        Enregistrer(Fm, Chemin("dernier.cao"))
        AuxDialogues(Sub(F As Form)
                         CType(F, FeuilleOptions).Automatique.Checked = True
                         CType(F, FeuilleOptions).BoutonValider.PerformClick()
                     End Sub)
        Fm.MnuOptions.PerformClick()
        ' Emptied, so that a count of 1 after the restart can only come from the automatic
        ' reopening.
        Géométrie = New Collection
        Fm = NouvelleFenêtre()
        Assert.Equal(1, Géométrie.Count)
        ' The window is titled with the file name, without its extension.
        Assert.Equal("dernier", Fm.Text)
    End Sub

    '---- Aides ----

    Private Shared Sub EffacerRéglages()
        ' DeleteSetting raises ArgumentException when nothing is stored under Appli yet; that case
        ' is ignored.
        Try
            DeleteSetting(Appli)
        Catch ex As ArgumentException
        End Try
    End Sub

    Private Function Chemin(ByVal Nom As String) As String
        Return IO.Path.Combine(Dossier, Nom)
    End Function

    'Fichier > Enregistrer, le nom tapé dans le dialogue de fichier.
    Private Shared Sub Enregistrer(ByVal Fm As FeuilleMère, ByVal Nom As String)
        ' The handler is queued before the click, because the file dialog is modal and
        ' PerformClick only returns once it closes.
        AuxDialogues(Choisir(Nom))
        Fm.MnuFichierEnregistrer.PerformClick()
    End Sub

    'Fichier > Ouvrir, le nom tapé dans le dialogue de fichier.
    Private Shared Sub Ouvrir(ByVal Fm As FeuilleMère, ByVal Nom As String)
        AuxDialogues(Choisir(Nom))
        Fm.MnuFichierOuvrir.PerformClick()
        ' Lets queued messages be processed before the test goes on.
        Application.DoEvents()
    End Sub

    'Le dialogue de fichier de Mono, rempli comme l'utilisateur : le nom, puis le bouton Save ou Open.
    Private Shared Function Choisir(ByVal Nom As String) As Action(Of Form)
        ' On Mono, the dialog's file name field is the editable ComboBox (DropDown style), and the
        ' confirm button reads "Save" or "Open".
        Return Sub(F As Form)
                   For Each C As Control In F.Controls
                       If TypeOf C Is ComboBox AndAlso CType(C, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then C.Text = Nom
                   Next
                   For Each C As Control In F.Controls
                       If TypeOf C Is Button AndAlso (C.Text = "Save" Or C.Text = "Open") Then CType(C, Button).PerformClick()
                   Next
               End Sub
    End Function

    'Les fichiers du menu Récents, tels qu'il les montre quand il s'ouvre.
    Private Shared Function Récents(ByVal Fm As FeuilleMère) As String()
        Dim L As New List(Of String)
        ' Selecting the menu lets it fill its entries. Only visible entries count, since hidden
        ' slots may stay in the list.
        Fm.MnuFichierRécents.PerformSelect()
        For Each M As MenuItem In Fm.MnuFichierRécents.MenuItems
            If M.Visible Then L.Add(M.Text)
        Next
        Return L.ToArray
    End Function

    'Les cotes, textes, zones et symboles que la planche montre.
    Private Shared Function Annotations(ByVal P As Planche) As String
        Dim S As String = ""
        ' Dans holds indices into Géométrie. The test of the type name against the phrase is a
        ' substring match.
        For Each I As Integer In P.Dessin1.Dans
            Dim Sorte As String = Géométrie(I).GetType.Name
            If "Cote Texte Zone Symbole".Contains(Sorte) Then S &= Sorte & " "
        Next
        Return S
    End Function

    Private Shared Function SortesDe(ByVal G As Collection) As String
        Dim S As String = ""
        For Each E As Object In G
            S &= E.GetType.Name & " "
        Next
        Return S
    End Function

    'Un élément de chaque sorte ; les cotes, textes, zones et symboles sur la planche Tg.
    Private Shared Sub ChaqueSorteDElément(ByVal Tg As String)
        Dim D As Droite = Segment(-80, 50, 0, 80, 50, 10)
        ' The same line D appears at top level, inside the surface and inside the symbol, so
        ' shared references are written too.
        D.Lien = 3
        Dim Pts As Collection = Points(-60, -40, 0, 0, -70, 5, 60, -40, 0)
        ' A surface built from two segments, and a Bézier surface from two rows of two points,
        ' each validated before saving.
        Dim S As New Surface(New Collection From {D, Segment(-40, 30, 40, 40, 30, 40)}) With {.Visible = True}
        S.Valider()
        Dim SB As New SurfaceBézier(New Collection From {Points(-50, -20, 60, 50, -20, 60), Points(-50, 20, 70, 50, 20, 70)}) With {.Visible = True}
        SB.Valider()
        Dim Contour As New Collection
        Contour.Add(New Point3D(-90, -90, 0)) : Contour.Add(New Point3D(-70, -90, 0)) : Contour.Add(New Point3D(-70, -70, 0))
        Dim Z As New Zone(Contour, Color.Green, True, 100, Tg)
        Dim Sym As New Symbole With {.Nom = "Pied", .HVA = "H", .Géométrie = New Collection, .Ecritures = New Collection,
                                     .LienPrincipal = New Collection, .LienRéférent = New Collection, .Visible = True, .Tag = Tg}
        Sym.Géométrie.Add(D) : Sym.Géométrie.Add(Z)
        ' Links of four kinds (Boolean, Coordonnées, Droite, Point3D) so that each kind of link is
        ' written and read.
        Sym.LienPrincipal.Add(True) : Sym.LienPrincipal.Add(New Coordonnées(1, 2, 3)) : Sym.LienPrincipal.Add(D)
        Sym.LienRéférent.Add(New Point3D(4, 5, 6))
        ' One element of each kind. The cote's Valeur of 160 is the distance from x = -80 to x =
        ' 80 between PointA and PointB.
        For Each E As Object In New Object() {New Point3D(10, 20, 30), D, New Cercle(Segment(0, 0, 0, 0, 1, 0), New Point3D(25, 0, 0)),
                New Bézier(Pts) With {.Visible = True}, New CourbeLT(Pts) With {.Visible = True}, S, SB,
                New Plan(New Coordonnées(0, 0, 0), New Vecteur(0, 1, 0)),
                New Cote With {.Type = 11, .PointA = New Point3D(-80, 50, 0), .PointB = New Point3D(80, 50, 0),
                               .PointCote = New Point3D(0, 60, 0), .PointTexte = New Point3D(0, 60, 0),
                               .Valeur = 160, .Format = "0", .Couleur = Color.Blue, .Visible = True, .Tag = Tg},
                New Texte(New Coordonnées(50, 80, 0), "Vue de face", Color.Black, True, Tg, Police, 0), Z, Sym}
            Géométrie.Add(E)
        Next
    End Sub

End Class
