' Hides, recalls and lists the hidden drawing elements of the Planche form. Hiding and recalling
' never delete anything: they only flip an element's Visible flag and keep it at the same index in
' Géométrie. Effacer picks among the shown elements, plus the hidden ones while VoirEffacés is on.
' A hidden pick opens a dialog that routes to Rappeler or Supprimer. Rappeler picks only among
' Effacés, and each hide or recall ends by rebuilding Effacés through ListeEffacés, so the next
' pick sees current visibility.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class Planche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the picked element or, when it belongs to a figure, every point, line, circle, Bézier
    ''' or CourbeLT of that figure.
    ''' </summary>
    Private Sub Effacer()
        Dim Entité As String = Entités
        ' Parmi is a new collection, so adding the hidden indices to it leaves Dans unchanged.
        Dim Parmi As New Collection
        ' Hidden elements are drawn but never in Dans: while they are drawn (VoirEffacés) they can
        ' be pointed as well, among Effacés.
        For Each Indice As Object In Dans
            Parmi.Add(Indice)
        Next
        If VoirEffacés Then
            ' Effacés is rebuilt before use so it matches the current visibility and view before
            ' the pick.
            ListeEffacés()
            For Each Indice As Object In Effacés
                Parmi.Add(Indice)
            Next
        End If
        ' Repère returns the index of the nearest candidate and sets Entité to "Rien" when nothing
        ' is near Où.
        Rep = Repère(Entité, Où, Près, Sauf, Parmi)
        If Entité = "Rien" Then
            Dessin1.Refresh()
            ' If no element is near, a clicked zone is the fallback, but only when Entités
            ' mentions "Zone" and that zone is still shown.
            If IZoneCliquée = 0 Then Exit Sub
            If (VB.InStr(Entités, "Zone") And Géométrie(IZoneCliquée).Visible = True) Then
                Entité = "Zone" : Rep = IZoneCliquée
            Else
                Exit Sub
            End If
        End If
        Dim Ref As Object = Géométrie(Rep)
        Dim ObjetQcq As Object, I As Integer, [Type] As String
        ' An element already hidden (picked while the hidden ones are drawn) is offered to be
        ' recalled or deleted: Rappeler and Supprimer pick it again at the same place among Effacés.
        If Not Ref.Visible Then
            ' A hidden pick is never hidden again; the dialog's Action chooses recall, deletion or
            ' nothing.
            Dim Dialogue As New DialogueEffacer
            Dialogue.ShowDialog()
            ' Relisting here lets Rappeler or Supprimer search the up-to-date Effacés at the same
            ' Où.
            ListeEffacés()
            If Dialogue.Action = "Rappeler" Then
                Rappeler()
            ElseIf Dialogue.Action = "Supprimer" Then
                Supprimer()
            End If
            Dialogue.Dispose()
            Exit Sub
        End If
        ' A positive LienFigure result means the element is part of a figure, and the whole figure
        ' is hidden together.
        FigureCourante = LienFigure(Ref)
        If FigureCourante > 0 Then
            ' Only the five geometric types are tested; Cote, Texte, Zone and Symbole elements are
            ' left as they are, even when linked.
            For I = 1 To Géométrie.Count
                ObjetQcq = Géométrie(I)
                [Type] = ObjetQcq.GetType.ToString
                Select Case [Type]
                    Case "Vallevo.ModuleGéométrie+Point3D" : Point1 = ObjetQcq
                        If Point1.Lien = FigureCourante Then Point1.Visible = False
                        ' Each element is removed and reinserted before position I, so it keeps
                        ' its index; Rep and the indices held in Effacés and Dans stay valid.
                        Géométrie.Remove(I)
                        Géométrie.Add(Point1, , I)
                        Point1 = Nothing
                    Case "Vallevo.ModuleGéométrie+Droite" : Droite1 = Géométrie(I)
                        If Droite1.Lien = FigureCourante Then Droite1.Visible = False
                        Géométrie.Remove(I)
                        Géométrie.Add(Droite1, , I)
                        Droite1 = Nothing
                    Case "Vallevo.ModuleGéométrie+Cercle" : Cercle1 = Géométrie(I)
                        If Cercle1.Lien = FigureCourante Then Cercle1.Visible = False
                        Géométrie.Remove(I)
                        Géométrie.Add(Cercle1, , I)
                        Cercle1 = Nothing
                    Case "Vallevo.ModuleGéométrie+Bézier" : Bézier1 = Géométrie(I)
                        If Bézier1.Lien = FigureCourante Then Bézier1.Visible = False
                        Géométrie.Remove(I)
                        Géométrie.Add(Bézier1, , I)
                        Bézier1 = Nothing
                    Case "Vallevo.ModuleGéométrie+CourbeLT" : CourbeLT1 = Géométrie(I)
                        If CourbeLT1.Lien = FigureCourante Then CourbeLT1.Visible = False
                        Géométrie.Remove(I)
                        Géométrie.Add(CourbeLT1, , I)
                        CourbeLT1 = Nothing

                End Select
            Next
        Else
            ' An element without a figure is hidden alone and written back at its own index Rep.
            Ref.Visible = False
            Géométrie.Remove(Rep)
            Géométrie.Add(Ref, , Rep)
        End If
        ' ListeEffacés runs last, so Effacés already includes what was just hidden.
        PetitPoucet() : Refresh() : ListeEffacés()
    End Sub

    ''' <summary>
    ''' Only prepares the recall: it sets Mode and the context menu and turns on the drawing of
    ''' hidden elements so they can be picked.
    ''' </summary>
    Private Sub MnuAffichageRappeler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAffichageRappeler.Click
        Mode = "Rappeler" : ContextMenu = MenuSélectionner
        ' The redraw happens only when the switch actually changes.
        If VoirEffacés = False Then VoirEffacés = True : Refresh()
        AfficheInfoBulle("Sélectionner l'élément à rappeler")
        HelpProvider1.SetHelpKeyword(Me, "Rappeler (dessin 2D)")
    End Sub

    ''' <summary>
    ''' Shows again the picked hidden element, or its whole figure; the mirror of Effacer, setting
    ''' Visible to True.
    ''' </summary>
    Private Sub Rappeler()
        Dim Entité As String = Entités
        ' The search runs only over Effacés, so a shown element can never be picked here.
        Rep = Repère(Entité, Où, Près, Sauf, Effacés)
        If Entité = "Rien" Then
            Dessin1.Refresh()
            If IZoneCliquée = 0 Then Exit Sub
            ' The zone fallback applies only to a hidden zone, the opposite of the test in
            ' Effacer.
            If (VB.InStr(Entités, "Zone") And Géométrie(IZoneCliquée).Visible = False) Then
                Entité = "Zone" : Rep = IZoneCliquée
            Else
                Exit Sub
            End If
        End If
        Dim Ref As Object = Géométrie(Rep)
        Dim ObjetQcq As Object, I As Integer, [Type] As String
        FigureCourante = LienFigure(Ref)
        ' As in Effacer, a positive figure link recalls every point, line, circle, Bézier or
        ' CourbeLT with the same Lien, reinserted at its own index.
        If FigureCourante > 0 Then
            For I = 1 To Géométrie.Count
                ObjetQcq = Géométrie(I)
                [Type] = ObjetQcq.GetType.ToString
                Select Case [Type]
                    Case "Vallevo.ModuleGéométrie+Point3D" : Point1 = ObjetQcq
                        If Point1.Lien = FigureCourante Then Point1.Visible = True
                        Géométrie.Remove(I)
                        Géométrie.Add(Point1, , I)
                        Point1 = Nothing
                    Case "Vallevo.ModuleGéométrie+Droite" : Droite1 = Géométrie(I)
                        If Droite1.Lien = FigureCourante Then Droite1.Visible = True
                        Géométrie.Remove(I)
                        Géométrie.Add(Droite1, , I)
                        Droite1 = Nothing
                    Case "Vallevo.ModuleGéométrie+Cercle" : Cercle1 = Géométrie(I)
                        If Cercle1.Lien = FigureCourante Then Cercle1.Visible = True
                        Géométrie.Remove(I)
                        Géométrie.Add(Cercle1, , I)
                        Cercle1 = Nothing
                    Case "Vallevo.ModuleGéométrie+Bézier" : Bézier1 = Géométrie(I)
                        If Bézier1.Lien = FigureCourante Then Bézier1.Visible = True
                        Géométrie.Remove(I)
                        Géométrie.Add(Bézier1, , I)
                        Bézier1 = Nothing
                    Case "Vallevo.ModuleGéométrie+CourbeLT" : CourbeLT1 = Géométrie(I)
                        If CourbeLT1.Lien = FigureCourante Then CourbeLT1.Visible = True
                        Géométrie.Remove(I)
                        Géométrie.Add(CourbeLT1, , I)
                        CourbeLT1 = Nothing
                End Select
            Next
        Else
            Ref.Visible = True
            Géométrie.Remove(Rep)
            Géométrie.Add(Ref, , Rep)
        End If
        ' Relisting removes the recalled elements from Effacés.
        PetitPoucet() : Refresh() : ListeEffacés()
    End Sub

    ''' <summary>
    ''' Rebuilds Effacés with the Géométrie indices of hidden elements that lie in the plane now
    ''' viewed; hidden elements of other types are never listed.
    ''' </summary>
    Public Sub ListeEffacés()
        Effacés = New Collection
        Dim I As Integer, ObjQcq As String
        For I = 1 To Géométrie.Count
            If Not Géométrie(I).Visible Then
                ObjQcq = Géométrie(I).GetType.ToString
                Select Case ObjQcq
                    Case "Vallevo.ModuleGéométrie+Point3D"
                        ' Each test moves coordinates by Dessin1.Matrice and compares Z with
                        ' Dessin1.Profondeur within 0.000001; with Profondeur 0, a Z of 0.0000005
                        ' passes and 0.00001 fails.
                        Dim CoorPointE As Coordonnées = Déplace(Géométrie(I).Coor, Dessin1.Matrice, New Vecteur)
                        If Math.Abs(CoorPointE.Z - Dessin1.Profondeur) <= 0.000001 Then Effacés.Add(I)
                    Case "Vallevo.ModuleGéométrie+Droite"
                        Dim CoorPt0E As Coordonnées = Déplace(Géométrie(I).Pt0, Dessin1.Matrice, New Vecteur)
                        Dim CoorPt1E As Coordonnées = Déplace(Géométrie(I).Pt1, Dessin1.Matrice, New Vecteur)
                        ' A line counts only when both of its end points are in the plane.
                        If Math.Abs(CoorPt0E.Z - Dessin1.Profondeur) <= 0.000001 And Math.Abs(CoorPt1E.Z - Dessin1.Profondeur) <= 0.000001 Then Effacés.Add(I)
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        Dim CoorCentrE As Coordonnées = Déplace(Géométrie(I).Centre.Coor, Dessin1.Matrice, New Vecteur)
                        If Math.Abs(CoorCentrE.Z - Dessin1.Profondeur) <= 0.000001 Then
                            Dim M(2, 2) As Double
                            ' Besides its centre lying in the plane, a circle counts only when
                            ' entry (2,2) of the product of its matrix and the view matrix is 1 or
                            ' -1 within the tolerance; 0.5 would exclude it.
                            ProdMat(M, Géométrie(I).Matrice, Dessin1.Matrice)
                            If Math.Abs(Math.Abs(M(2, 2)) - 1) <= 0.000001 Then Effacés.Add(I)
                        End If
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim Q As Bézier = Géométrie(I), TestQ As Boolean = True, P As Coordonnées
                        ' Every control point in Réseau must be in the plane; with an empty
                        ' Réseau, TestQ stays True and the curve is listed.
                        For Each P In Q.Réseau
                            P = Déplace(P, Dessin1.Matrice, New Vecteur)
                            If Math.Abs(P.Z - Dessin1.Profondeur) > 0.000001 Then TestQ = False
                        Next
                        If TestQ = True Then Effacés.Add(I)
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Dim Q As CourbeLT = Géométrie(I), TestQ As Boolean = True, P As Coordonnées
                        ' The same all-points rule applies to the points of Lieu.
                        For Each P In Q.Lieu
                            P = Déplace(P, Dessin1.Matrice, New Vecteur)
                            If Math.Abs(P.Z - Dessin1.Profondeur) > 0.000001 Then TestQ = False
                        Next
                        If TestQ = True Then Effacés.Add(I)
                    Case "Vallevo.ModuleGéométrie+Cote"
                        ' Dimensions, texts, zones and symbols have no depth test; they are listed
                        ' when their Tag equals the form's Tag.
                        If Géométrie(I).Tag = Tag Then
                            Effacés.Add(I)
                        End If

                    Case "Vallevo.ModuleGéométrie+Texte"
                        If Géométrie(I).Tag = Tag Then
                            Effacés.Add(I)
                        End If
                    Case "Vallevo.ModuleGéométrie+Zone"
                        If Géométrie(I).Tag = Tag Then
                            Effacés.Add(I)
                        End If
                    Case "Vallevo.ModuleGéométrie+Symbole"
                        If Géométrie(I).Tag = Tag Then
                            Effacés.Add(I)
                        End If
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same preparation as for recall, with Mode set to "Supprimer": hidden elements are drawn so
    ''' one can be picked for deletion.
    ''' </summary>
    Private Sub MnuAffichageSupprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAffichageSupprimer.Click
        Mode = "Supprimer" : ContextMenu = MenuSélectionner
        If VoirEffacés = False Then VoirEffacés = True : Refresh()
        AfficheInfoBulle("Sélectionner l'élément à Supprimer")
        HelpProvider1.SetHelpKeyword(Me, "Supprimer (dessin 2D)")
    End Sub

End Class
