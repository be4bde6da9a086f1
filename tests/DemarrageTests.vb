Option Strict Off

'Le démarrage : la fenêtre principale, une planche, l'espace 3D et la boîte A propos.
Public Class DemarrageTests

    <Fact>
    Public Sub LaFenêtrePrincipaleSOuvreAvecSesMenus()
        ' The window created must be the very object stored in Fmère; the test fails if they are
        ' two different instances.
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Assert.Same(Fm, Fmère)
        Assert.True(Fm.IsMdiContainer)
        Assert.Equal("Vallevo", Fm.Text)
        Assert.True(Fm.Menu.MenuItems.Count > 0)
    End Sub

    <Fact>
    Public Sub NouveauDessin2DOuvreUnePlancheEncadrée()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        ' DoEvents lets the click's work finish before the MDI children are listed, and
        ' Assert.Single then requires exactly one Planche child.
        Application.DoEvents()
        Dim P As Planche = Assert.Single(Filles(Of Planche)(Fm))
        Assert.Equal(13, P.Dessin1.Bordure.Count)
        Using B As New Bitmap(P.Dessin1.Width, P.Dessin1.Height)
            ' Nothing is checked on the bitmap: drawing the sheet only has to complete without
            ' throwing.
            P.Dessin1.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
        End Using
    End Sub

    <Fact>
    Public Sub Espace3DOuvreLesQuatreVues()
        Dim Q As QuatreVues = Espace3D()
        Assert.True(Echelle > 0)
        'Le repère des axes : l'axe X de la vue de face part de l'origine vers la droite.
        Dim V As Vue = Q.VueF
        Using B As New Bitmap(V.Width, V.Height)
            V.PictureBox1.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
            ' V0 is counted from the bottom, hence Height - V0; the sampled pixel sits halfway
            ' along the X axis, so it must have the reference colour.
            Assert.Equal(CouleurRéférentiels.ToArgb, B.GetPixel(CInt(V.H0 + AxeX.X / 2), CInt(V.Height - V.V0)).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub AProposMontreLaVersion()
        Dim Fm As FeuilleMère = NouvelleFenêtre()
        Dim Texte As String = Nothing
        ' Registered before the click so the handler sees the box the menu opens; it copies Label2
        ' and closes the form.
        AuxDialogues(Sub(F As Form)
                         Texte = CType(F, FeuilleAbout).Label2.Text
                         F.Close()
                     End Sub)
        Fm.MnuAbout.PerformClick()
        Assert.Equal("version 1.0.0", Texte)
    End Sub

End Class
