' Runs when the four-view form closes to find geometry that no 2D drawing sheet uses and offer to
' delete it, and drives the Edit and Erase menus. On closing, each visible element of Géométrie is
' tested against every open Planche child of Fmère. Shapes are moved by the sheet's drawing matrix
' and count as used when all tested points land at the sheet's depth. Dimensions, texts, symbols
' and zones count as used when their Tag equals the sheet's Tag. The Edit menu handler writes an
' entity list into Entités, which the Erase popup later reads to decide which erase items to show.
Imports System.Windows.Forms

Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

#End Region

    ''' <summary>
    ''' Utilisé is reset for each element but not for each sheet, so one matching sheet is enough to
    ''' keep an element. Invisible elements are never added to GéométrieUtilisée, so they count in
    ''' the unused total and are dropped if the user agrees.
    ''' </summary>
    Private Sub QuatreVues_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'détermination des Eléments graphiques à supprimer
        Dim P3D As Point3D
        Dim Dr As Droite
        Dim Ce As Cercle
        Dim Cb As Bézier
        Dim Lt As CourbeLT
        Dim Cote As Cote
        Dim Txt As Texte
        Dim Sym As Symbole
        Dim Zone As Zone

        Dim GéométrieUtilisée As Microsoft.VisualBasic.Collection = New Microsoft.VisualBasic.Collection
        Dim Utilisé As Boolean
        Dim c As Integer
        Dim CurForm As Form
        Dim Feuille As Planche
        For c = 1 To Géométrie.Count
            If CBool(Géométrie(c).Visible) Then
                Utilisé = False
                For Each CurForm In Fmère.MdiChildren
                    ' Sheets are recognised by their full type name, and other MDI children are
                    ' ignored.
                    If CurForm.GetType.ToString.Equals("Vallevo.Planche") Then
                        Feuille = CType(CurForm, Planche)
                        Select Case Géométrie(c).GetType.ToString
                            Case "Vallevo.ModuleGéométrie+Point3D"
                                P3D = CType(Géométrie(c), Point3D)
                                Dim p As Coordonnées
                                ' Déplace maps the point into the sheet's frame, and the point
                                ' lies in the sheet's plane when its Z matches Profondeur within
                                ' 1e-6: with a depth of 5, a Z of 4.9999995 passes and a Z of
                                ' 5.00001 does not.
                                p = Déplace(P3D.Coor, Feuille.Dessin1.Matrice, Nothing)
                                If Math.Abs(p.Z - Feuille.Dessin1.Profondeur) < 0.000001 Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Droite"
                                Dr = CType(Géométrie(c), Droite)
                                Dim P0 As New Point3D(0, 0, 0), P1 As New Point3D(0, 0, 0)
                                P0.Coor = Déplace(Dr.Pt0, Feuille.Dessin1.Matrice, Nothing)
                                P1.Coor = Déplace(Dr.Pt1, Feuille.Dessin1.Matrice, Nothing)
                                ' A segment with only one end in the sheet's plane does not count
                                ' as used.
                                If (Math.Abs(P0.Z - Feuille.Dessin1.Profondeur) < 0.000001) And (Math.Abs(P1.Z - Feuille.Dessin1.Profondeur) < 0.000001) Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Cercle"
                                Ce = CType(Géométrie(c), Cercle)
                                Dim Cey As Cercle
                                ' MontageRapide gives the circle in the sheet's frame, and its
                                ' centre and its first two points must all lie at the sheet depth.
                                Cey = Ce.MontageRapide(Feuille.Dessin1.Matrice, Nothing)
                                Dim C3 As Point3D
                                C3 = Cey.Centre
                                If (Math.Abs(C3.Z - Feuille.Dessin1.Profondeur) < 0.000001) And (Math.Abs(Cey.Points(1).Z - Feuille.Dessin1.Profondeur) < 0.000001) And (Math.Abs(Cey.Points(2).Z - Feuille.Dessin1.Profondeur) < 0.000001) Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Bézier"
                                Cb = CType(Géométrie(c), Bézier)
                                ' A curve with no points leaves DansLePlan True and is therefore
                                ' counted as used.
                                Dim DansLePlan As Boolean = True
                                Dim i As Integer
                                For i = 1 To Cb.Taille
                                    Dim C4 As Coordonnées
                                    C4 = Déplace(Cb.Item(i), Feuille.Dessin1.Matrice, Nothing)
                                    If Math.Abs(C4.Z - Feuille.Dessin1.Profondeur) > 0.000001 Then
                                        DansLePlan = False
                                    End If
                                Next i
                                If DansLePlan Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+CourbeLT"
                                Lt = CType(Géométrie(c), CourbeLT)
                                ' Continue For here moves on to the next sheet, not the next
                                ' element. A CourbeLT with fewer than two Lieu entries or Points,
                                ' or with no tangents at either end, is therefore never marked
                                ' used and counts as unused.
                                If Lt.Lieu.Count < 2 Then
                                    Continue For
                                End If
                                If Lt.Tangentes0.Count = 0 Then
                                    Continue For
                                End If
                                If Lt.Tangentes1.Count = 0 Then
                                    Continue For
                                End If
                                If Lt.Points.Count < 2 Then
                                    Continue For
                                End If

                                Dim DansLePlan As Boolean = True
                                Dim i As Integer
                                For i = 1 To Lt.Points.Count
                                    Dim C4 As Coordonnées
                                    ' Each item of Points is cast to Coordonnées before being
                                    ' moved, and a single point off the plane rejects the whole
                                    ' curve.
                                    C4 = Déplace(CType(Lt.Points.Item(i), Coordonnées), Feuille.Dessin1.Matrice, Nothing)
                                    If Math.Abs(C4.Z - Feuille.Dessin1.Profondeur) > 0.000001 Then
                                        DansLePlan = False
                                    End If
                                Next i
                                If DansLePlan Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Cote"
                                Cote = CType(Géométrie(c), Cote)
                                ' Annotations get no 3D test and belong to a sheet only through
                                ' Tag equality.
                                If Cote.Tag = Feuille.Tag Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Texte"
                                Txt = CType(Géométrie(c), Texte)
                                If Txt.Tag = Feuille.Tag Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Symbole"
                                Sym = CType(Géométrie(c), Symbole)
                                If Sym.Tag = Feuille.Tag Then
                                    Utilisé = True
                                End If
                            Case "Vallevo.ModuleGéométrie+Zone"
                                Zone = CType(Géométrie(c), Zone)
                                If Zone.Tag = Feuille.Tag Then
                                    Utilisé = True
                                End If
                        End Select
                    End If
                Next
                If Utilisé Then
                    GéométrieUtilisée.Add(Géométrie(c))
                End If
            End If
        Next
        ' For example, 12 elements with 9 used gives a prompt about 3 unused elements. On Yes, the
        ' collection is replaced by the used subset and PetitPoucet is called.
        If Géométrie.Count > GéométrieUtilisée.Count Then
            If MsgBox(Géométrie.Count - GéométrieUtilisée.Count & " éléments graphiques ne sont utilisés par aucune planche de dessin (2D)" & Chr(10) & " VOULEZ VOUS SUPPRIMER LES ELEMENTS INUTILISES ?", MsgBoxStyle.YesNo, "SUPPRIMER LES ELEMENTS INUTILES") = MsgBoxResult.Yes Then
                Géométrie = GéométrieUtilisée
                Call PetitPoucet()
            End If
        Else
            ' Reached when every element is used, including an empty project, which reports 0
            ' elements.
            MsgBox("Ce projet contient " & Géométrie.Count & " éléments géométriques" & Chr(10) & "___________________________________" & Chr(10) & Chr(10) & "Il n'y a pas d'élément inutile à supprimer", MsgBoxStyle.Information, "INFO : Géométrie optimisée")
        End If

    End Sub

    Private Sub MenuEdit_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEdit.Select
        MenuInitialise()
        ' The Erase popup matches substrings of this string, so its wording decides which erase
        ' items appear.
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio Cercle "
        Call AfficheInfoBulle("Copier / Coller")
        HelpProvider1.SetHelpKeyword(Me, "Editer (3D)")
        Me.ContextMenu = Nothing
        'contrôle du presse-papier
        If My.Computer.Clipboard.ContainsData("CopieAcoller") Then
            MnuColler.Enabled = True
        Else
            MnuColler.Enabled = False
        End If
        MontrerMenu(sender, MenuEdit)
    End Sub

    Private Sub MenuEffacer_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEffacer.Popup
        Dim CurMenu As MenuItem
        ' All items are hidden first so that only those matching the current Entités show, and the
        ' all-types item is always shown.
        For Each CurMenu In MenuEffacer.MenuItems
            CurMenu.Visible = False
        Next
        MnuEffacerTousTypes.Visible = True
        If InStr(Entités, "Point") > 0 Then MnuEffacerPoints.Visible = True
        If InStr(Entités, "Droite") > 0 Then MnuEffacerDroites.Visible = True
        If InStr(Entités, "Cercle") > 0 Then MnuEffacerCercles.Visible = True
        ' Bézier and JaltaRio curves share one erase item.
        If InStr(Entités, "Courbe de Bézier") > 0 Then MnuEffacerCourbes.Visible = True
        If InStr(Entités, "Courbe JaltaRio") > 0 Then MnuEffacerCourbes.Visible = True
        ' With the Entités set by MenuEdit_Select, the point, line, circle and curve items are
        ' shown, while surfaces and plans stay hidden because neither phrase appears in that
        ' string.
        If InStr(Entités, "Surface Bézier") > 0 Then MnuEffacerSurfaces.Visible = True
        If InStr(Entités, "Surface JaltaRio") > 0 Then MnuEffacerSurfaces.Visible = True
        If InStr(Entités, "Plan") > 0 Then MnuEffacerPlans.Visible = True
        HelpProvider1.SetHelpKeyword(Me, "Menu de sélection filtrée")
    End Sub

End Class
