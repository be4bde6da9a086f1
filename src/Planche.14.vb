#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports Vallevo.ModuleGéométrie

#End Region


Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region " Créer, modifier, supprimer une entité géométrique 1 "


#Region "  Point 2D "

#End Region

#Region " Droite 2D "
    ''' <summary>
    ''' Asks for a new length and moves only the end point along the current direction, so the
    ''' origin stays fixed.
    ''' </summary>
    Private Sub MnuModifDroiteLongueur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteLongueur.Click
        Dim DiagEdit As New EditeurLongueur
        DiagEdit.Text = "LONGUEUR"
        DiagEdit.Aide("Longeur (modifier une droite en 2D)")
        Dim Longueur1, Longueur2 As Double
        ' Repeats until a positive length is entered; Cancel leaves the line unchanged and exits.
        Do
            DiagEdit.Nombre = Droite1.Longueur
            If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Longueur2 = DiagEdit.Nombre
            Else
                Longueur2 = 1
                Me.Refresh()
                Exit Sub
            End If
        Loop Until Longueur2 > 0
        ' The parameters are reset to span the whole segment, from u 0 at the origin to u 1 at the
        ' end, before the length is read and scaled.
        Droite1.Pt0 = Droite1.Origine.Coor
        Droite1.u0 = 0
        Droite1.Pt1 = Droite1.Extrémité.Coor
        Droite1.u1 = 1
        Longueur1 = Droite1.Longueur
        ' With a zero length the direction is undefined, so the end point is left where it is.
        If Longueur1 > 0 Then
            ' Example: Pt0 (0,0,0), Pt1 (3,4,0), Longueur1 5, Longueur2 10 gives Pt1 (6,8,0).
            Droite1.Pt1.X = Droite1.Pt0.X + Longueur2 * (Droite1.Pt1.X - Droite1.Pt0.X) / Longueur1
            Droite1.Pt1.Y = Droite1.Pt0.Y + Longueur2 * (Droite1.Pt1.Y - Droite1.Pt0.Y) / Longueur1
            Droite1.Pt1.Z = Droite1.Pt0.Z + Longueur2 * (Droite1.Pt1.Z - Droite1.Pt0.Z) / Longueur1
        End If
        ' Clears the selection before the edited entity is shown.
        EntitésSélectionnées = New Collection
        Voir(Droite1)
        DiagEdit.Dispose()
    End Sub

    Private Sub MnuModifDroiteSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteSens.Click
        ' Swapping the two end points reverses the direction but keeps the same segment.
        Dim Pt As Coordonnées = Droite1.Pt0
        Droite1.Pt0 = Droite1.Pt1
        Droite1.Pt1 = Pt
        EntitésSélectionnées = New Collection
        Voir(Droite1)
    End Sub

    Private Sub MnuModifDroiteOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteOrigine.Click
        Mode = "Editer Origine Droite"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "comme Origine de la droite")
        Me.HelpProvider1.SetHelpKeyword(Me, "Origine (modifier une droite en 2D)")
    End Sub

    Private Sub MnuModifDroiteExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifDroiteExtrémité.Click
        Mode = "Editer Extrémité Droite"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "comme Extrémité de la droite")
        Me.HelpProvider1.SetHelpKeyword(Me, "Extrémité (modifier une droite en 2D)")
    End Sub
#End Region

#Region " Cercle 2D "

    Private Sub MnuModifCercleCentre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleCentre.Click
        Mode = "Editer centre"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "comme nouveau centre")
        Me.HelpProvider1.SetHelpKeyword(Me, "Centre (modifier un cercle en 2D)")
    End Sub

    Private Sub MnuMidifCercleRayon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMidifCercleRayon.Click
        AfficheInfoBulle("Modifier le rayon d' un cercle")
        Me.HelpProvider1.SetHelpKeyword(Me, "Rayon (modifier un cercle en 2D)")
        Dim DiagEdit As New EditeurLongueur
        DiagEdit.Text = "RAYON"
        DiagEdit.Aide(Me.HelpProvider1.GetHelpKeyword(Me))
        DiagEdit.Nombre = Cercle1.Rayon
        Dim Valeur As Double
        If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Valeur = DiagEdit.Nombre
            ' A zero or negative radius is ignored and the circle stays as it was.
            If Valeur > 0 Then
                Cercle1.Rayon = Valeur
                Cercle1.Valider(36)

                EntitésSélectionnées = New Collection
                Voir(Cercle1)
            End If
        End If
        DiagEdit.Dispose()
    End Sub

    Private Sub MnuModifCercleOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleOrigine.Click
        Mode = "Editer Origine Cercle"
        AfficheInfoBulle("Définir un point" & vbCr & "comme Origine du cercle")
        Me.HelpProvider1.SetHelpKeyword(Me, "Origine (modifier un cercle en 2D)")
    End Sub

    Private Sub EditerOrigineCercle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' If no point is defined, the mode and the circle stay unchanged.
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Cercle1.Alpha0 = Cercle1.Angle(New Coordonnées(X, Y, Z))
        Cercle1.Valider(36)
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
        ' Returns to the general circle editing mode, whose name is also used as the help keyword.
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    Private Sub MnuModifCercleExtrémité_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleExtrémité.Click
        Mode = "Editer Extrémité Cercle"
        AfficheInfoBulle("Définir un point" & vbCr & "comme Extrémité du cercle")
        Me.HelpProvider1.SetHelpKeyword(Me, "Extrémité (modifier un cercle en 2D)")
    End Sub

    Private Sub EditerExtrémitéCercle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Cercle1.Alpha1 = Cercle1.Angle(New Coordonnées(X, Y, Z))
        Cercle1.Valider(36)
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
        Mode = "Editer Cercle"
        AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & vbCr & "Shift = valeurs numériques")
        Me.HelpProvider1.SetHelpKeyword(Me, Mode)
    End Sub

    Private Sub MnuModifCercleSens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleSens.Click
        ' Swapping the start and end angles reverses the direction over the same arc.
        Dim Alpha As Double = Cercle1.Alpha0
        Cercle1.Alpha0 = Cercle1.Alpha1
        Cercle1.Alpha1 = Alpha
        Cercle1.Valider(36)
        Me.HelpProvider1.SetHelpKeyword(Me, "Inverser le sens (cercle 2D)")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

    Private Sub MnuModifCercleFermé_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleFermé.Click
        ' A full turn from 0 to 2π closes the circle, whatever the previous angles were.
        Cercle1.Alpha0 = 0
        Cercle1.Alpha1 = 2 * Math.PI
        Cercle1.Valider(36)
        Me.HelpProvider1.SetHelpKeyword(Me, "Fermer (modifier un cercle en 2D)")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

    Private Sub MnuModifCercleComplément_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifCercleComplément.Click
        ' Sens keeps the direction of travel, so the new arc runs on from the old end back to the
        ' old start.
        Dim Sens As Integer = Math.Sign(Cercle1.Alpha1 - Cercle1.Alpha0)
        Dim Alpha As Double = Cercle1.Alpha0
        Cercle1.Alpha0 = Cercle1.Alpha1
        ' Example: Alpha0 0 and Alpha1 π/2 give Sens 1, a new Alpha0 of π/2 and a new Alpha1 of
        ' 2π, which is the remaining 3π/2. With equal angles Sens is 0 and nothing changes.
        Cercle1.Alpha1 = Alpha + 2 * Math.PI * Sens
        Cercle1.Valider(36)
        Me.HelpProvider1.SetHelpKeyword(Me, "Complément (modifier un cercle en 2D)")
        EntitésSélectionnées = New Collection
        Voir(Cercle1)
    End Sub

#End Region

#Region "  Courbe JaltaRio "

    'EditerCourbeJaltaRio  "Editer une courbe MiCôSystème en 2D"
    Private Sub EditerCourbeJaltaRio()
        Me.HelpProvider1.SetHelpKeyword(Me, "Editer une courbe MiCôSystème en 2D")
        ' Sets TypEdit and IdEdit: 0 is an outgoing tangent, 1 an incoming tangent and 2 a point
        ' of the locus.
        RepèreDansCourbeLt(CourbeLT1)
        If Shift Then
            Dim DiagEdit As New EditeurHV
            ' Reset at once so that only this edit uses the numeric dialog.
            Shift = False
            Dim PtEd As Coordonnées
            Select Case TypEdit
                Case 0
                    PtEd = Déplace(CourbeLT1.Tangentes0(IdEdit), Dessin1.Matrice, Nothing)
                    DiagEdit.Aide("Modifier les tangentes d' une courbe en 2D")
                    DiagEdit.Text = "Tangente --> N°" & IdEdit
                    DiagEdit.PositionHorizontale = PtEd.X
                    DiagEdit.PositionVerticale = PtEd.Y
                    DiagEdit.Echelle = Dessin1.EchDessin
                    DiagEdit.Matrice = Dessin1.Matrice
                    ' A tangent is a direction, not a position, so it is edited at depth 0 rather
                    ' than at the drawing depth.
                    DiagEdit.Profondeur = 0
                    If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PtEd = New Coordonnées(DiagEdit.PositionHorizontale, DiagEdit.PositionVerticale, 0)
                        PtEd = ModuleGéométrie.Replace(PtEd, Dessin1.Matrice, Nothing)
                        ' The Collection is 1-based and its items can't be reassigned, so the
                        ' entry is removed and a new one is added before index IdEdit.
                        CourbeLT1.Tangentes0.Remove(IdEdit)
                        CourbeLT1.Tangentes0.Add(New Coordonnées(PtEd.X, PtEd.Y, PtEd.Z), , IdEdit)
                        Dim R1, R2 As Double
                        ' The first tangent has no previous segment. Otherwise the previous
                        ' segment's incoming tangent gets the new direction but keeps its own
                        ' length.
                        If IdEdit - 1 > 0 Then
                            R1 = Math.Sqrt(CourbeLT1.Tangentes0.Item(IdEdit).X ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit).Y ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit).Z ^ 2)
                            R2 = Math.Sqrt(CourbeLT1.Tangentes1.Item(IdEdit - 1).X ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit - 1).Y ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit - 1).Z ^ 2)
                            ' Example: a new tangent (3,4,0) has R1 5; a neighbour of length 10
                            ' becomes (6,8,0).
                            PtEd.X = CourbeLT1.Tangentes0.Item(IdEdit).X * R2 / R1
                            PtEd.Y = CourbeLT1.Tangentes0.Item(IdEdit).Y * R2 / R1
                            PtEd.Z = CourbeLT1.Tangentes0.Item(IdEdit).Z * R2 / R1
                            CourbeLT1.Tangentes1.Remove(IdEdit - 1)
                            CourbeLT1.Tangentes1.Add(PtEd, , IdEdit - 1)
                        End If
                        CourbeLT1.Valider()
                        ' The curve is put back into Géométrie at its own index Iédit, so the
                        ' drawing order stays the same.
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
                Case 1
                    PtEd = Déplace(CourbeLT1.Tangentes1(IdEdit), Dessin1.Matrice, Nothing)
                    DiagEdit.Aide("Modifier les tangentes d' une courbe en 2D")
                    DiagEdit.Text = "Tangente <-- N°" & IdEdit
                    DiagEdit.PositionHorizontale = PtEd.X
                    DiagEdit.PositionVerticale = PtEd.Y
                    DiagEdit.Echelle = Dessin1.EchDessin
                    DiagEdit.Matrice = Dessin1.Matrice
                    DiagEdit.Profondeur = 0
                    If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PtEd = New Coordonnées(DiagEdit.PositionHorizontale, DiagEdit.PositionVerticale, 0)
                        PtEd = ModuleGéométrie.Replace(PtEd, Dessin1.Matrice, Nothing)
                        CourbeLT1.Tangentes1.Remove(IdEdit)
                        CourbeLT1.Tangentes1.Add(New Coordonnées(PtEd.X, PtEd.Y, PtEd.Z), , IdEdit)
                        Dim R1, R2 As Double
                        ' The last incoming tangent has no next segment. Otherwise the next
                        ' segment's outgoing tangent takes the new direction with its own length.
                        If IdEdit + 1 <= CourbeLT1.Tangentes1.Count Then
                            R1 = Math.Sqrt(CourbeLT1.Tangentes1.Item(IdEdit).X ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit).Y ^ 2 + CourbeLT1.Tangentes1.Item(IdEdit).Z ^ 2)
                            R2 = Math.Sqrt(CourbeLT1.Tangentes0.Item(IdEdit + 1).X ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit + 1).Y ^ 2 + CourbeLT1.Tangentes0.Item(IdEdit + 1).Z ^ 2)
                            PtEd.X = CourbeLT1.Tangentes1.Item(IdEdit).X * R2 / R1
                            PtEd.Y = CourbeLT1.Tangentes1.Item(IdEdit).Y * R2 / R1
                            PtEd.Z = CourbeLT1.Tangentes1.Item(IdEdit).Z * R2 / R1
                            CourbeLT1.Tangentes0.Remove(IdEdit + 1)
                            CourbeLT1.Tangentes0.Add(PtEd, , IdEdit + 1)
                        End If
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
                Case 2
                    PtEd = Déplace(CourbeLT1.Lieu(IdEdit), Dessin1.Matrice, Nothing)
                    DiagEdit.Aide("Modifier un point du lieu sur une courbe en 2D")
                    DiagEdit.Text = "Point N°" & IdEdit
                    DiagEdit.PositionHorizontale = PtEd.X
                    DiagEdit.PositionVerticale = PtEd.Y
                    DiagEdit.Echelle = Dessin1.EchDessin
                    DiagEdit.Matrice = Dessin1.Matrice
                    ' Unlike a tangent, a point of the locus uses the depth of the drawing.
                    DiagEdit.Profondeur = Dessin1.Profondeur
                    If DiagEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PtEd = New Coordonnées(DiagEdit.PositionHorizontale, DiagEdit.PositionVerticale, Dessin1.Profondeur)
                        PtEd = ModuleGéométrie.Replace(PtEd, Dessin1.Matrice, Nothing)
                        CourbeLT1.Lieu.Remove(IdEdit)
                        CourbeLT1.Lieu.Add(New Coordonnées(PtEd.X, PtEd.Y, PtEd.Z), , IdEdit)
                        CourbeLT1.Valider()
                        Géométrie.Remove(Iédit)
                        Géométrie.Add(CourbeLT1, , Iédit)
                        Me.Refresh()
                        PetitPoucet()
                        Voir(CourbeLT1)
                    End If
            End Select
            DiagEdit.Dispose()
        Else
            ' Without Shift the edit is done with the mouse, starting from this mode.
            Mode = "Editer Courbe LT Down"
        End If
    End Sub

    Private Sub MenuModifCourbeJaltaRio_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModifCourbeJaltaRio.Popup
        RepèreDansCourbeLt(CourbeLT1)
        ' Only a point of the locus can be replaced, so the menu item is hidden for tangents.
        If TypEdit = 2 Then
            Me.MnuModifMiCôChanger.Visible = True
            Me.MnuModifMiCôChanger.Text = "Remplacer le point N°" & IdEdit
        Else
            Me.MnuModifMiCôChanger.Visible = False
        End If
        AfficheInfoBulle("Modifier la courbe MiCôSystème")
        Me.HelpProvider1.SetHelpKeyword(Me, "Editer une courbe MiCôSystème en 2D")
    End Sub
    Private Sub MnuModifMiCôChanger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifMiCôChanger.Click
        Mode = "Remplacer Point Courbe JaltaRio"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "Pour remplacer le point N°" & IdEdit)
        Me.HelpProvider1.SetHelpKeyword(Me, "Modifier un point du lieu sur une courbe en 2D")

    End Sub

    Private Sub MnuModifMiCôInverser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifMiCôInverser.Click
        Dim Pt1, Pt0 As Coordonnées
        Dim CLieu, CTg0, CTg1 As New Collection
        Dim I As Integer
        For I = 1 To CourbeLT1.Lieu.Count
            CLieu.Add(CourbeLT1.Lieu(CourbeLT1.Lieu.Count + 1 - I))
        Next
        For I = 1 To CourbeLT1.Tangentes0.Count
            Pt0 = CourbeLT1.Tangentes0.Item(CourbeLT1.Tangentes0.Count + 1 - I)
            CTg1.Add(New Coordonnées(-Pt0.X, -Pt0.Y, -Pt0.Z))
            Pt1 = CourbeLT1.Tangentes1.Item(CourbeLT1.Tangentes1.Count + 1 - I)
            CTg0.Add(New Coordonnées(-Pt1.X, -Pt1.Y, -Pt1.Z))
        Next
        ' The new collections replace the old ones only after all items are read, so the loops
        ' never read a list that is being changed.
        CourbeLT1.Lieu = CLieu
        CourbeLT1.Tangentes0 = CTg0
        CourbeLT1.Tangentes1 = CTg1
        CourbeLT1.Valider()
        EntitésSélectionnées = New Collection
        Voir(CourbeLT1)
        AfficheInfoBulle("Inverser le sens de la courbe")
        Me.HelpProvider1.SetHelpKeyword(Me, "Inverser le sens d' une courbe MiCôSystème en 2D")
    End Sub

#End Region

#Region " Courbe Bézier "

    Private Sub MenuModifCourbeBézier_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModifCourbeBézier.Popup
        ' Sets IdEdit to the point under the cursor, so the menu text names that point.
        RepèreDansBézier(Bézier1)
        MnuModifBézierRemplacer.Text = "Remplacer le point N°" & IdEdit
        AfficheInfoBulle("Modifier la courbe de Bézier")

    End Sub

    Private Sub MnuModifBézierRemplacer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuModifBézierRemplacer.Click
        Mode = "Remplacer Point Courbe Bézier"
        AfficheInfoBulle("Sélectionner un point" & vbCr & "Pour remplacer le point N°" & IdEdit)
        Me.HelpProvider1.SetHelpKeyword(Me, "Modifier un point du réseau sur une courbe de Bézier (2D)")
    End Sub
#End Region

#End Region

End Class
