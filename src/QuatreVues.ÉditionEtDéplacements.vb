Imports System.Math
Imports Vallevo.ModuleGéométrie
Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

    Dim Iédit As Integer
    ''' <summary>
    ''' The points picked for a swing (DéplacementBalancement): 3 of departure, then 3 of arrival.
    ''' </summary>
    Dim PointsBalancement As New Collection

    Private Sub EditerCourbeDalrator()
        RepèreDansCourbeLt(CourbeLT1)
        If Shift Then
            Dim ÉditeurDePoint As EditeurPoint
            ÉditeurDePoint = New EditeurPoint
            Shift = False
            Dim Longueur1, Longueur0 As Double
            Dim Tangente As Coordonnées
            Select Case TypEdit
                Case 0 'Tangente --> N°
                    ÉditeurDePoint.Text = "Tangente --> N°" & IdEdit
                    ÉditeurDePoint.ValX = CourbeLT1.Tangentes0(IdEdit).X
                    ÉditeurDePoint.valY = CourbeLT1.Tangentes0(IdEdit).Y
                    ÉditeurDePoint.valZ = CourbeLT1.Tangentes0(IdEdit).Z
                    ÉditeurDePoint.Aide("Modifier une tangente (courbe 3D)")
                    If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                        ' Collection items are read-only, so the tangent is replaced by removing
                        ' it and inserting the new value before index IdEdit.
                        CourbeLT1.Tangentes0.Remove(IdEdit)
                        CourbeLT1.Tangentes0.Add(New Coordonnées(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ), , IdEdit)
                        ' Only from the second tangent on, since index 1 has no Tangentes1 entry
                        ' before it. The neighbour Tangentes1(IdEdit - 1) takes the new direction
                        ' but keeps its own length. For example, edited (3,4,0) of length 5 and
                        ' neighbour length 10 give (6,8,0).
                        If IdEdit - 1 > 0 Then
                            Longueur1 = Sqrt(CourbeLT1.Tangentes0(IdEdit).X ^ 2 + _
                                        CourbeLT1.Tangentes0(IdEdit).y ^ 2 + _
                                        CourbeLT1.Tangentes0(IdEdit).Z ^ 2)
                            Longueur0 = Sqrt(CourbeLT1.Tangentes1(IdEdit - 1).X ^ 2 + _
                                        CourbeLT1.Tangentes1(IdEdit - 1).y ^ 2 + _
                                        CourbeLT1.Tangentes1(IdEdit - 1).Z ^ 2)
                            ' An edited tangent of zero length has no direction and leaves the
                            ' neighbour as it is.
                            If Longueur1 > 0 Then
                                Tangente.X = CourbeLT1.Tangentes0(IdEdit).X * Longueur0 / Longueur1
                                Tangente.Y = CourbeLT1.Tangentes0(IdEdit).Y * Longueur0 / Longueur1
                                Tangente.Z = CourbeLT1.Tangentes0(IdEdit).Z * Longueur0 / Longueur1
                                CourbeLT1.Tangentes1.Remove(IdEdit - 1)
                                CourbeLT1.Tangentes1.Add(Tangente, , IdEdit - 1)
                            End If
                        End If
                        ' The curve is validated after every collection change and before it is
                        ' stored back at Iédit in Géométrie.
                        CourbeLT1.Valider()
                        RangerEdité(CourbeLT1)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
                Case 1 'Tangente <-- N°
                    ÉditeurDePoint.Text = "Tangente <-- N°" & IdEdit
                    ÉditeurDePoint.ValX = CourbeLT1.Tangentes1(IdEdit).X
                    ÉditeurDePoint.valY = CourbeLT1.Tangentes1(IdEdit).Y
                    ÉditeurDePoint.valZ = CourbeLT1.Tangentes1(IdEdit).Z
                    ÉditeurDePoint.Aide("Modifier une tangente (courbe 3D)")
                    If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                        CourbeLT1.Tangentes1.Remove(IdEdit)
                        CourbeLT1.Tangentes1.Add(New Coordonnées(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ), , IdEdit)
                        ' Only when a next point exists. This uses Tangentes1.Count as the bound
                        ' for a Tangentes0 index, so both collections must have the same count.
                        If IdEdit + 1 <= CourbeLT1.Tangentes1.Count Then
                            Longueur0 = Sqrt(CourbeLT1.Tangentes1(IdEdit).X ^ 2 + _
                                        CourbeLT1.Tangentes1(IdEdit).y ^ 2 + _
                                        CourbeLT1.Tangentes1(IdEdit).Z ^ 2)
                            Longueur1 = Sqrt(CourbeLT1.Tangentes0(IdEdit + 1).X ^ 2 + _
                                        CourbeLT1.Tangentes0(IdEdit + 1).y ^ 2 + _
                                        CourbeLT1.Tangentes0(IdEdit + 1).Z ^ 2)
                            ' This mirrors the case above: Tangentes0(IdEdit + 1) takes the
                            ' direction of the edited tangent and keeps its own length.
                            If Longueur0 > 0 Then
                                Tangente.X = CourbeLT1.Tangentes1(IdEdit).X * Longueur1 / Longueur0
                                Tangente.Y = CourbeLT1.Tangentes1(IdEdit).Y * Longueur1 / Longueur0
                                Tangente.Z = CourbeLT1.Tangentes1(IdEdit).Z * Longueur1 / Longueur0
                                CourbeLT1.Tangentes0.Remove(IdEdit + 1)
                                CourbeLT1.Tangentes0.Add(Tangente, , IdEdit + 1)
                            End If
                        End If
                        CourbeLT1.Valider()
                        RangerEdité(CourbeLT1)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
                Case 2 'Point N°
                    ÉditeurDePoint.Text = "Point N°" & IdEdit
                    ÉditeurDePoint.ValX = CourbeLT1.Lieu(IdEdit).X
                    ÉditeurDePoint.valY = CourbeLT1.Lieu(IdEdit).y
                    ÉditeurDePoint.valZ = CourbeLT1.Lieu(IdEdit).Z
                    ÉditeurDePoint.Aide("Modifier un point du lieu (courbe 3D)")
                    If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                        CourbeLT1.Lieu.Remove(IdEdit)
                        CourbeLT1.Lieu.Add(New Coordonnées(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ), , IdEdit)
                        CourbeLT1.Valider()
                        RangerEdité(CourbeLT1)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
            End Select
            ÉditeurDePoint.Dispose()
        Else
            ' Without Shift no dialog opens. Only the mode changes, and the edit is left to
            ' whatever handles that mode.
            Mode = "Editer Courbe LT Down"
        End If
    End Sub
    Private Sub EditerCourbeBézier()
        ' With fewer than two control points there is nothing to locate or edit.
        If Bézier1.Réseau.Count < 2 Then Exit Sub
        RepèreDansBézier(Bézier1)
        If Shift Then
            Shift = False
            Dim ÉditeurDePoint As EditeurPoint
            ÉditeurDePoint = New EditeurPoint
            ÉditeurDePoint.Text = "Point N°" & IdEdit
            ÉditeurDePoint.ValX = Bézier1.Réseau(IdEdit).X
            ÉditeurDePoint.valY = Bézier1.Réseau(IdEdit).Y
            ÉditeurDePoint.valZ = Bézier1.Réseau(IdEdit).Z
            ÉditeurDePoint.Aide("Modifier un point du réseau (3D)")
            If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                Bézier1.Réseau.Remove(IdEdit)
                Bézier1.Réseau.Add(New Coordonnées(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ), , IdEdit)
                Bézier1.Valider()
                RangerEdité(Bézier1)
                Me.Refresh()
                PetitPoucet()
                Voir(Bézier1)
            End If
            ÉditeurDePoint.Dispose()
        Else
            Mode = "Editer Bézier Down"
        End If
    End Sub

    ''' <summary>
    ''' Stores an edited copy (Droite1, Cercle1, CourbeLT1, Bézier1) back at its place Iédit in
    ''' Géométrie (ModuleVariables.RangerEdité).
    ''' </summary>
    Private Sub RangerEdité(ByVal Edité As Object)
        ModuleVariables.RangerEdité(Edité, Iédit)
    End Sub

    ''' <summary>
    ''' A click off the element being edited ends its edit: the copy is stored back at Iédit, the
    ''' selection is cleared and the window goes back to "Editer".
    ''' </summary>
    Private Sub FinÉdition(ByVal Edité As Object)
        RangerEdité(Edité)
        EntitésSélectionnées = New Collection
        Me.Refresh()
        Mode = "Editer"
        Me.ContextMenu = Nothing
        AfficheInfoBulle("Sélectionner un élément géométrique à modifier" & Chr(13) & "Droite Cercle Courbe")
    End Sub

    ''' <summary>
    ''' The click on the line being edited (Droite1, at Iédit): near its origin (TypEdit 0) or its
    ''' end (TypEdit 1) it takes that end, elsewhere on the line (TypEdit 2) the whole line, and the
    ''' drag "Editer Droite Down" (VueBougée) moves it until the button is released. With Shift an
    ''' end is typed instead (EditeurPoint). A click off the line ends its edit: back to "Editer".
    ''' </summary>
    Private Sub EditerDroite()
        Dim Partie As String = PartieÉditée("Origine Extrémité Droite", Où, Près, Iédit)
        Select Case Partie
            Case "Origine"
                TypEdit = 0
            Case "Extrémité"
                TypEdit = 1
            Case "Droite"
                TypEdit = 2
            Case Else
                FinÉdition(Droite1)
                Exit Sub
        End Select
        If Shift And TypEdit < 2 Then
            Shift = False
            Dim ÉditeurDePoint As New EditeurPoint
            Dim PtEd As Coordonnées
            ' The drawn part becomes the whole segment, so the other end stays where it is.
            Dim Bout As Coordonnées = Droite1.Extrémité.Coor
            Droite1.Pt0 = Droite1.Origine.Coor
            Droite1.Pt1 = Bout
            Droite1.u0 = 0
            Droite1.u1 = 1
            If TypEdit = 0 Then PtEd = Droite1.Pt0 Else PtEd = Droite1.Pt1
            ÉditeurDePoint.Text = Partie
            ÉditeurDePoint.ValX = PtEd.X
            ÉditeurDePoint.valY = PtEd.Y
            ÉditeurDePoint.valZ = PtEd.Z
            ÉditeurDePoint.Aide("Modifier une droite (3D)")
            If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                PtEd = New Coordonnées(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ)
                If TypEdit = 0 Then Droite1.Pt0 = PtEd Else Droite1.Pt1 = PtEd
                RangerEdité(Droite1)
                EntitésSélectionnées = New Collection
                Voir(Droite1)
            End If
            ÉditeurDePoint.Dispose()
        Else
            Mode = "Editer Droite Down"
        End If
    End Sub

    ''' <summary>
    ''' The new origin of the edited line (PointageOK); the drawn part becomes the whole segment
    ''' first, so its end stays. Stored at Iédit, then back to "Editer Droite".
    ''' </summary>
    Private Sub EditerOrigineDroite(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Droite1.Pt1 = Droite1.Extrémité.Coor
        Droite1.u0 = 0
        Droite1.u1 = 1
        Droite1.Pt0 = Point1.Coor
        DroiteEditée()
    End Sub

    ''' <summary>
    ''' The new end of the edited line (PointageOK), its origin staying; as EditerOrigineDroite.
    ''' </summary>
    Private Sub EditerExtrémitéDroite(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Droite1.Pt0 = Droite1.Origine.Coor
        Droite1.u0 = 0
        Droite1.u1 = 1
        Droite1.Pt1 = Point1.Coor
        DroiteEditée()
    End Sub

    ''' <summary>
    ''' The edited line, given a new origin or end, is stored at Iédit and shown; back to "Editer
    ''' Droite".
    ''' </summary>
    Private Sub DroiteEditée()
        RangerEdité(Droite1)
        EntitésSélectionnées = New Collection
        Voir(Droite1)
        Mode = "Editer Droite"
        AfficheInfoBulle("Sélectionner un élément de la droite à modifier" & Chr(13) & "Shift = valeurs numériques")
    End Sub

    ''' <summary>
    ''' The click on the circle being edited (Cercle1, at Iédit): near its centre (TypEdit 0) the
    ''' drag "Editer Cercle Down" (VueBougée) moves the centre; on the circle (TypEdit 1) only Shift
    ''' does something. With Shift the centre (EditeurPoint) or the radius (EditeurLongueur) is
    ''' typed. A click off the circle ends its edit, storing what its menu changed: back to
    ''' "Editer".
    ''' </summary>
    Private Sub EditerCercle()
        Dim Partie As String = PartieÉditée("Centre Cercle", Où, Près, Iédit)
        Select Case Partie
            Case "Centre"
                TypEdit = 0
            Case "Cercle"
                TypEdit = 1
            Case Else
                FinÉdition(Cercle1)
                Exit Sub
        End Select
        If Shift Then
            Shift = False
            If TypEdit = 0 Then
                Dim ÉditeurDePoint As New EditeurPoint
                ÉditeurDePoint.Text = "Centre"
                ÉditeurDePoint.ValX = Cercle1.Vecteur.X
                ÉditeurDePoint.valY = Cercle1.Vecteur.Y
                ÉditeurDePoint.valZ = Cercle1.Vecteur.Z
                ÉditeurDePoint.Aide("Modifier le centre d' un cercle")
                If ÉditeurDePoint.ShowDialog = DialogResult.OK Then
                    Cercle1.Vecteur = New Vecteur(ÉditeurDePoint.ValX, ÉditeurDePoint.valY, ÉditeurDePoint.valZ)
                End If
                ÉditeurDePoint.Dispose()
            Else
                Dim LungEd As New EditeurLongueur
                LungEd.Text = "RAYON"
                LungEd.Aide("Modifier le rayon d' un cercle")
                LungEd.Nombre = Cercle1.Rayon
                If LungEd.ShowDialog = DialogResult.OK Then
                    If LungEd.Nombre > 0 Then Cercle1.Rayon = LungEd.Nombre
                End If
                LungEd.Dispose()
            End If
            Cercle1.Valider(36)
            RangerEdité(Cercle1)
            EntitésSélectionnées = New Collection
            Voir(Cercle1)
        Else
            Mode = "Editer Cercle Down"
        End If
    End Sub

    ''' <summary>
    ''' The new centre of the edited circle (PointageOK), its radius and plane staying. Stored at
    ''' Iédit, then back to "Editer Cercle".
    ''' </summary>
    Private Sub EditerCentre(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Cercle1.Vecteur = New Vecteur(Point1.X, Point1.Y, Point1.Z)
        CercleEdité()
    End Sub

    ''' <summary>
    ''' The picked point where the edited circle is to start: a point, an end or a centre near the
    ''' click, else the point of the line, circle or curve under it (Repère leaves Où there). Its
    ''' angle on the circle (AlphaPoint) becomes Alpha0. Stored at Iédit, then back to "Editer
    ''' Cercle".
    ''' </summary>
    Private Sub EditerOrigineCercle()
        Dim Msg As String = "Point Origine Extrémité Centre Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Rep = Repère(Msg, Où, Près, Nothing, Dans)
        If Msg = "Rien" Then Exit Sub
        Cercle1.Alpha0 = Cercle1.AlphaPoint(Où)
        CercleEdité()
    End Sub

    ''' <summary>
    ''' The picked point where the edited circle is to end, its angle becoming Alpha1; as
    ''' EditerOrigineCercle.
    ''' </summary>
    Private Sub EditerExtrémitéCercle()
        Dim Msg As String = "Point Origine Extrémité Centre Droite Cercle Courbe de Bézier Courbe JaltaRio"
        Rep = Repère(Msg, Où, Près, Nothing, Dans)
        If Msg = "Rien" Then Exit Sub
        Cercle1.Alpha1 = Cercle1.AlphaPoint(Où)
        CercleEdité()
    End Sub

    ''' <summary>
    ''' The edited circle, given a new centre, start or end, is validated, stored at Iédit and
    ''' shown; back to "Editer Cercle".
    ''' </summary>
    Private Sub CercleEdité()
        Cercle1.Valider(36)
        RangerEdité(Cercle1)
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & Chr(13) & "Shift = valeurs numériques")
    End Sub
    Private Sub Déplacer()
        Dim Entité As Object
        ' A local copy is passed, so nothing Repère does to this argument reaches the Entités
        ' field.
        Dim TypeEntité As String = Entités
        Rep = Repère(TypeEntité, Où, Près, , Dans)
        If TypeEntité <> "Rien" Then
            Entité = Géométrie(Rep)
            Transformer(Entité, Déplacement1)
            ' With Copie the transformed entity is appended at the end and position Rep is left as
            ' is. Otherwise it replaces the item at Rep.
            If Copie Then
                Géométrie.Add(Entité)
            Else
                Géométrie.Remove(Rep)
                Géométrie.Add(Entité, , Rep)
            End If
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub

    Private Sub Transformer(ByRef Entité As Object, ByVal Transformation As Déplacement)
        Dim Typ As String
        Typ = Entité.GetType.ToString
        ' The type is matched by its full name string, with "+" marking a type nested in
        ' ModuleGéométrie. Renaming the namespace or module stops this match.
        If Typ = "Vallevo.ModuleGéométrie+Cercle" And Transformation.Typ = "Homothétie" Then
            ' The radius is scaled by Matrice(0,0) alone. For example, factor 2 turns radius 3
            ' into 6.
            Entité.Rayon *= Transformation.Matrice(0, 0)
            Dim c As Coordonnées
            c = Déplace(Entité.Centre.Coor, Transformation.Matrice, Transformation.Vecteur)
            Entité.Vecteur = New Vecteur(c.X, c.Y, c.Z)
            Entité.Valider()
        Else
            ' Entité is ByRef, so the object returned by Monter replaces the caller's reference.
            Entité = Monter(Entité, Transformation.Matrice, Transformation.Vecteur)
        End If
    End Sub

    Private Sub DéplacementDéfini()
        ' Static keeps the last chosen index across calls, and the combo box reopens on it.
        Static Idep As Integer = 0
        Dim ÉditeurDeDéplacements As ListeDéplacements
        ÉditeurDeDéplacements = New ListeDéplacements
        Dim Dep As Déplacement
        For Each Dep In Déplacements
            ÉditeurDeDéplacements.ComboBox1.Items.Add(Dep.Nom)
        Next
        ÉditeurDeDéplacements.ComboBox1.SelectedIndex = Idep
        ÉditeurDeDéplacements.ShowDialog()
        Idep = ÉditeurDeDéplacements.ComboBox1.SelectedIndex
        ' SelectedIndex is 0-based while Collection.Item is 1-based, hence the + 1.
        Déplacement1 = Déplacements.Item(Idep + 1)
        AfficheInfoBulle("Sélectionner l'élément à déplacer" & Chr(13) & Déplacement1.Nom)
        Mode = "Déplacer"
        ÉditeurDeDéplacements.Dispose()
    End Sub
    Private Sub DéplacementSuite()
        Dim ÉditeurDeDéplacements As SuiteDéplacements
        ÉditeurDeDéplacements = New SuiteDéplacements
        Dim Dep As Déplacement
        For Each Dep In Déplacements
            ÉditeurDeDéplacements.ListBox1.Items.Add(Dep.Nom)
        Next
        ÉditeurDeDéplacements.ShowDialog()
        ÉditeurDeDéplacements.Dispose()
    End Sub

    ''' <summary>
    ''' Adds a transformation just defined to Déplacements and makes it the current one
    ''' (Déplacement1); the window goes on to "Déplacer", where each pick moves an element with it.
    ''' </summary>
    Private Sub NouveauDéplacement(ByVal Transformation As Déplacement)
        Déplacements.Add(Transformation)
        Déplacement1 = Transformation
        EntitésSélectionnées = New Collection
        Me.Refresh()
        Mode = "Déplacer"
        Me.ContextMenu = MenuEffacer
        If Copie = True Then
            AfficheInfoBulle("Sélectionner l'élément à déplacer" & Chr(13) & Déplacement1.Nom & " avec copie")
        Else
            AfficheInfoBulle("Sélectionner l'élément à déplacer" & Chr(13) & Déplacement1.Nom & " sans copie")
        End If
    End Sub

    ''' <summary>
    ''' Defines a translation by two points (PointageOK), the start then the end; the start waits in
    ''' Point2. Matrice identity, Vecteur = end − start.
    ''' </summary>
    Private Sub DéplacementTranslation(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        If Not Point2.Visible Then
            Point2 = Point1
            Voir(Point2)
            AfficheInfoBulle("TRANSLATION: sélectionner l'arrivée")
            Exit Sub
        End If
        Dim Translation As Déplacement
        ReDim Translation.Matrice(2, 2)
        Translation.Matrice(0, 0) = 1
        Translation.Matrice(1, 1) = 1
        Translation.Matrice(2, 2) = 1
        Translation.Vecteur = New Vecteur(Point2.Coor, Point1.Coor)
        Translation.Typ = "Translation"
        Translation.Nom = "Translation " & CStr(Déplacements.Count + 1)
        Point2 = New Point3D
        NouveauDéplacement(Translation)
    End Sub

    ''' <summary>
    ''' A rotation about a picked line, by an angle typed in EditeurAngle (opening on the last angle
    ''' used, Angle1). Cancel defines nothing.
    ''' </summary>
    Private Sub DéplacementRotation()
        Dim Axe As String = "Droite"
        Rep = Repère(Axe, Où, Près, Nothing, Dans)
        If Axe <> "Droite" Then Exit Sub
        Voir(Géométrie(Rep))
        Dim EA As New EditeurAngle
        EA.Aide("Rotation 3D")
        EA.Text = "ANGLE"
        EA.Nombre = Angle1
        If EA.ShowDialog <> DialogResult.OK Then
            EntitésSélectionnées = New Collection
            Me.Refresh()
            EA.Dispose()
            Exit Sub
        End If
        Angle1 = EA.Nombre
        EA.Dispose()
        Dim Rotation As New Déplacement(CType(Géométrie(Rep), Droite), Angle1)
        Rotation.Typ = "Rotation"
        Rotation.Nom = "Rotation " & Format(Angle1 * 180 / Math.PI, "0.##") & "°"
        NouveauDéplacement(Rotation)
    End Sub

    ''' <summary>
    ''' The symmetry about a picked plane, of unit normal n and equation n·P = D:
    ''' P' = P − 2(n·P − D)n, that is Matrice = I − 2nnᵀ and Vecteur = 2Dn.
    ''' </summary>
    Private Sub DéplacementSymétrie()
        Dim Miroir As String = "Plan"
        Rep = Repère(Miroir, Où, Près, Nothing, Dans)
        If Miroir <> "Plan" Then Exit Sub
        Dim Pln As Plan = CType(Géométrie(Rep), Plan)
        Dim N() As Double = {Pln.a, Pln.b, Pln.c}
        Dim Symétrie As Déplacement
        Dim I, J As Integer
        ReDim Symétrie.Matrice(2, 2)
        For I = 0 To 2
            For J = 0 To 2
                Symétrie.Matrice(I, J) = -2 * N(I) * N(J)
            Next
            Symétrie.Matrice(I, I) += 1
        Next
        Symétrie.Vecteur = New Vecteur(2 * Pln.D * N(0), 2 * Pln.D * N(1), 2 * Pln.D * N(2))
        Symétrie.Typ = "Symétrie"
        Symétrie.Nom = "Symétrie " & CStr(Déplacements.Count + 1)
        NouveauDéplacement(Symétrie)
    End Sub

    ''' <summary>
    ''' A swing: 3 points of departure P1, P2, P3 then 3 of arrival Q1, Q2, Q3, picked among the
    ''' points, ends and centres (kept in PointsBalancement). P1 goes to Q1, the direction P1P2 to
    ''' Q1Q2 and the plane P1P2P3 to Q1Q2Q3. With A and B the orthonormal frames (rows) of the two
    ''' triangles, a point's coordinates in A, (P − P1)·Aᵀ, are taken back from B:
    ''' Matrice = Aᵀ·B and Vecteur = Q1 − P1·Matrice. Aligned points define nothing.
    ''' </summary>
    Private Sub DéplacementBalancement()
        Dim Msg As String = "Point Origine Extrémité Centre"
        Rep = Repère(Msg, Où, Près, Nothing, Dans)
        If Msg = "Rien" Then Exit Sub
        PointsBalancement.Add(Où)
        Voir(New Point3D(Où))
        If PointsBalancement.Count < 6 Then
            If PointsBalancement.Count = 3 Then AfficheInfoBulle("BALANCEMENT: sélectionner les 3 points d'arrivée")
            Exit Sub
        End If
        Dim A(,) As Double = Repère3Points(PointsBalancement(1), PointsBalancement(2), PointsBalancement(3))
        Dim B(,) As Double = Repère3Points(PointsBalancement(4), PointsBalancement(5), PointsBalancement(6))
        Dim P1 As Coordonnées = PointsBalancement(1)
        Dim Q1 As Coordonnées = PointsBalancement(4)
        PointsBalancement = New Collection
        If A Is Nothing Or B Is Nothing Then
            EntitésSélectionnées = New Collection
            Me.Refresh()
            AfficheInfoBulle("BALANCEMENT: points alignés")
            Exit Sub
        End If
        Dim At(2, 2) As Double
        Dim I, J As Integer
        For I = 0 To 2
            For J = 0 To 2
                At(I, J) = A(J, I)
            Next
        Next
        Dim Balancement As Déplacement
        ProdMat(Balancement.Matrice, At, B)
        Dim P As Coordonnées = Déplace(P1, Balancement.Matrice)
        Balancement.Vecteur = New Vecteur(Q1.X - P.X, Q1.Y - P.Y, Q1.Z - P.Z)
        Balancement.Typ = "Balancement"
        Balancement.Nom = "Balancement " & CStr(Déplacements.Count + 1)
        NouveauDéplacement(Balancement)
    End Sub

    ''' <summary>
    ''' The orthonormal frame of a triangle, as the rows of a matrix: P1P2, then the perpendicular
    ''' to it in the plane towards P3, then the normal. Nothing when the points are aligned.
    ''' </summary>
    Private Function Repère3Points(ByVal P1 As Coordonnées, ByVal P2 As Coordonnées, ByVal P3 As Coordonnées) As Double(,)
        Dim E1 As New Vecteur(P1, P2)
        Dim E3 As Vecteur = ProdVect(E1, New Vecteur(P1, P3))
        If E1.Longueur = 0 Or E3.Longueur = 0 Then Return Nothing
        E1.Longueur = 1
        E3.Longueur = 1
        Dim E2 As Vecteur = ProdVect(E3, E1)
        Return New Double(2, 2) {{E1.X, E1.Y, E1.Z}, {E2.X, E2.Y, E2.Z}, {E3.X, E3.Y, E3.Z}}
    End Function

    ''' <summary>
    ''' A homothety: its centre C (PointageOK) and its ratio k (EditeurValeur): P' = k·P + (1 − k)·C.
    ''' Typ "Homothétie" makes Transformer scale a circle's radius by k. A ratio of 0, which no
    ''' inverse could undo, and Cancel define nothing.
    ''' </summary>
    Private Sub DéplacementHomothétie(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        If Not PointageOK(Vue, X, Y, Z) Then Exit Sub
        Voir(Point1)
        Dim EdValeur As New EditeurValeur
        Dim k As Double
        EdValeur.Aide("Homothétie 3D")
        EdValeur.Text = "RAPPORT"
        EdValeur.Nombre = 1
        If EdValeur.ShowDialog() = DialogResult.OK Then k = EdValeur.Nombre
        EdValeur.Dispose()
        If k = 0 Then
            EntitésSélectionnées = New Collection
            Me.Refresh()
            Exit Sub
        End If
        Dim Homothétie As Déplacement
        ReDim Homothétie.Matrice(2, 2)
        Homothétie.Matrice(0, 0) = k
        Homothétie.Matrice(1, 1) = k
        Homothétie.Matrice(2, 2) = k
        Homothétie.Vecteur = New Vecteur((1 - k) * Point1.X, (1 - k) * Point1.Y, (1 - k) * Point1.Z)
        Homothétie.Typ = "Homothétie"
        Homothétie.Nom = "Homothétie " & Format(k, "0.###")
        NouveauDéplacement(Homothétie)
    End Sub
    Private Sub EffaceRappel()
        Dim Position As Integer
        Dim Entité
        ' Position is the 1-based index of Entité. After a removal it is decremented so the next
        ' item, which shifts into that slot, gets the right index. For A, Rappel, B: 1, 2, then
        ' back to 1, then 2 for B.
        Position = 0
        For Each Entité In EntitésSélectionnées
            Position += 1
            If Entité.GetType.ToString = "Vallevo.ModuleGéométrie+Rappel" Then
                EntitésSélectionnées.Remove(Position)
                Position -= 1
            End If
        Next
    End Sub
    Private Sub MnuModifDroiteOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteOrigine.Click
        Mode = "Editer Origine Droite"
        AfficheInfoBulle("Sélectionner un point" & Chr(13) & "comme Origine de la droite")
        HelpProvider1.SetHelpKeyword(Me, "Modifier l' origine d' une droite")
    End Sub

    Private Sub MnuModifDroiteExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteExtrémité.Click
        Mode = "Editer Extrémité Droite"
        AfficheInfoBulle("Sélectionner un point" & Chr(13) & "comme Extrémité de la droite")
        HelpProvider1.SetHelpKeyword(Me, "Modifier l' extrémité d' une droite")
    End Sub

    Private Sub MnuModifDroiteSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteSens.Click
        Dim a As Coordonnées
        ' Swapping the two end points reverses the direction of the line.
        a = Droite1.Pt0
        Droite1.Pt0 = Droite1.Pt1
        Droite1.Pt1 = a
        RangerEdité(Droite1)
        EntitésSélectionnées = New Collection
        Voir(Droite1)
        AfficheInfoBulle("Inversion du sens")
        HelpProvider1.SetHelpKeyword(Me, "Inverser le sens d' une droite")
        Mode = "Editer Droite"
    End Sub

    Private Sub MnuModifDroiteLongueur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteLongueur.Click
        Dim ÉditeurDeLongueur As EditeurLongueur
        Dim Longueur, Long1 As Double
        ÉditeurDeLongueur = New EditeurLongueur
        ÉditeurDeLongueur.Text = "LONGUEUR"
        ' The dialog is shown again until a strictly positive length is entered. Cancel leaves the
        ' line unchanged.
        Do
            ÉditeurDeLongueur.Nombre = Droite1.Longueur
            If ÉditeurDeLongueur.ShowDialog = DialogResult.OK Then
                Longueur = ÉditeurDeLongueur.Nombre
            Else
                Longueur = 1
                Me.Refresh()
                ÉditeurDeLongueur.Dispose()
                Exit Sub
            End If
        Loop While Longueur <= 0

        ' The ends are reset to origin and extremity, with parameters 0 and 1, before Long1 is
        ' read.
        Droite1.Pt0 = Droite1.Origine.Coor
        Droite1.u0 = 0
        Droite1.Pt1 = Droite1.Extrémité.Coor
        Droite1.u1 = 1
        Long1 = Droite1.Longueur
        ' A zero-length segment has no direction, so Pt1 is left where it is.
        If Long1 > 0 Then
            ' Pt1 moves along the Pt0→Pt1 direction to the requested distance. For example, Pt0
            ' (0,0,0), Pt1 (3,4,0), Long1 5 and Longueur 10 give (6,8,0).
            Droite1.Pt1.X = Droite1.Pt0.X + Longueur * (Droite1.Pt1.X - Droite1.Pt0.X) / Long1
            Droite1.Pt1.Y = Droite1.Pt0.Y + Longueur * (Droite1.Pt1.Y - Droite1.Pt0.Y) / Long1
            Droite1.Pt1.Z = Droite1.Pt0.Z + Longueur * (Droite1.Pt1.Z - Droite1.Pt0.Z) / Long1
        End If
        RangerEdité(Droite1)

        EntitésSélectionnées = New Collection
        Voir(Droite1)
        AfficheInfoBulle("Longueur de la droite")
        HelpProvider1.SetHelpKeyword(Me, "Modifier la longueur d' un segment de droite")
        Mode = "Editer Droite"
        ÉditeurDeLongueur.Dispose()
    End Sub

    Private Sub Perspective(ByVal Plan As Plan)
        Dim i, j As Byte
        For i = 0 To 2
            For j = 0 To 2
                ' The matrix is copied transposed: row i of the view receives column i of the
                ' plan.
                VueP.Matrice(i, j) = Plan.Matrice(j, i)
            Next
        Next
        VueP.Profondeur = Plan.D
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The VUE button's menu (MenuVue): the next clicks pick planes, each shown face-on in the
    ''' perspective view (Perspective).
    ''' </summary>
    Private Sub MnuVuePerspective_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuVuePerspective.Click
        Mode = "Perspective"
        AfficheInfoBulle("PERSPECTIVE:" & Chr(13) & "Sélectionner un plan à voir de face")
        HelpProvider1.SetHelpKeyword(Me, "Perspective")
    End Sub

    Private Sub PerspectivePlan()
        Dim Msg As String = "Plan"
        Rep = Repère(Msg, Où, Près, Nothing, Dans)
        If Msg = "Plan" Then Perspective(CType(Géométrie(Rep), Plan))
    End Sub

    Private Sub MenuModifCourbeMiCôSurf_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuModifCourbeMiCôSurf.Popup
        RepèreDansCourbeLt(CourbeLT1)
        ' TypEdit 2 means a point of the curve was located, so only then is replacing it offered.
        If TypEdit = 2 Then
            MnuModifCourbeMiCôSurfPoint.Visible = True
            MnuModifCourbeMiCôSurfPoint.Text = "Remplacer le point N°" & IdEdit
        Else
            MnuModifCourbeMiCôSurfPoint.Visible = False
        End If
        AfficheInfoBulle("Modifier la courbe MiCôSurf")
        HelpProvider1.SetHelpKeyword(Me, "Editer courbe MiCôsurf")
    End Sub


End Class
