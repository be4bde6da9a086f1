' Menu handlers and pick routines for the four-view 3D form. The handlers set the shared Mode
' string, a help keyword on HelpProvider1, a prompt through AfficheInfoBulle and often the context
' menu. Later picks in the views then act according to that Mode. The pick routines (Editer,
' Copier, ContourSurface, Génératrices, Commande) pass a list of kind names to Repère and then
' test that same string against "Rien" or a single kind, using the returned Rep as the index into
' the Géométrie collection. New elements are appended to Géométrie, and PetitPoucet and Me.Refresh
' follow.
Option Strict Off
Option Explicit On
Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form
#Region "Infos bulles (MnuAffichageInfoBulle)"
    ''' <summary>
    ''' Flips the InfoBulle flag. Turning it off clears every tip registered on ToolTip1. Turning it
    ''' on shows a confirmation through AfficheInfoBulle. The help keyword is set first in both
    ''' cases.
    ''' </summary>
    Private Sub MnuAffichageInfoBulle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageInfoBulle.Click
        HelpProvider1.SetHelpKeyword(Me, "Info-bulles (affichage)")
        InfoBulle = Not InfoBulle
        If InfoBulle = False Then
            ToolTip1.RemoveAll()
        Else
            AfficheInfoBulle("Info-bulles visibles")
        End If
    End Sub
#End Region
#Region "Déplacement (MnuDep)"
    ''' <summary>
    ''' Translation, rotation, symmetry, balancing and scaling each only store their Mode name and a
    ''' prompt for the picks to come; no geometry changes here.
    ''' </summary>
    Private Sub MnuDepTranslation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepTranslation.Click
        Mode = "Déplacement Translation"
        AfficheInfoBulle("Sélectionner le départ et arrivée de la translation")
        HelpProvider1.SetHelpKeyword(Me, "Translation 3D")
    End Sub

    Private Sub MnuDepRotation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepRotation.Click
        Mode = "Déplacement Rotation"
        AfficheInfoBulle("Sélectionner l'axe")
        HelpProvider1.SetHelpKeyword(Me, "Rotation 3D")
    End Sub

    Private Sub MnuDepSymétrie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepSymétrie.Click
        Mode = "Déplacement Symétrie"
        AfficheInfoBulle("Sélectionner le plan de symétrie")
        HelpProvider1.SetHelpKeyword(Me, "Symétrie 3D")
    End Sub

    Private Sub MnuDepBalancement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepBalancement.Click
        Mode = "Déplacement Balancement"
        ' Chr(13) breaks the prompt into two lines, as in the other multi-line prompts of this
        ' form.
        AfficheInfoBulle("Sélectionner 3 points de départ" & Chr(13) & "et 3 points d'arrivée")
        HelpProvider1.SetHelpKeyword(Me, "Balancement 3D")
    End Sub

    Private Sub MnuDepHomothétie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepHomothétie.Click
        Mode = "Déplacement Homothétie"
        AfficheInfoBulle("Sélectionner un point de centre" & Chr(13) & "et taper la valeur du rapport")
        HelpProvider1.SetHelpKeyword(Me, "Homothétie 3D")
    End Sub

    ''' <summary>
    ''' Unlike the five handlers above, this one runs its action at once through DéplacementSuite,
    ''' after Mode is set to "Déplacer" and the prompt is cleared.
    ''' </summary>
    Private Sub MnuDepSuite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepSuite.Click
        Mode = "Déplacer"
        AfficheInfoBulle("")
        HelpProvider1.SetHelpKeyword(Me, "Suite de déplacements")
        DéplacementSuite()
    End Sub

    Private Sub MnuDepActiver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepActiver.Click
        Mode = "Déplacer"
        AfficheInfoBulle("")
        HelpProvider1.SetHelpKeyword(Me, "activer un déplacement")
        DéplacementDéfini()
    End Sub

    ''' <summary>
    ''' The prompt is built after DéplacementInverse returns, so it shows Déplacement1.Nom as that
    ''' call leaves it.
    ''' </summary>
    Private Sub MnuDepInverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepInverse.Click
        Mode = "Déplacer"
        HelpProvider1.SetHelpKeyword(Me, "Déplacement inverse")
        DéplacementInverse()
        AfficheInfoBulle("Sélectionner l'élément à déplacer" & Chr(13) & Déplacement1.Nom)
    End Sub

    ''' <summary>
    ''' Only the Copie flag, the prompt and Mode change here. The menu caption is updated from Copie
    ''' in MnuDep_Select, the next time the menu is selected.
    ''' </summary>
    Private Sub MnuDepCopie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDepCopie.Click
        Copie = Not (Copie)
        If Copie = True Then
            AfficheInfoBulle(Déplacement1.Nom & " avec copie")
        Else
            AfficheInfoBulle(Déplacement1.Nom & " sans copie")
        End If
        Mode = "Déplacer"
    End Sub

    ''' <summary>
    ''' Rebuilds the displacement menu from the number of stored displacements. Inverse needs at
    ''' least one, while Activer and Suite need at least two. Example: with exactly one
    ''' displacement, Mode becomes "Déplacer", Inverse is enabled, and Activer and Suite stay
    ''' disabled. With none, Mode is "" and the prompt asks for a displacement to be defined.
    ''' </summary>
    Private Sub MnuDep_Select(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDep.Select
        HelpProvider1.SetHelpKeyword(Me, "Déplacer 3D")
        MenuInitialise()
        Entités = "Point Droite Courbe de Bézier Courbe JaltaRio Surface Bézier Surface JaltaRio Cercle Plan"
        Me.ContextMenu = MenuEffacer

        If Déplacements.Count > 0 Then
            Mode = "Déplacer"
            MnuDepInverse.Enabled = True
        Else
            Mode = ""
            MnuDepInverse.Enabled = False
        End If

        If Déplacements.Count > 1 Then
            MnuDepActiver.Enabled = True
            MnuDepSuite.Enabled = True
        Else
            MnuDepActiver.Enabled = False
            MnuDepSuite.Enabled = False
        End If

        ' The caption names the opposite of the current state, that is, what a click on the item
        ' will switch to. Copie True shows "Sans copie".
        If Copie = True Then
            MnuDepCopie.Text = "Sans copie"
        End If
        If Copie = False Then MnuDepCopie.Text = "Avec copie"

        If Déplacements.Count = 0 Then
            AfficheInfoBulle("Pas de déplacement défini" & Chr(13) & "Définir un déplacement")
        Else
            ' Déplacement1.Nom is read only in this branch, where at least one displacement
            ' exists.
            AfficheInfoBulle("Sélectionner l'élément à déplacer" & Chr(13) & Déplacement1.Nom)
        End If
        MontrerMenu(sender, MnuDep)
    End Sub
#End Region
#Region "Editer : modifier les valeurs du centre, rayon , nombre de segments d'un cercle (MnuEditer)"
    ''' <summary>
    ''' The context menu is cleared here; Editer attaches the matching modification menu once an
    ''' element has been picked.
    ''' </summary>
    Private Sub MnuEditer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEditer.Click
        MenuInitialise()
        Mode = "Editer"
        AfficheInfoBulle("Sélectionner un élément géométrique à modifier" & Chr(13) & "Droite Cercle Courbe")
        HelpProvider1.SetHelpKeyword(Me, "Menu Editer (3D)")
        Me.ContextMenu = Nothing
    End Sub

    ''' <summary>
    ''' Picks the element to edit, a line, a circle or a curve, remembers its place in Iédit, copies
    ''' it into Droite1, Cercle1, Bézier1 or CourbeLT1 for the edit, shows it and attaches its
    ''' modification menu. The mode becomes the one the next click and the drag carry on with:
    ''' "Editer Droite", "Editer Cercle", "Editer Courbe Bézier" or "Editer Courbe JaltaRio".
    ''' </summary>
    Private Sub Editer()
        Dim Nature As String = "Droite Cercle Courbe de Bézier Courbe JaltaRio"
        ' Nature starts as the list of editable kinds. It is compared afterwards with "Rien" and
        ' with single kind names, so the Select below relies on Repère leaving the picked kind in
        ' it.
        Rep = Repère(Nature, Où, Près, Nothing, Dans)
        If Nature = "Rien" Then Exit Sub
        ' Iédit keeps the Géométrie index of the picked element, and the selection collection is
        ' emptied before the edit starts.
        Iédit = Rep
        EntitésSélectionnées = New Collection
        Select Case Nature
            Case "Droite"
                Droite1 = Géométrie(Rep)
                Voir(Droite1)
                Mode = "Editer Droite"
                Me.ContextMenu = MenuModifDroite
                AfficheInfoBulle("Sélectionner un élément de la droite à modifier" & Chr(13) & "Shift = valeurs numériques")
            Case "Cercle"
                Cercle1 = Géométrie(Rep)
                Voir(Cercle1)
                Mode = "Editer Cercle"
                Me.ContextMenu = MenuModifCercle
                AfficheInfoBulle("Sélectionner un élément du cercle à modifier" & Chr(13) & "Shift = valeurs numériques")
            Case "Courbe de Bézier"
                Bézier1 = Géométrie(Rep)
                Voir(Bézier1)
                Mode = "Editer Courbe Bézier"
                Me.ContextMenu = MenuModifCourbeBézier
                AfficheInfoBulle("Modifier la courbe de Bézier" & Chr(13) & "Shift = valeurs numériques")
            Case "Courbe JaltaRio"
                CourbeLT1 = Géométrie(Rep)
                Voir(CourbeLT1)
                Mode = "Editer Courbe JaltaRio"
                Me.ContextMenu = MenuModifCourbeMiCôSurf
                AfficheInfoBulle("Modifier la courbe MiCôSurf" & Chr(13) & "Shift = valeurs numériques")
        End Select
    End Sub
#End Region
#Region "Copier / Coller (MnuCopier et MnuColler)"
    Private Sub MnuCopier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCopier.Click
        MenuInitialise()
        Entités = "Point Droite Cercle Courbe de Bézier Courbe JaltaRio Plan "
        Mode = "Copier"
        AfficheInfoBulle("Sélectionner un élément géométrique " & Chr(13) & "à copier dans un autre projet")
        HelpProvider1.SetHelpKeyword(Me, "Copier (3D)")
        Me.ContextMenu = MenuEffacer
        ElémentsCopiés = New CopieAcoller
        EntitésSélectionnées = New Collection
    End Sub

    ''' <summary>
    ''' Each pick excludes the elements already in Sauf and then adds its own index, so one element
    ''' cannot be picked twice in a session. Picking nothing ("Rien") leaves the clipboard
    ''' untouched.
    ''' </summary>
    Private Sub Copier()
        Dim Choix As String = Entités
        Rep = Repère(Choix, Où, Près, Sauf, Dans)
        If Choix = "Rien" Then Exit Sub
        Voir(Géométrie.Item(Rep))
        Sauf.Add(Rep)
        ElémentsCopiés.Sélectionné = Géométrie.Item(Rep)
        ' The whole CopieAcoller object is stored under the custom format "CopieAcoller" after
        ' every pick, so the clipboard always holds its latest state. MnuCopier_Click starts a
        ' fresh object for each copy session.
        My.Computer.Clipboard.SetData("CopieAcoller", ElémentsCopiés)
    End Sub

    ''' <summary>
    ''' Pastes only when the clipboard holds the "CopieAcoller" format and its Créateur differs from
    ''' Fmère.Racine, so elements cannot be pasted back into the project they came from.
    ''' </summary>
    Private Sub MnuColler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuColler.Click
        HelpProvider1.SetHelpKeyword(Me, "Coller (3D)")
        AfficheInfoBulle("")
        Dim tmp As New CopieAcoller
        If My.Computer.Clipboard.ContainsData("CopieAcoller") Then
            tmp = My.Computer.Clipboard.GetData("CopieAcoller")
            If tmp.Créateur <> Fmère.Racine Then
                Dim i As Integer
                ' Items are read 1 to Taille and appended at the end of Géométrie, after the
                ' existing elements.
                For i = 1 To tmp.Taille
                    Géométrie.Add(tmp.Item(i))
                Next i
                Me.Refresh()
                PetitPoucet()
                ' Clearing the clipboard after a successful paste means the same elements can be
                ' pasted only once.
                My.Computer.Clipboard.Clear()
            Else
                MsgBox("Les éléments géométriques copiés ne peuvent être collés dans ce projet" & Chr(13) & "car le nom du projet source est identique au nom du projet cible ", MsgBoxStyle.Information, "Collage refusé")
            End If
        Else
            MsgBox("Il n'y a pas d'élément géométrique copié", MsgBoxStyle.Information, "Coller")
        End If
        ' Runs on every path, including the two refusal messages.
        Me.Refresh()
    End Sub
#End Region
#Region "Initialiser (Affichage) ajusté sur le cadrage (MnuAffichageInitialiser)"
    ''' <summary>
    ''' Resets the four view matrices to fixed orientations. The top view is the identity. The front
    ''' view maps to rows (1,0,0), (0,0,-1), (0,1,0). The left view maps to (0,0,-1), (-1,0,0),
    ''' (0,1,0). The perspective rows are (-0.707,-0.5,0.5), (0.707,-0.5,0.5), (0,0.707,0.707). Each
    ''' row has length 1 and the rows are mutually orthogonal: for example, row 0 · row 1 = -0.5 +
    ''' 0.25 + 0.25 = 0.
    ''' </summary>
    Private Sub MnuAffichageInitialiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAffichageInitialiser.Click
        'Initialiser (Affichage)
        'Vue de face
        VueF.Matrice(0, 0) = 1
        VueF.Matrice(0, 1) = 0
        VueF.Matrice(0, 2) = 0
        VueF.Matrice(1, 0) = 0
        VueF.Matrice(1, 1) = 0
        VueF.Matrice(1, 2) = -1
        VueF.Matrice(2, 0) = 0
        VueF.Matrice(2, 1) = +1
        VueF.Matrice(2, 2) = 0
        'Vue de gauche
        VueG.Matrice(0, 0) = 0
        VueG.Matrice(0, 1) = 0
        VueG.Matrice(0, 2) = -1
        VueG.Matrice(1, 0) = -1
        VueG.Matrice(1, 1) = 0
        VueG.Matrice(1, 2) = 0
        VueG.Matrice(2, 0) = 0
        VueG.Matrice(2, 1) = +1
        VueG.Matrice(2, 2) = 0
        'Vue de dessus
        VueD.Matrice(0, 0) = 1
        VueD.Matrice(0, 1) = 0
        VueD.Matrice(0, 2) = 0
        VueD.Matrice(1, 0) = 0
        VueD.Matrice(1, 1) = 1
        VueD.Matrice(1, 2) = 0
        VueD.Matrice(2, 0) = 0
        VueD.Matrice(2, 1) = 0
        VueD.Matrice(2, 2) = 1
        'Vue perspective
        VueP.Matrice(0, 0) = -Math.Sqrt(2) / 2
        VueP.Matrice(0, 1) = -0.5
        VueP.Matrice(0, 2) = 0.5
        VueP.Matrice(1, 0) = Math.Sqrt(2) / 2
        VueP.Matrice(1, 1) = -0.5
        VueP.Matrice(1, 2) = 0.5
        VueP.Matrice(2, 0) = 0
        VueP.Matrice(2, 1) = Math.Sqrt(2) / 2
        VueP.Matrice(2, 2) = Math.Sqrt(2) / 2

        ' Cadrage runs only after all four matrices are set, then the form is redrawn.
        Cadrage()
        Me.Refresh()
    End Sub
#End Region
#Region "Contour (MnuCourbeContour)"
    Private Sub MnuCourbeContour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbeContour.Click
        Mode = "contour surface"
        AfficheInfoBulle("Contour: " & Chr(13) & "Sélectionner une surface")
        HelpProvider1.SetHelpKeyword(Me, "Contours (3D)")
    End Sub

    Private Sub ContourSurface()
        ' The four edges: the iso curves at u = 0 and u = 1, and the first and last generatrices
        ' (the curves of the first and last nets of a Bézier patch). Génératrices shows the manner.
        Dim Entités As String = "Surface JaltaRio Surface Bézier"
        Dim Tmp As Object
        ' There is no "Rien" test; when the pick matches neither surface kind, both branches are
        ' skipped and nothing is added.
        Rep = Repère(Entités, Où, Près, Nothing, Dans)
        If Entités = "Surface JaltaRio" Then
            Surface1 = Géométrie(Rep)
            Géométrie.Add(Surface1.IsoU(0))
            Géométrie.Add(Surface1.IsoU(1))
            ' Génératrices is indexed from 1, so items 1 and Count are the first and last
            ' generatrix. Each is made visible before being appended.
            Tmp = Surface1.Génératrices(1)
            Tmp.Visible = True
            Géométrie.Add(Tmp)
            Tmp = Surface1.Génératrices(Surface1.Génératrices.Count)
            Tmp.Visible = True
            Géométrie.Add(Tmp)
            PetitPoucet()
            Me.Refresh()
        End If
        If Entités = "Surface Bézier" Then
            SurfaceBézier1 = Géométrie(Rep)
            Géométrie.Add(SurfaceBézier1.IsoU(0))
            Géométrie.Add(SurfaceBézier1.IsoU(1))
            ' The first and last nets are each wrapped in a new Bézier curve, made visible and
            ' appended.
            Tmp = New Bézier(SurfaceBézier1.Réseaux(1))
            Tmp.Visible = True
            Géométrie.Add(Tmp)
            Tmp = New Bézier(SurfaceBézier1.Réseaux(SurfaceBézier1.Réseaux.Count))
            Tmp.Visible = True
            Géométrie.Add(Tmp)
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub
#End Region
#Region "Générarices (MnuCourbesGénératrices)"
    Private Sub MnuCourbesGénératrices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCourbesGénératrices.Click
        Mode = "génératrices surface"
        AfficheInfoBulle("Génératrices: " & Chr(13) & "Sélectionner une surface")
        HelpProvider1.SetHelpKeyword(Me, "Génératrices")
    End Sub

    ''' <summary>
    ''' Adds every generatrix of the picked surface as a visible curve. A JaltaRio surface supplies
    ''' its own Génératrices items. A Bézier surface gets one new Bézier curve built from each net
    ''' in Réseaux, from 1 to Count.
    ''' </summary>
    Private Sub Génératrices()
        Dim Entités As String = "Surface JaltaRio Surface Bézier"
        Rep = Repère(Entités, Où, Près, Nothing, Dans)
        If Entités = "Surface JaltaRio" Then
            Surface1 = Géométrie(Rep)
            Dim Tmp As Object
            Dim i As Integer
            For i = 1 To Surface1.Génératrices.Count
                Tmp = Surface1.Génératrices(i)
                Tmp.Visible = True
                Géométrie.Add(Tmp)
            Next i
            PetitPoucet()
            Me.Refresh()
        End If
        If Entités = "Surface Bézier" Then
            SurfaceBézier1 = Géométrie(Rep)
            Dim i As Integer
            Dim Tmp As Bézier
            Dim iso As Object
            For i = 1 To SurfaceBézier1.Réseaux.Count
                Tmp = New Bézier(SurfaceBézier1.Réseaux(i))
                iso = Tmp
                iso.Visible = True
                Géométrie.Add(iso)
            Next i
            PetitPoucet()
            Me.Refresh()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Hides every element whose index is listed in Construction without changing its position.
    ''' Each element is removed and added back before the same index. Indices larger than
    ''' Géométrie.Count are skipped.
    ''' </summary>
    Private Sub EffacerConstruction()
        Dim i As Object
        Dim IndexGéo As Integer
        Dim Tmp As Object
        For Each i In Construction
            IndexGéo = CType(i, Integer)
            If IndexGéo <= Géométrie.Count Then
                Tmp = Géométrie(IndexGéo)
                Tmp.Visible = False
                Géométrie.Remove(IndexGéo)
                Géométrie.Add(Tmp, , IndexGéo)
            End If
        Next i
    End Sub
#Region "Commande | Avancé (MnuCommande)"
    Private Sub MnuCommande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuCommande.Click
        MenuInitialise()
        Mode = "Commande"
        AfficheInfoBulle("Commande avancée :" & Chr(13) & "Sélectionner un carreau de Bézier")
        HelpProvider1.SetHelpKeyword(Me, "Avancé")
        Me.ContextMenu = Nothing
    End Sub

    ''' <summary>
    ''' Shows any picked element, but acts only on a Bézier patch, found by comparing the full
    ''' runtime type name. For any other kind, the routine just resets the selection and redraws.
    ''' </summary>
    Private Sub Commande()
        Dim Résultat As String
        Dim Choix As String = "Point Droite Courbe de Bézier Courbe JaltaRio Surface Bézier Surface JaltaRio Cercle Plan"
        Rep = Repère(Choix, Où, Près, Nothing, Dans)
        If Choix = "Rien" Then Exit Sub
        Dim Nus As Double
        Dim Nvs As Double
        Dim CourbeU As Double
        Dim CourbeV As Double
        Voir(Géométrie.Item(Rep))
        If Géométrie.Item(Rep).GetType.ToString = "Vallevo.ModuleGéométrie+SurfaceBézier" Then
            SurfaceBézier1 = Géométrie.Item(Rep)
            Résultat = InputBox("Commande" & Chr(10) & "nU ou nV : modifie le nombre d'iso" & Chr(10) & "isoU ou isoV extrait une courbe", "Avancé")
            ' The current iso counts are taken from the upper bounds of the two dimensions of
            ' Trame and are offered as defaults in the prompts.
            Nus = UBound(SurfaceBézier1.Trame, 1)
            Nvs = UBound(SurfaceBézier1.Trame, 2)
            ' UCase makes the command case-insensitive, so "nu" and "Nu" both match. A new count
            ' of 2 or less skips Valider, but the patch is still stored back at Rep.
            If UCase(Résultat) = "NU" Then
                Nus = Val(InputBox("Nombre d'isoU", "Carreau de Bézier", Nus))
                If Nus > 2 Then SurfaceBézier1.Valider(Nus, Nvs)
                ' Remove followed by Add before Rep puts the patch back at the same index, so the
                ' indices held elsewhere keep pointing to it.
                Géométrie.Remove(Rep)
                Géométrie.Add(SurfaceBézier1, , Rep)
            End If
            If UCase(Résultat) = "NV" Then
                Nvs = Val(InputBox("Nombre d'isoV", "Carreau de Bézier", Nvs))
                If Nvs > 2 Then SurfaceBézier1.Valider(Nus, Nvs)
                Géométrie.Remove(Rep)
                Géométrie.Add(SurfaceBézier1, , Rep)
            End If
            If UCase(Résultat) = "ISOU" Then
                ' The default is 0.5, and only values from 0 to 1 inclusive are used. For example,
                ' entering 0.25 appends the isoU curve at u = 0.25, then hides the patch and
                ' stores it back at its index. Values outside the range change nothing.
                CourbeU = Numcara(InputBox("IsoU : Valeur de u", "Carreau de Bézier", 0.5))
                If CourbeU >= 0 And CourbeU <= 1 Then
                    Bézier1 = SurfaceBézier1.IsoU(CourbeU)
                    Géométrie.Add(Bézier1)
                    SurfaceBézier1.Visible = False
                    Géométrie.Remove(Rep)
                    Géométrie.Add(SurfaceBézier1, , Rep)
                End If
            End If
            If UCase(Résultat) = "ISOV" Then
                CourbeV = Numcara(InputBox("IsoV : Valeur de v", "Carreau de Bézier", 0.5))
                If CourbeV >= 0 And CourbeV <= 1 Then
                    Bézier1 = SurfaceBézier1.IsoV(CourbeV)
                    Géométrie.Add(Bézier1)
                    SurfaceBézier1.Visible = False
                    Géométrie.Remove(Rep)
                    Géométrie.Add(SurfaceBézier1, , Rep)
                End If
            End If
        End If
        ' The selection is emptied on every path once a patch has been picked, whatever the
        ' command.
        EntitésSélectionnées = New Collection
        Me.Refresh()
    End Sub
#End Region
End Class
