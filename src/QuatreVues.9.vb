Imports System.Math
Imports Vallevo.ModuleGéométrie
Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

    Dim Iédit As Integer

    Private Sub EditerCourbeCôme()
        RepèreDansCourbeLt(CourbeLT1)
        If Shift Then
            Dim ÉditeurDePoint As EditeurPoint
            ÉditeurDePoint = New EditeurPoint
            Shift = False
            Dim Longueur1, Longueur0 As Double
            Dim Tangente As Coordonnées
            Dim Idep As Short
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
                            ' If the edited tangent has zero length, Longueur1 is 0 and these
                            ' Double divisions give NaN or infinity without raising an exception.
                            Tangente.X = CourbeLT1.Tangentes0(IdEdit).X * Longueur0 / Longueur1
                            Tangente.Y = CourbeLT1.Tangentes0(IdEdit).Y * Longueur0 / Longueur1
                            Tangente.Z = CourbeLT1.Tangentes0(IdEdit).Z * Longueur0 / Longueur1
                            CourbeLT1.Tangentes1.Remove(IdEdit - 1)
                            CourbeLT1.Tangentes1.Add(Tangente, , IdEdit - 1)
                        End If
                        ' The curve is validated after every collection change and before it is
                        ' stored back at Iédit in Géométrie.
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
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
                            Tangente.X = CourbeLT1.Tangentes1(IdEdit).X * Longueur1 / Longueur0
                            Tangente.Y = CourbeLT1.Tangentes1(IdEdit).Y * Longueur1 / Longueur0
                            Tangente.Z = CourbeLT1.Tangentes1(IdEdit).Z * Longueur1 / Longueur0
                            CourbeLT1.Tangentes0.Remove(IdEdit + 1)
                            CourbeLT1.Tangentes0.Add(Tangente, , IdEdit + 1)
                        End If
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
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
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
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
                Géométrie.Remove(Iédit)
                Géométrie.Add(Bézier1, , Iédit)
                Me.Refresh()
                PetitPoucet()
                Voir(Bézier1)
            End If
            ÉditeurDePoint.Dispose()
        Else
            Mode = "Editer Bézier Down"
        End If
    End Sub
    Private Sub Déplacer()
        Dim g As Object
        ' A local copy is passed, so nothing Repère does to this argument reaches the Entités
        ' field.
        Dim TypeEntité As String = Entités
        Rep = Repère(TypeEntité, Où, Près, , Dans)
        If TypeEntité <> "Rien" Then
            g = Géométrie(Rep)
            Transformer(g, Déplacement1)
            ' With Copie the transformed entity is appended at the end and position Rep is left as
            ' is. Otherwise it replaces the item at Rep.
            If Copie Then
                Géométrie.Add(g)
            Else
                Géométrie.Remove(Rep)
                Géométrie.Add(g, , Rep)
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
    Private Sub EffaceRappel()
        Dim Idep As Integer
        Dim z
        ' Idep tracks the 1-based position of z. After a removal it is decremented so the next
        ' item, which shifts into that slot, gets the right index. For A, Rappel, B: 1, 2, then
        ' back to 1, then 2 for B.
        Idep = 0
        For Each z In EntitésSélectionnées
            Idep += 1
            If z.GetType.ToString = "Vallevo.ModuleGéométrie+Rappel" Then
                EntitésSélectionnées.Remove(Idep)
                Idep -= 1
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
