' Lets the user move a control point of a Bézier curve, reverse the order of its points, copy
' drawing elements to another project through the clipboard, and collect the elements of a contour
' to hatch. The curve edits work on the shared fields Bézier1, IdEdit and Iédit, which must
' already name the curve, the point and the curve's slot in Géométrie. Each call of Copier or
' Contourer finds one element with Repère among those whose indexes are not yet in Sauf. It takes
' that element alone, or every element sharing its figure link, and adds their indexes to Sauf so
' the next pick skips them. Copies travel through the Windows clipboard under the "CopieAcoller"
' format.
Imports System.Drawing.Drawing2D


Partial Public Class Planche
#Region " Code généré par le Concepteur Windows Form "

    Inherits System.Windows.Forms.Form

#End Region


#Region " Déclarations "
    '---------------------------------------------------------------
    'Indicateur SHIFT
    '---------------------------------------------------------------
    '---------------------------------------------------------------
#End Region

#Region " Editer modifier un point sur une courbe de Bézier "
    '===========================================================
    Private Sub EditerCourbeBézier()
        '
        Dim e As EditeurHV
        Dim Ptrepèr, Point As ModuleGéométrie.Coordonnées
        '
        If Bézier1.Réseau.Count < 2 Then Exit Sub
        RepèreDansBézier(Bézier1)
        ' With Shift set, the point is changed through a dialog of numeric values; otherwise only
        ' Mode changes, to "Editer Bézier Down", and the edit goes on from that mode.
        If Shift Then
            ' Shift is cleared first, so the next call takes the Mode path unless Shift is set
            ' again.
            Shift = False
            AfficheInfoBulle("Sélectionner un point" & vbCr & _
                             "Pour remplacer le point N°" & IdEdit)
            HelpProvider1.SetHelpKeyword(Me, "Modifier un point du réseau sur une courbe de Bézier (2D)")

            e = New EditeurHV
            Ptrepèr = Bézier1.Réseau.Item(IdEdit)
            ' Déplace with Dessin1.Matrice turns the stored point into the horizontal and vertical
            ' values the dialog shows; Replace with the same matrix later turns the typed values
            ' back.
            Ptrepèr = ModuleGéométrie.Déplace(Ptrepèr, Dessin1.Matrice, Nothing)
            e.Aide("Modifier un point du réseau sur une courbe de Bézier (2D)")
            e.Text = "Point N°" & IdEdit
            e.PositionHorizontale = Ptrepèr.X
            e.PositionVerticale = Ptrepèr.Y
            e.Echelle = Dessin1.EchDessin
            e.Matrice = Dessin1.Matrice
            e.Profondeur = Dessin1.Profondeur
            If e.ShowDialog() = DialogResult.OK Then
                ' The third coordinate is the drawing's current Profondeur, not the depth of the
                ' old point.
                Point = New ModuleGéométrie.Coordonnées(e.PositionHorizontale, e.PositionVerticale, Dessin1.Profondeur)
                Point = ModuleGéométrie.Replace(Point, Dessin1.Matrice, Nothing)
                ' Removing, then adding before IdEdit, puts the new point at the old position,
                ' provided IdEdit was not the last index.
                Bézier1.Réseau.Remove(IdEdit)
                Bézier1.Réseau.Add(Point, , IdEdit)
                Bézier1.Valider()
                ' The curve's entry in Géométrie is removed and added again before Iédit, so it
                ' keeps its slot.
                Géométrie.Remove(Iédit)
                Géométrie.Add(Bézier1, , Iédit)
                PetitPoucet()
                Voir(Bézier1)
            End If
            ' The dialog is disposed whether it was accepted or cancelled.
            e.Dispose()
        Else
            Mode = "Editer Bézier Down"
        End If
    End Sub

    ''' <summary>
    ''' Replaces the control point N° IdEdit of the edited curve's Réseau (the one
    ''' MenuModifCourbeBézier named) by a new point (Defpoint). Stored at Iédit, then back to
    ''' "Editer Courbe Bézier".
    ''' </summary>
    Private Sub RemplacerPointCourbeBézier(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
        ' If Defpoint returns False, the curve is left unchanged.
        If Not (Defpoint(X, Y, Z, H, V)) Then Exit Sub
        Bézier1.Réseau.Remove(IdEdit)
        ' After the removal, the last index is past Count, so the point is appended. With 4 points
        ' and IdEdit = 4, Count falls to 3 and 4 > 3, so the new point becomes the 4th. With
        ' IdEdit = 2, it is inserted before the new 2nd item and is back at position 2.
        If IdEdit > Bézier1.Réseau.Count Then Bézier1.Réseau.Add(New ModuleGéométrie.Coordonnées(X, Y, Z)) Else Bézier1.Réseau.Add(New ModuleGéométrie.Coordonnées(X, Y, Z), , IdEdit)
        Bézier1.Valider()
        RangerEdité(Bézier1)
        ' The selection is emptied, so no element stays picked after the edit.
        EntitésSélectionnées = New Collection
        Voir(Bézier1)
        ' Mode goes back to "Editer Courbe Bézier", so the next point can be edited.
        Mode = "Editer Courbe Bézier"
        AfficheInfoBulle("Modifier la courbe de Bézier" & vbCr & "Shift = valeurs numériques")
        HelpProvider1.SetHelpKeyword(Me, "Modifier un point du réseau sur une courbe de Bézier (2D)")
    End Sub
#End Region

#Region " Inverser le sens d'une courbe de Bézier "
    '------------------------------------------------
    Private Sub MnuModifBézierSens_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModifBézierSens.Click
        '
        Dim Inversé As New Collection
        Dim I As Integer
        '
        For I = 1 To Bézier1.Réseau.Count
            ' The Collection is 1-based and is read from its end. With 3 points, I = 1, 2, 3 takes
            ' items 3, 2, 1. The items are added to the new Collection without keys.
            Inversé.Add(Bézier1.Réseau(Bézier1.Réseau.Count + 1 - I))
        Next I
        ' The whole Réseau is replaced, and Valider runs on the reversed order.
        Bézier1.Réseau = Inversé
        Bézier1.Valider()
        RangerEdité(Bézier1)
        EntitésSélectionnées = New Collection
        Voir(Bézier1)
        AfficheInfoBulle("Inverser le sens de la courbe")
        HelpProvider1.SetHelpKeyword(Me, "Inverser le sens d' une courbe de Bézier (2D)")
    End Sub
#End Region

#Region " Copier coller entre deux projets "
    '---------------------------------------------
    Private Sub MnuCopier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCopier.Click
        ' Initialiser les menus
        MenuInitialise()
        ' Entités is the type filter that Copier passes to Repère for each pick.
        Entités = "Point Droite Cercle Courbe de Bézier Courbe MiCô "
        Mode = "Copier"
        AfficheInfoBulle("Sélectionner un élément géométrique " & vbCr _
                        & "à copier dans un autre projet")
        HelpProvider1.SetHelpKeyword(Me, "Copier")
        Me.ContextMenu = MenuSélectionner
        ' A new container and an empty clipboard make each copy session start with nothing copied.
        ElémentsCopiés = New CopieAcoller
        My.Computer.Clipboard.Clear()
        EntitésSélectionnées = New Collection
    End Sub
    '-------------------------------------------
    Private Sub Copier()
        '
        Dim G As Object, I As Integer, NbGeom As Integer, S As String
        Dim Quoi As String
        '
        Quoi = Entités
        ' Quoi is tested after Repère, and a result of "Rien" ends the pick with nothing copied.
        Rep = ModuleGéométrie.Repère(Quoi, Où, Près, Sauf, Dans)
        If Quoi = "Rien" Then Exit Sub
        '
        G = Géométrie.Item(Rep)
        FigureCourante = LienFigure(G)
        ' A positive link means the element belongs to a figure, so every element carrying the
        ' same Lien is copied with it.
        If FigureCourante > 0 Then
            With Géométrie
                NbGeom = .Count
                For I = 1 To NbGeom
                    G = .Item(I)
                    S = G.GetType.ToString()
                    ' The cases match on the full name of the nested type, so renaming the
                    ' namespace or the classes stops them from matching.
                    Select Case S
                        Case "Vallevo.ModuleGéométrie+Point3D"
                            Point1 = G
                            If Point1.Lien = FigureCourante Then
                                Voir(G)
                                ElémentsCopiés.Sélectionné = G
                                ' Sauf gets the index so that Repère skips this element on later
                                ' picks.
                                Sauf.Add(I)
                            End If
                            Point1 = Nothing
                        Case "Vallevo.ModuleGéométrie+Droite"
                            Droite1 = .Item(I)
                            If Droite1.Lien = FigureCourante Then
                                Voir(G)
                                ElémentsCopiés.Sélectionné = G
                                Sauf.Add(I)
                            End If
                            Droite1 = Nothing
                        Case "Vallevo.ModuleGéométrie+Cercle"
                            Cercle1 = .Item(I)
                            If Cercle1.Lien = FigureCourante Then
                                Voir(G)
                                ElémentsCopiés.Sélectionné = G
                                Sauf.Add(I)
                            End If
                            Cercle1 = Nothing
                        Case "Vallevo.ModuleGéométrie+Bézier"
                            Bézier1 = .Item(I)
                            If Bézier1.Lien = FigureCourante Then
                                Voir(G)
                                ElémentsCopiés.Sélectionné = G
                                Sauf.Add(I)
                            End If
                            ' Bézier1 is the same field the curve edits use, so after a curve is
                            ' met here it is left as Nothing.
                            Bézier1 = Nothing
                        Case "Vallevo.ModuleGéométrie+CourbeLT"
                            CourbeLT1 = .Item(I)
                            If CourbeLT1.Lien = FigureCourante Then
                                Voir(G)
                                ElémentsCopiés.Sélectionné = G
                                Sauf.Add(I)
                            End If
                            CourbeLT1 = Nothing
                    End Select
                Next I
            End With
        Else
            ' An element without a figure link is copied alone.
            Voir(Géométrie.Item(Rep))
            ElémentsCopiés.Sélectionné = Géométrie.Item(Rep)
            Sauf.Add(Rep)
        End If
        ' After every pick, the whole growing container is put on the clipboard again.
        My.Computer.Clipboard.SetData("CopieAcoller", ElémentsCopiés)
    End Sub
    '-------------------------------------------
    Private Sub MnuColler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuColler.Click
        '
        Dim Collés As CopieAcoller, I As Integer
        '
        HelpProvider1.SetHelpKeyword(Me, "Coller")
        AfficheInfoBulle("")
        If My.Computer.Clipboard.ContainsData("CopieAcoller") Then
            Collés = My.Computer.Clipboard.GetData("CopieAcoller")
            ' Elements are pasted only into another project than the one they were copied from.
            If Collés.Créateur <> Fmère.Racine Then
                ' The container is read from 1 to Taille, and its items are appended at the end of
                ' Géométrie.
                For I = 1 To Collés.Taille
                    Géométrie.Add(Collés.Item(I))
                Next I
                PetitPoucet()
                ' The clipboard is emptied, so a copy is pasted once.
                My.Computer.Clipboard.Clear()
            Else
                ' Pasting into the project the elements came from is refused, and the clipboard is
                ' kept.
                MsgBox("Les éléments géométriques copiés ne peuvent être collés dans ce projet" & vbCr _
                       & "car le nom du projet source est identique au nom du projet cible ", MsgBoxStyle.Information, "Collage refusé")
            End If
        Else
            MsgBox("Il n'y a pas d'élément géométrique copié", MsgBoxStyle.Information, "Coller")
        End If
        ' The form is repainted after every outcome, refusal included.
        Me.Refresh()
    End Sub
    '------------------------------------------------------------------
    Private Sub Planche_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The container exists from load, so it is never Nothing before the Copier menu is first
        ' used.
        ElémentsCopiés = New CopieAcoller
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        ' With the KeywordIndex navigator, each SetHelpKeyword call in this class opens its topic
        ' through the keyword index of the help file.
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
    End Sub
#End Region

#Region " Hachures "
    '------------------
    Private Sub MnuHachures_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuHachures.Click
        '
        Mode = "Hachures"
        HelpProvider1.SetHelpKeyword(Me, "Hachures")
        AfficheInfoBulle("Création de hachures:" & vbCr & _
                         "Sélectionner les éléments" & vbCr & _
                         "du contour à hachurer")
    End Sub
    '-----------------------
    Private Sub Contourer()
        '
        Dim G As Object, I As Integer, NbGeom As Integer, S As String
        Dim Quoi As String
        '
        Quoi = "Droite Cercle Courbe de Bézier Courbe MiCô"
        Rep = ModuleGéométrie.Repère(Quoi, Où, Près, Sauf, Dans)
        If Quoi = "Rien" Then Exit Sub
        '
        G = Géométrie.Item(Rep)
        ' As in Copier, an element linked to a figure brings every element of that figure into
        ' Contour.
        FigureCourante = LienFigure(G)
        If FigureCourante > 0 Then
            With Géométrie
                NbGeom = .Count
                For I = 1 To NbGeom
                    G = .Item(I)
                    S = G.GetType.ToString()
                    ' There is no Point case, so a figure's points are never added to the contour.
                    Select Case S
                        Case "Vallevo.ModuleGéométrie+Droite"
                            Droite1 = .Item(I)
                            If Droite1.Lien = FigureCourante Then
                                Voir(G)
                                ' Contour keeps growing across calls, because nothing in this
                                ' method empties it.
                                Contour.Add(G)
                                Sauf.Add(I)
                            End If
                            Droite1 = Nothing
                        Case "Vallevo.ModuleGéométrie+Cercle"
                            Cercle1 = .Item(I)
                            If Cercle1.Lien = FigureCourante Then
                                Voir(G)
                                Contour.Add(G)
                                Sauf.Add(I)
                            End If
                            Cercle1 = Nothing
                        Case "Vallevo.ModuleGéométrie+Bézier"
                            Bézier1 = .Item(I)
                            If Bézier1.Lien = FigureCourante Then
                                Voir(G)
                                Contour.Add(G)
                                Sauf.Add(I)
                            End If
                            Bézier1 = Nothing
                        Case "Vallevo.ModuleGéométrie+CourbeLT"
                            CourbeLT1 = .Item(I)
                            If CourbeLT1.Lien = FigureCourante Then
                                Voir(G)
                                Contour.Add(G)
                                Sauf.Add(I)
                            End If
                            CourbeLT1 = Nothing
                    End Select
                Next I
            End With
        Else
            Voir(Géométrie.Item(Rep))
            Contour.Add(Géométrie.Item(Rep))
            ' The index goes into Sauf so that the same element cannot be added to the contour
            ' twice.
            Sauf.Add(Rep)
        End If
    End Sub
#End Region
End Class
