' Saves and restores drawing annotations and windows through the file number FF of Visual Basic's
' sequential Write and Input functions: dimensions, texts, zones, symbols, line styles, fonts, 3x3
' matrices, the four-view 3D window and drawing sheets. Each reader takes fields in exactly the
' order its writer emits them. The stream holds no field names, so adding, removing or reordering
' a field on one side only makes every later Input land in the wrong field. Composite items are
' handed down to smaller routines such as EcrirePoint or LirePolice. Mixed collections are tagged
' with each item's runtime type name. FF is always opened and closed by the caller.
Imports Vallevo.ModuleGéométrie
Imports Vallevo.ModuleVariables

Partial Public Class FeuilleMère
    Inherits Form

    ''' <summary>
    ''' Reads one dimension as type, the four points A, B, dimension line and text position, the two
    ''' lines, the circle, then text, value, format, colour, visibility, tag, arrow size and font.
    ''' Whatever writes a Cote must emit exactly this sequence, including the point, line and circle
    ''' records consumed by the helper readers.
    ''' </summary>
    Private Function LireCote(ByVal FF As Integer) As Cote
        '----------
        Dim Coul As Integer
        Dim C As Cote
        '----------
        Input(FF, C.Type)
        C.PointA = LirePoint(FF)
        C.PointB = LirePoint(FF)
        C.PointCote = LirePoint(FF)
        C.PointTexte = LirePoint(FF)
        C.DroiteA = LireDroite(FF)
        C.DroiteB = LireDroite(FF)
        C.Cercle = LireCercle(FF)
        C.Text = "" : Input(FF, C.Text)
        Input(FF, C.Valeur)
        C.Format = "" : Input(FF, C.Format)
        Input(FF, Coul)
        C.Couleur = Color.FromArgb(Coul)
        ' Color.FromArgb returns an unnamed colour, and Color equality treats it as different from
        ' the named Color.Black even with the same ARGB value. This value is therefore swapped for
        ' the named colour, so tests against Color.Black still hold after a reload.
        If Coul = -16777216 Then C.Couleur = Color.Black
        Input(FF, C.Visible)
        C.Tag = "" : Input(FF, C.Tag)
        Input(FF, C.TailleDesFlèches)
        C.Police = LirePolice(FF)

        Return C
    End Function

    ''' <summary>
    ''' Writes a text in the order LireTexte reads it. A null string or tag goes out as "" so the
    ''' reader still finds a field there. EcrirePolice replaces a missing font, so four font values
    ''' are always present before the alignment.
    ''' </summary>
    Private Sub EcrireTexte(ByVal FF As Integer, ByVal Txt As Texte)
        Write(FF, Txt.Position.X)
        Write(FF, Txt.Position.Y)
        Write(FF, Txt.Position.Z)
        If Txt.Chaine Is Nothing Then Write(FF, "") Else Write(FF, Txt.Chaine)
        Write(FF, Txt.Couleur.ToArgb)
        Write(FF, Txt.Visible)
        If Txt.Tag Is Nothing Then Write(FF, "") Else Write(FF, Txt.Tag)
        EcrirePolice(FF, Txt.Police)
        Write(FF, Txt.Alignement)
    End Sub

    ''' <summary>
    ''' Writes the contour as a count followed by that many points, then colour, tag, visibility and
    ''' transparency. A missing contour is written as count 0, which LireZone reads back as an empty
    ''' collection rather than Nothing. Each contour item is cast to Point3D, so any other type
    ''' there raises InvalidCastException.
    ''' </summary>
    Private Sub EcrireZone(ByVal FF As Integer, ByVal Zon As Zone)
        '----------
        Dim P As Object
        '-------------------------------------------
        If Zon.Contour Is Nothing Then
            Write(FF, 0)
        Else
            Write(FF, Zon.Contour.Count)
            For Each P In Zon.Contour
                EcrirePoint(FF, CType(P, Point3D))
            Next
        End If
        Write(FF, Zon.Couleur.ToArgb)
        If Zon.Tag Is Nothing Then Write(FF, "") Else Write(FF, Zon.Tag)
        Write(FF, Zon.Visible)
        Write(FF, Zon.Transparence)
    End Sub

    Private Sub EcrireSymbole(ByVal FF As Integer, ByVal Smb As Symbole)
        Dim O, P, T As Object
        '--------------------
        Dim Txt As Texte
        '--------------------------
        If Smb.Nom Is Nothing Then Write(FF, "") Else Write(FF, Smb.Nom)
        If Smb.Tag Is Nothing Then Write(FF, "") Else Write(FF, Smb.Tag)
        ' Géométrie and Ecritures must not be Nothing, because their Count is read directly. Only
        ' the two link lists get a fallback below.
        Write(FF, Smb.Géométrie.Count)
        For Each P In Smb.Géométrie
            ' The full type name, such as "Vallevo.ModuleGéométrie+Droite", tags each item so it
            ' can be read back. Renaming these types or their module changes the tags that files
            ' already hold.
            Write(FF, P.GetType.ToString)
            ' An item whose type matches no case still gets its type name but no data. LireSymbole
            ' finds no case for that name either and reads nothing more, so the stream stays
            ' aligned and the item is simply lost.
            Select Case P.GetType.ToString
                Case "Vallevo.ModuleGéométrie+Droite" : EcrireDroite(FF, CType(P, Droite))
                Case "Vallevo.ModuleGéométrie+Cercle" : EcrireCercle(FF, CType(P, Cercle))
                Case "Vallevo.ModuleGéométrie+Bézier" : EcrireBézier(FF, CType(P, Bézier))
                Case "Vallevo.ModuleGéométrie+CourbeLT" : EcrireCourbeLT(FF, CType(P, CourbeLT))
                Case "Vallevo.ModuleGéométrie+Zone" : EcrireZone(FF, CType(P, Zone))
            End Select
        Next
        Write(FF, Smb.Ecritures.Count)
        For Each Txt In Smb.Ecritures
            EcrireTexte(FF, Txt)
        Next
        ' The extent Xmin to Ymax is stored as it stands and is not recomputed on load, so it must
        ' already match the geometry when saved.
        If Smb.HVA Is Nothing Then Write(FF, "") Else Write(FF, Smb.HVA)
        Write(FF, Smb.Orientation)
        Write(FF, Smb.Position.X)
        Write(FF, Smb.Position.Y)
        Write(FF, Smb.Position.Z)
        Write(FF, Smb.Xmin)
        Write(FF, Smb.Xmax)
        Write(FF, Smb.Ymin)
        Write(FF, Smb.Ymax)
        Write(FF, Smb.Couleur.ToArgb)
        Write(FF, Smb.Visible)
        ' The linked items carry mixed types, so each one is written as its type name followed by
        ' its data.
        ' A symbol made from a model without links has no lists. They are written as empty, as
        ' EcrireZone does for a missing contour.
        If Smb.LienPrincipal Is Nothing Then Smb.LienPrincipal = New Collection
        If Smb.LienRéférent Is Nothing Then Smb.LienRéférent = New Collection
        ' Write puts a Boolean out in its own #TRUE#/#FALSE# form, which Input turns back into a
        ' Boolean. A Coordonnées is reached through late binding on Object and written as three
        ' bare values instead of through a helper.
        Write(FF, Smb.LienPrincipal.Count)
        For Each O In Smb.LienPrincipal
            Write(FF, O.GetType.ToString)
            Select Case O.GetType.ToString
                Case "System.Boolean" : Write(FF, O)
                Case "Vallevo.ModuleGéométrie+Coordonnées"
                    Write(FF, O.X) : Write(FF, O.Y) : Write(FF, O.Z)
                Case "Vallevo.ModuleGéométrie+Point3D" : EcrirePoint(FF, CType(O, Point3D))
                Case "Vallevo.ModuleGéométrie+Droite" : EcrireDroite(FF, CType(O, Droite))
                Case "Vallevo.ModuleGéométrie+Cercle" : EcrireCercle(FF, CType(O, Cercle))
                Case "Vallevo.ModuleGéométrie+Bézier" : EcrireBézier(FF, CType(O, Bézier))
                Case "Vallevo.ModuleGéométrie+CourbeLT" : EcrireCourbeLT(FF, CType(O, CourbeLT))
                Case "Vallevo.ModuleGéométrie+Zone" : EcrireZone(FF, CType(O, Zone))
            End Select
        Next
        ' LienRéférent uses the same item format as LienPrincipal, so LireSymbole reads both with
        ' LireLienSymbole, called twice in this order.
        Write(FF, Smb.LienRéférent.Count)
        For Each T In Smb.LienRéférent
            Write(FF, T.GetType.ToString)
            Select Case T.GetType.ToString
                Case "System.Boolean" : Write(FF, T)
                Case "Vallevo.ModuleGéométrie+Coordonnées"
                    Write(FF, T.X) : Write(FF, T.Y) : Write(FF, T.Z)
                Case "Vallevo.ModuleGéométrie+Point3D" : EcrirePoint(FF, CType(T, Point3D))
                Case "Vallevo.ModuleGéométrie+Droite" : EcrireDroite(FF, CType(T, Droite))
                Case "Vallevo.ModuleGéométrie+Cercle" : EcrireCercle(FF, CType(T, Cercle))
                Case "Vallevo.ModuleGéométrie+Bézier" : EcrireBézier(FF, CType(T, Bézier))
                Case "Vallevo.ModuleGéométrie+CourbeLT" : EcrireCourbeLT(FF, CType(T, CourbeLT))
                Case "Vallevo.ModuleGéométrie+Zone" : EcrireZone(FF, CType(T, Zone))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Mirrors EcrireSymbole field for field. An item whose tag carries no data is dropped, and the
    ''' four collections are always created, even when empty.
    ''' </summary>
    Private Function LireSymbole(ByVal FF As Integer) As Symbole
        '----------
        Dim I, Q, Coul As Integer
        Dim T As String = ""
        Dim S As Symbole
        '-------------------------------------------
        S.Nom = "" : Input(FF, S.Nom)
        S.Tag = "" : Input(FF, S.Tag)
        ' Each collection is created before its count is read, so a count of 0 skips the loop and
        ' still leaves an empty collection.
        S.Géométrie = New Collection
        Input(FF, Q)
        For I = 1 To Q
            Input(FF, T)
            Select Case T
                Case "Vallevo.ModuleGéométrie+Droite" : S.Géométrie.Add(LireDroite(FF))
                Case "Vallevo.ModuleGéométrie+Cercle" : S.Géométrie.Add(LireCercle(FF))
                Case "Vallevo.ModuleGéométrie+Bézier" : S.Géométrie.Add(LireBézier(FF))
                Case "Vallevo.ModuleGéométrie+CourbeLT" : S.Géométrie.Add(LireCourbeLT(FF))
                Case "Vallevo.ModuleGéométrie+Zone" : S.Géométrie.Add(LireZone(FF))
            End Select
        Next I
        S.Ecritures = New Collection
        Input(FF, Q)
        For I = 1 To Q
            ' Texts carry no type tag, because Ecritures is written only through EcrireTexte.
            S.Ecritures.Add(LireTexte(FF))
        Next I
        S.HVA = "" : Input(FF, S.HVA)
        Input(FF, S.Orientation)
        Input(FF, S.Position.X)
        Input(FF, S.Position.Y)
        Input(FF, S.Position.Z)
        Input(FF, S.Xmin)
        Input(FF, S.Xmax)
        Input(FF, S.Ymin)
        Input(FF, S.Ymax)
        Input(FF, Coul)
        S.Couleur = Color.FromArgb(Coul)
        If Coul = -16777216 Then S.Couleur = Color.Black
        Input(FF, S.Visible)
        ' Each linked item is its type name, then its data.
        S.LienPrincipal = LireLienSymbole(FF)
        S.LienRéférent = LireLienSymbole(FF)
        Return S
    End Function

    ''' <summary>
    ''' One link of a symbol (LienPrincipal or LienRéférent) as EcrireSymbole writes it: its count,
    ''' then each item's type name and data. An item whose tag carries no data is dropped.
    ''' </summary>
    Private Function LireLienSymbole(ByVal FF As Integer) As Collection
        Dim I, Q As Integer
        Dim X, Y, Z As Double
        Dim B As Boolean
        Dim T As String = ""
        Dim Lien As New Collection
        Input(FF, Q)
        For I = 1 To Q
            Input(FF, T)
            Select Case T
                Case "System.Boolean" : Input(FF, B) : Lien.Add(B)
                Case "Vallevo.ModuleGéométrie+Coordonnées"
                    Input(FF, X) : Input(FF, Y) : Input(FF, Z)
                    ' The writer emits bare X, Y and Z for this type, so the item is rebuilt
                    ' through its constructor from three separate doubles.
                    Lien.Add(New Coordonnées(X, Y, Z))
                Case "Vallevo.ModuleGéométrie+Point3D" : Lien.Add(LirePoint(FF))
                Case "Vallevo.ModuleGéométrie+Droite" : Lien.Add(LireDroite(FF))
                Case "Vallevo.ModuleGéométrie+Cercle" : Lien.Add(LireCercle(FF))
                Case "Vallevo.ModuleGéométrie+Bézier" : Lien.Add(LireBézier(FF))
                Case "Vallevo.ModuleGéométrie+CourbeLT" : Lien.Add(LireCourbeLT(FF))
                Case "Vallevo.ModuleGéométrie+Zone" : Lien.Add(LireZone(FF))
            End Select
        Next I
        Return Lien
    End Function

    ''' <summary>
    ''' Mirror of EcrireTexte: position, string, colour with the same named-black swap, visibility,
    ''' tag, font, then alignment.
    ''' </summary>
    Private Function LireTexte(ByVal FF As Integer) As Texte
        '----------
        Dim Coul As Integer
        Dim T As Texte
        '-------------------------------------------
        Input(FF, T.Position.X)
        Input(FF, T.Position.Y)
        Input(FF, T.Position.Z)
        T.Chaine = "" : Input(FF, T.Chaine)
        Input(FF, Coul)
        T.Couleur = Color.FromArgb(Coul)
        If Coul = -16777216 Then T.Couleur = Color.Black
        Input(FF, T.Visible)
        T.Tag = "" : Input(FF, T.Tag)
        T.Police = LirePolice(FF)
        Input(FF, T.Alignement)
        Return T
    End Function

    ''' <summary>
    ''' Mirror of EcrireZone. The contour collection exists before the count is read, so a zone
    ''' saved with count 0 comes back with an empty contour.
    ''' </summary>
    Private Function LireZone(ByVal FF As Integer) As Zone
        '----------
        Dim I, Q, Coul As Integer
        Dim Z As Zone
        '-------------------------------------------
        Z.Contour = New Collection
        Input(FF, Q)
        For I = 1 To Q
            Z.Contour.Add(LirePoint(FF))
        Next I
        Input(FF, Coul) : Z.Couleur = Color.FromArgb(Coul)
        Z.Tag = "" : Input(FF, Z.Tag)
        Input(FF, Z.Visible)
        Input(FF, Z.Transparence)
        Return Z
    End Function

    ''' <summary>
    ''' The leading number is the array's upper bound, not its length. A four-entry pattern writes
    ''' 3, then its values at indexes 0 to 3. A missing style writes only 0 and no values.
    ''' </summary>
    Private Sub EcrireStyle(ByVal FF As Integer, ByVal Style() As Single)
        '----------
        Dim I As Integer
        '-------------------------------------------------------------------------------------------------------
        If Style Is Nothing Then
            Write(FF, 0)
        Else
            Write(FF, UBound(Style))
            For I = 0 To UBound(Style)
                Write(FF, Style(I))
            Next
        End If
    End Sub

    ''' <summary>
    ''' ReDim Style(Q) in Visual Basic gives Q+1 slots, so for a stored bound of 3 this reads four
    ''' values at indexes 0 to 3. A bound of 0 is taken to mean no style, and the array is set to
    ''' Nothing.
    ''' </summary>
    Private Sub LireStyle(ByVal FF As Integer, ByRef Style() As Single)
        '----------
        Dim I, Q As Integer
        '----------
        Input(FF, Q)
        If Q = 0 Then
            Style = Nothing
        Else
            ReDim Style(Q)
            For I = 0 To Q
                Input(FF, Style(I))
            Next
        End If
    End Sub

    ''' <summary>
    ''' A font is stored as family name, size, style flags and unit. A missing font is replaced by
    ''' ModuleGlobal.Police so that LirePolice always finds four values.
    ''' </summary>
    Private Sub EcrirePolice(ByVal FF As Integer, ByVal Pol As Font)
        '-------------------------------------------------------------------------------------------------------
        If Pol Is Nothing Then Pol = ModuleGlobal.Police
        Write(FF, Pol.FontFamily.Name)
        Write(FF, Pol.Size)
        Write(FF, Pol.Style)
        Write(FF, Pol.Unit)
    End Sub

    Private Function LirePolice(ByVal FF As Integer) As Font
        '----------
        Dim Nom As String = ""
        Input(FF, Nom)
        Dim Taille As Single
        Input(FF, Taille)
        Dim Prop As FontStyle
        Dim Uni As GraphicsUnit
        '------------------------------------------------------------------------------------------------------
        Input(FF, Prop)
        Input(FF, Uni)
        ' Style and unit come back from their stored enum numbers, so a combined style such as
        ' bold plus italic is restored as one value.
        Return New Font(Nom, Taille, Prop, Uni)
    End Function

    Private Sub EcrireMatrice(ByVal FF As Integer, ByVal Matrice(,) As Double)
        '----------
        Dim I, J As Integer
        '----------
        If Matrice Is Nothing Then
            For I = 0 To 2
                For J = 0 To 2
                    Write(FF, 0)
                Next J
            Next I
        Else
            For I = 0 To 2
                For J = 0 To 2
                    Write(FF, Matrice(I, J))
                Next J
            Next I
        End If
    End Sub

    Private Sub LireMatrice(ByVal FF As Integer, ByRef Matrice(,) As Double)
        '----------
        Dim I, J As Integer
        '----------
        ReDim Matrice(2, 2)
        For I = 0 To 2
            For J = 0 To 2
                Input(FF, Matrice(I, J))
            Next J
        Next I
    End Sub

    ''' <summary>
    ''' Writes the four views in the order F, G, D, P, each as its nine matrix values and then its
    ''' depth, the order LireQuatreVues3D reads.
    ''' </summary>
    Private Sub EcrireQuatreVues3D(ByVal FF As Integer, ByVal Page3D As QuatreVues)
        EcrireMatrice(FF, Page3D.VueF.Matrice) : Write(FF, Page3D.VueF.Profondeur)
        EcrireMatrice(FF, Page3D.VueG.Matrice) : Write(FF, Page3D.VueG.Profondeur)
        EcrireMatrice(FF, Page3D.VueD.Matrice) : Write(FF, Page3D.VueD.Profondeur)
        EcrireMatrice(FF, Page3D.VueP.Matrice) : Write(FF, Page3D.VueP.Profondeur)
    End Sub

    Private Function LireQuatreVues3D(ByVal FF As Integer) As QuatreVues
        LireQuatreVues3D = New QuatreVues
        LireMatrice(FF, LireQuatreVues3D.VueF.Matrice) : Input(FF, LireQuatreVues3D.VueF.Profondeur)
        LireMatrice(FF, LireQuatreVues3D.VueG.Matrice) : Input(FF, LireQuatreVues3D.VueG.Profondeur)
        LireMatrice(FF, LireQuatreVues3D.VueD.Matrice) : Input(FF, LireQuatreVues3D.VueD.Profondeur)
        LireMatrice(FF, LireQuatreVues3D.VueP.Matrice) : Input(FF, LireQuatreVues3D.VueP.Profondeur)
        ' QuatreVues_Load puts the default matrices back when the window is first shown. The read
        ' ones are kept aside and set again after it, and the views are framed for them.
        Dim Page3D As QuatreVues = LireQuatreVues3D
        ' Clone gives each view its own copy of the values just read. Anything that rewrites a
        ' view's current matrix array in place during Load therefore cannot change what is
        ' restored afterwards.
        Dim MF(,) As Double = Page3D.VueF.Matrice.Clone, MG(,) As Double = Page3D.VueG.Matrice.Clone
        Dim MD(,) As Double = Page3D.VueD.Matrice.Clone, MP(,) As Double = Page3D.VueP.Matrice.Clone
        ' The lambda keeps Page3D and the four copies alive after this function returns, and it
        ' stays attached to the window's Load event.
        AddHandler Page3D.Load, Sub()
                                    Page3D.VueF.Matrice = MF : Page3D.VueG.Matrice = MG
                                    Page3D.VueD.Matrice = MD : Page3D.VueP.Matrice = MP
                                    Page3D.Cadrage()
                                End Sub
    End Function

    ''' <summary>
    ''' A sheet is written as its number (Tag), its title, its matrix and depth, its paper size, then
    ''' its scale, centring and origin. LirePlanche reads them back in the same order.
    ''' </summary>
    Private Sub EcrirePlanche(ByVal FF As Integer, ByVal Feuille As Planche)
        ' Dimensions, texts, zones and symbols show only on the sheet whose Tag they carry.
        Write(FF, Feuille.Tag)
        ' A missing title goes out as "" so LirePlanche always reads a string in this position.
        If Feuille.Dessin1.Titre Is Nothing Then Write(FF, "") Else Write(FF, Feuille.Dessin1.Titre)
        EcrireMatrice(FF, Feuille.Dessin1.Matrice) : Write(FF, Feuille.Dessin1.Profondeur)
        Write(FF, Feuille.Dessin1.LargeurPapier) : Write(FF, Feuille.Dessin1.HauteurPapier)
        Write(FF, Feuille.Dessin1.EchDessin)
        Write(FF, Feuille.Dessin1.CentrageH) : Write(FF, Feuille.Dessin1.CentrageV)
        Write(FF, Feuille.Dessin1.H0) : Write(FF, Feuille.Dessin1.V0)
    End Sub

    ''' <summary>
    ''' No Formatage here: it would take a new sheet number and frame the sheet again. NuméroPlanche
    ''' comes from the file header.
    ''' </summary>
    Private Function LirePlanche(ByVal FF As Integer) As Planche
        Dim Numéro As Short
        Dim Titre As String = ""
        LirePlanche = New Planche
        ' The number is read into a Short and stored in Tag as a Short, whatever type Tag held
        ' when the sheet was saved.
        Input(FF, Numéro) : LirePlanche.Tag = Numéro
        Input(FF, Titre)
        ' One title feeds both the window caption and the drawing's own Titre, which is the value
        ' EcrirePlanche saves.
        LirePlanche.Text = Titre : LirePlanche.Dessin1.Titre = Titre
        ' Pairs are read in the order they were written: width before height, H before V, as
        ' EcrirePlanche emits them.
        LireMatrice(FF, LirePlanche.Dessin1.Matrice) : Input(FF, LirePlanche.Dessin1.Profondeur)
        Input(FF, LirePlanche.Dessin1.LargeurPapier) : Input(FF, LirePlanche.Dessin1.HauteurPapier)
        Input(FF, LirePlanche.Dessin1.EchDessin)
        Input(FF, LirePlanche.Dessin1.CentrageH) : Input(FF, LirePlanche.Dessin1.CentrageV)
        Input(FF, LirePlanche.Dessin1.H0) : Input(FF, LirePlanche.Dessin1.V0)
    End Function

End Class
