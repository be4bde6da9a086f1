Option Strict Off

'Aides communes des tests : la fenêtre principale, les réponses aux dialogues modaux, la souris et les menus,
'la planche 2D et l'espace 3D.
Friend Module Outils

    '---- Les fenêtres ----

    'Une fenêtre principale neuve, montée comme au démarrage (Load pose Fmère), sans dessin : les réglages globaux que
    'les tests touchent reviennent à leur valeur de départ, et les réponses restées d'un test qui a échoué sont retirées.
    Function NouvelleFenêtre() As FeuilleMère
        For Each H As EventHandler In EnAttente
            RemoveHandler Application.Idle, H
        Next
        EnAttente.Clear()
        If Fmère IsNot Nothing AndAlso Not Fmère.IsDisposed Then
            For Each F As Form In Fmère.MdiChildren
                F.Dispose()
            Next
            Fmère.Dispose()
        End If
        Géométrie = New Collection
        Traçabilité = New Collection
        Déplacements = New Collection
        Symboles = New Collection
        NuméroPlanche = 0
        Mode = ""
        Copie = True
        VoirEffacés = False
        AngleHachures = PI / 4
        EcartementHachures = 2
        Dim Fm As New FeuilleMère
        Fm.Show()
        Application.DoEvents()
        Return Fm
    End Function

    'Les fenêtres filles d'un type donné.
    Function Filles(Of T As Form)(ByVal Fm As FeuilleMère) As List(Of T)
        Dim L As New List(Of T)
        For Each F As Form In Fm.MdiChildren
            If TypeOf F Is T Then L.Add(F)
        Next
        Return L
    End Function

    'Fenêtre > Nouveau dessin 2D, dans la fenêtre donnée ou dans une fenêtre neuve : la planche ouverte.
    Function NouvellePlanche(Optional ByVal Fm As FeuilleMère = Nothing) As Planche
        If Fm Is Nothing Then Fm = NouvelleFenêtre()
        Fm.MnuFenêtreNouveauDessin2D.PerformClick()
        Application.DoEvents()
        Dim L As List(Of Planche) = Filles(Of Planche)(Fm)
        Return L(L.Count - 1)
    End Function

    'Fenêtre > Espace 3D, dans la fenêtre donnée ou dans une fenêtre neuve : les quatre vues, seules de leur sorte.
    Function Espace3D(Optional ByVal Fm As FeuilleMère = Nothing) As QuatreVues
        If Fm Is Nothing Then Fm = NouvelleFenêtre()
        Fm.MnuFenêtreEspace3D.PerformClick()
        Application.DoEvents()
        Return Assert.Single(Filles(Of QuatreVues)(Fm))
    End Function

    '---- Les dialogues ----

    'Les réponses d'AuxDialogues qui attendent encore leur dialogue.
    Private ReadOnly EnAttente As New List(Of EventHandler)

    ''' <summary>
    ''' Répond aux prochains dialogues modaux, dans l'ordre : chaque réponse reçoit la fenêtre modale
    ''' ouverte et doit la fermer. Une boîte de message se ferme en donnant le DialogResult voulu.
    ''' </summary>
    Sub AuxDialogues(ByVal ParamArray Réponses() As Action(Of Form))
        Dim File As New Queue(Of Action(Of Form))(Réponses)
        Dim Vues As New List(Of Form)
        Dim H As EventHandler = Nothing
        H = Sub(s, e)
                If File.Count = 0 Then
                    RemoveHandler Application.Idle, H
                    EnAttente.Remove(H)
                    Exit Sub
                End If
                For Each F As Form In Application.OpenForms
                    If F.Modal AndAlso F.Visible AndAlso Not Vues.Contains(F) Then
                        Vues.Add(F)
                        DossierLu(F)
                        File.Dequeue()(F)
                        Exit For
                    End If
                Next
            End Sub
        EnAttente.Add(H)
        AddHandler Application.Idle, H
    End Sub

    'Le dialogue de fichier de Mono lit son dossier dans un autre fil, qui rend la liste à la fenêtre : fermé avant,
    'il fait tomber le programme avec ce fil. Comme l'utilisateur, on laisse la liste venir avant de répondre.
    Private Sub DossierLu(ByVal F As Form)
        Const Privé As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each C As Control In F.Controls
            If C.GetType.Name = "MWFFileView" Then
                Dim Vfs As Object = C.GetType.GetField("vfs", Privé).GetValue(C)
                Dim Fil As Threading.Thread = Vfs.GetType.GetField("worker", Privé).GetValue(Vfs)
                If Fil IsNot Nothing Then Fil.Join()
            End If
        Next
    End Sub

    'Répond à une boîte de saisie (InputBox) : son texte, puis OK.
    Function Saisie(ByVal Texte As String) As Action(Of Form)
        Return Sub(F As Form)
                   For Each C As Control In F.Controls
                       If TypeOf C Is TextBox Then C.Text = Texte
                   Next
                   F.AcceptButton.PerformClick()
               End Sub
    End Function

    'Une réponse qui ferme le dialogue avec ce résultat.
    Function Fermer(ByVal Résultat As DialogResult) As Action(Of Form)
        Return Sub(F As Form) F.DialogResult = Résultat
    End Function

    'Une réponse à un éditeur de nombre de ce type (EditeurLongueur, EditeurValeur, EditeurAngle) : le nombre, puis OK.
    Function Taper(Of T As Form)(ByVal Nombre As Double) As Action(Of Form)
        Return Sub(F As Form)
                   Dim E As Object = CType(F, T)
                   E.Nombre = Nombre
                   F.DialogResult = DialogResult.OK
               End Sub
    End Function

    'Répond Réponse à chaque boîte modale ouverte pendant Action et rend leurs titres dans l'ordre.
    Function Titres(ByVal Action As Action, ByVal Réponse As DialogResult) As String()
        Dim L As New List(Of String), Vues As New List(Of Form)
        Dim H As EventHandler = Sub(s, e)
                                    For Each F As Form In Application.OpenForms
                                        If F.Modal AndAlso F.Visible AndAlso Not Vues.Contains(F) Then
                                            Vues.Add(F) : L.Add(F.Text) : DossierLu(F) : F.DialogResult = Réponse
                                            Exit For
                                        End If
                                    Next
                                End Sub
        AddHandler Application.Idle, H
        Try
            Action()
        Finally
            RemoveHandler Application.Idle, H
        End Try
        Return L.ToArray
    End Function

    '---- La souris, le clavier, les menus ----

    'Appelle la méthode protégée par laquelle Windows Forms transmet un évènement (OnMouseDown, OnKeyDown...).
    Sub Déclencher(ByVal C As Object, ByVal Méthode As String, ByVal Args As EventArgs)
        C.GetType.GetMethod(Méthode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, New Object() {Args})
    End Sub

    'Un clic de souris sur un contrôle.
    Sub Cliquer(ByVal C As Control, ByVal H As Integer, ByVal V As Integer, Optional ByVal Bouton As MouseButtons = MouseButtons.Left)
        Déclencher(C, "OnMouseDown", New MouseEventArgs(Bouton, 1, H, V, 0))
    End Sub

    'Une touche enfoncée dans une fenêtre (les fenêtres du programme ont KeyPreview).
    Sub Touche(ByVal F As Form, ByVal K As Keys)
        Déclencher(F, "OnKeyDown", New KeyEventArgs(K))
    End Sub

    'Choisit un outil comme l'utilisateur : son menu s'ouvre (Select d'un menu de la barre, Popup d'un menu contextuel,
    'qui remet l'outil à zéro), puis l'article est cliqué.
    Sub Outil(ByVal Article As MenuItem)
        If TypeOf Article.Parent Is MenuItem Then Déclencher(Article.Parent, "OnSelect", EventArgs.Empty)
        If TypeOf Article.Parent Is ContextMenu Then Déclencher(Article.Parent, "OnPopup", EventArgs.Empty)
        Article.PerformClick()
    End Sub

    'L'article de la barre de menus affichée, faite de copies de ceux de la fenêtre principale et de la fenêtre fille F,
    'qui montre l'article Propre de F : ouvert comme par l'utilisateur.
    Function Affiché(ByVal F As Form, ByVal Propre As MenuItem) As MenuItem
        Affiché = F.MergedMenu.MenuItems.Cast(Of MenuItem).Single(Function(M) M.Text = Propre.Text)
        Affiché.PerformSelect()
    End Function

    'Le bouton de la barre d'outils de la planche qui porte ce Tag, cliqué.
    Sub Bouton(ByVal P As Planche, ByVal Tag As String)
        For Each B As ToolBarButton In P.BarreOutils.Buttons
            If CStr(B.Tag) = Tag Then Déclencher(P.BarreOutils, "OnButtonClick", New ToolBarButtonClickEventArgs(B))
        Next
    End Sub

    '---- La planche 2D ----

    'Le point de l'espace qui est en (H, V) sur la planche.
    Function PointEn(ByVal P As Planche, ByVal H As Double, ByVal V As Double) As Coordonnées
        Return Replace(New Coordonnées(H, V, P.Dessin1.Profondeur), P.Dessin1.Matrice)
    End Function

    'Le pixel du point (H, V) de la planche, comme Dessin le calcule.
    Function Pixel(ByVal P As Planche, ByVal H As Double, ByVal V As Double) As Point
        Dim D As Dessin = P.Dessin1
        Return New Point(CInt(H * D.RapportGlobal + D.H0 + D.dH), CInt(D.V0 - (V * D.RapportGlobal + D.dV)))
    End Function

    'Le pixel où la planche dessine un point de l'espace.
    Function Pixel(ByVal P As Planche, ByVal C As Coordonnées) As Point
        Dim F As Coordonnées = Déplace(C, P.Dessin1.Matrice)
        Return Pixel(P, F.X, F.Y)
    End Function

    'Un évènement du bouton gauche (OnMouseDown, OnMouseMove, OnMouseUp) au point (H, V) de la planche.
    Sub Souris(ByVal P As Planche, ByVal Méthode As String, ByVal H As Double, ByVal V As Double)
        Dim Px As Point = Pixel(P, H, V)
        Déclencher(P.Dessin1.PictureBox1, Méthode, New MouseEventArgs(MouseButtons.Left, 1, Px.X, Px.Y, 0))
    End Sub

    'Le bouton enfoncé en (H, V), et tenu.
    Sub Appuyer(ByVal P As Planche, ByVal H As Double, ByVal V As Double)
        Souris(P, "OnMouseDown", H, V)
    End Sub

    'Un clic en (H, V) : bouton enfoncé, puis relâché sans bouger.
    Sub Clic(ByVal P As Planche, ByVal H As Double, ByVal V As Double)
        Souris(P, "OnMouseDown", H, V)
        Souris(P, "OnMouseUp", H, V)
    End Sub

    'Bouton enfoncé en (H0, V0), pointeur amené en (H1, V1), bouton relâché.
    Sub Glisser(ByVal P As Planche, ByVal H0 As Double, ByVal V0 As Double, ByVal H1 As Double, ByVal V1 As Double)
        Souris(P, "OnMouseDown", H0, V0)
        Souris(P, "OnMouseMove", H1, V1)
        Souris(P, "OnMouseUp", H1, V1)
    End Sub

    'Une droite de la planche, ajoutée à la géométrie.
    Function Ligne(ByVal P As Planche, ByVal H0 As Double, ByVal V0 As Double, ByVal H1 As Double, ByVal V1 As Double) As Droite
        Ligne = New Droite(0, 1)
        Ligne.Pt0 = PointEn(P, H0, V0)
        Ligne.Pt1 = PointEn(P, H1, V1)
        Géométrie.Add(Ligne)
    End Function

    'Un cercle de la planche (centre, rayon), ajouté à la géométrie.
    Function Rond(ByVal P As Planche, ByVal H As Double, ByVal V As Double, ByVal R As Double) As Cercle
        Dim Axe As New Droite(0, 1)
        Axe.Pt0 = PointEn(P, H, V)
        Axe.Pt1 = Replace(New Coordonnées(H, V, P.Dessin1.Profondeur + 1), P.Dessin1.Matrice)
        Rond = New Cercle(Axe, New Point3D(Axe.Pt0), R)
        Géométrie.Add(Rond)
    End Function

    'Vérifie qu'un point de l'espace est en (H, V) sur la planche, et dans son plan : à deux pixels près (les clics
    'tombent sur des pixels), ou à la précision donnée.
    Sub EstEn(ByVal P As Planche, ByVal H As Double, ByVal V As Double, ByVal C As Coordonnées, Optional ByVal Précision As Double = -1)
        Dim F As Coordonnées = Déplace(C, P.Dessin1.Matrice)
        If Précision < 0 Then Précision = 2 / P.Dessin1.RapportGlobal
        Assert.Equal(H, F.X, Précision)
        Assert.Equal(V, F.Y, Précision)
        Assert.Equal(P.Dessin1.Profondeur, F.Z, 0.000001)
    End Sub

    'Le dernier élément de la géométrie, de ce type.
    Function Dernier(Of T)() As T
        Assert.IsType(Of T)(Géométrie(Géométrie.Count))
        Return Géométrie(Géométrie.Count)
    End Function

    'Le nombre de pixels d'un contrôle qui ne sont pas de la couleur du fond.
    Function PixelsTracés(ByVal C As Control, ByVal Fond As Color) As Integer
        Using B As New Bitmap(C.Width, C.Height)
            C.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
            For I As Integer = 0 To B.Width - 1
                For J As Integer = 0 To B.Height - 1
                    If B.GetPixel(I, J).ToArgb <> Fond.ToArgb Then PixelsTracés += 1
                Next
            Next
        End Using
        Return PixelsTracés
    End Function

    '---- L'espace 3D ----

    'Le pixel où la vue montre un point : l'inverse de Vue, qui prend (e.X − H0, Hauteur − (e.Y + V0), 0), le Replace par
    'sa Matrice puis le divise par Echelle.
    Function Pixel(ByVal V As Vue, ByVal P As Coordonnées) As Point
        Dim E As Coordonnées = Déplace(P, V.Matrice)
        Return New Point(CInt(V.H0 + E.X * Echelle), CInt(V.PictureBox1.Height - (V.V0 + E.Y * Echelle)))
    End Function

    'Clique la vue au pixel où elle montre (X, Y, Z).
    Sub Viser(ByVal V As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Dim Px As Point = Pixel(V, New Coordonnées(X, Y, Z))
        Cliquer(V.PictureBox1, Px.X, Px.Y)
    End Sub

    'Une droite de l'espace, d'un point à l'autre (pas encore dans la géométrie).
    Function Segment(ByVal X0 As Double, ByVal Y0 As Double, ByVal Z0 As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double) As Droite
        Segment = New Droite(0, 1)
        Segment.Pt0 = New Coordonnées(X0, Y0, Z0)
        Segment.Pt1 = New Coordonnées(X1, Y1, Z1)
    End Function

    'Un cercle horizontal (d'axe Z) de centre (X, Y, 0).
    Function CercleZ(ByVal X As Double, ByVal Y As Double, ByVal R As Double) As Cercle
        Return New Cercle(Segment(X, Y, 0, X, Y, 10), New Point3D(X + R, Y, 0))
    End Function

    'Les coordonnées données trois par trois.
    Function Points(ByVal ParamArray C() As Double) As Collection
        Points = New Collection
        For I As Integer = 0 To C.Length - 1 Step 3
            Points.Add(New Coordonnées(C(I), C(I + 1), C(I + 2)))
        Next
    End Function

    'Un élément rendu visible et ajouté à la géométrie.
    Sub Ajouter(ByVal E As Object)
        E.Visible = True
        Géométrie.Add(E)
    End Sub

    'Le dernier élément de la géométrie.
    Function Dernier() As Object
        Return Géométrie(Géométrie.Count)
    End Function

    'Égaux à la précision d'un clic dans une vue (un pixel et demi), ou à celle donnée.
    Sub Egal(ByVal Attendu As Coordonnées, ByVal Obtenu As Coordonnées, Optional ByVal Précision As Double = -1)
        If Précision < 0 Then Précision = 1.5 / Echelle
        Assert.True(DistPP(Attendu, Obtenu) <= Précision, String.Format("attendu ({0}; {1}; {2}), obtenu ({3}; {4}; {5})", Attendu.X, Attendu.Y, Attendu.Z, Obtenu.X, Obtenu.Y, Obtenu.Z))
    End Sub

End Module
