Imports Vallevo.ModuleGlobal

Partial Public Class FeuilleMère
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

    '*****************************************************************
    'NOTE : La procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    '*****************************************************************

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FeuilleMère))
        Me.MenuPrincipal = New System.Windows.Forms.MainMenu(Me.components)
        Me.MnuFichier = New System.Windows.Forms.MenuItem
        Me.MnuFichierOuvrir = New System.Windows.Forms.MenuItem
        Me.MnuFichierEnregistrer = New System.Windows.Forms.MenuItem
        Me.MnuFichierNouveau = New System.Windows.Forms.MenuItem
        Me.Séparateur2 = New System.Windows.Forms.MenuItem
        Me.MnuFichierDernier = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécents = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent1 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent2 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent3 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent4 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent5 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent6 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent7 = New System.Windows.Forms.MenuItem
        Me.MnuFichierRécent8 = New System.Windows.Forms.MenuItem
        Me.Séparateur1 = New System.Windows.Forms.MenuItem
        Me.MnuQuitter = New System.Windows.Forms.MenuItem
        Me.MnuOptions = New System.Windows.Forms.MenuItem
        Me.MnuFenêtres = New System.Windows.Forms.MenuItem
        Me.MnuFenêtreEspace3D = New System.Windows.Forms.MenuItem
        Me.MnuFenêtreNouveauDessin2D = New System.Windows.Forms.MenuItem
        Me.MnuAide = New System.Windows.Forms.MenuItem
        Me.MnuAbout = New System.Windows.Forms.MenuItem
        Me.MnuModEmploi = New System.Windows.Forms.MenuItem
        Me.MnuGuide = New System.Windows.Forms.MenuItem
        Me.MnuNorme = New System.Windows.Forms.MenuItem
        Me.MnuEffacerListe = New System.Windows.Forms.MenuItem
        Me.MenuContextuel = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MnuOCIA = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'MenuPrincipal
        '
        Me.MenuPrincipal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFichier, Me.MnuOptions, Me.MnuFenêtres, Me.MnuAide})
        '
        'MnuFichier
        '
        Me.MnuFichier.Index = 0
        Me.MnuFichier.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFichierOuvrir, Me.MnuFichierEnregistrer, Me.MnuFichierNouveau, Me.Séparateur2, Me.MnuFichierDernier, Me.MnuFichierRécents, Me.Séparateur1, Me.MnuQuitter})
        Me.MnuFichier.MergeType = System.Windows.Forms.MenuMerge.MergeItems
        Me.MnuFichier.Text = "Fichier"
        '
        'MnuFichierOuvrir
        '
        Me.MnuFichierOuvrir.Index = 0
        Me.MnuFichierOuvrir.Text = "Ouvrir"
        '
        'MnuFichierEnregistrer
        '
        Me.MnuFichierEnregistrer.Index = 1
        Me.MnuFichierEnregistrer.Text = "Enregistrer"
        '
        'MnuFichierNouveau
        '
        Me.MnuFichierNouveau.Index = 2
        Me.MnuFichierNouveau.Text = "Nouveau "
        '
        'Séparateur2
        '
        Me.Séparateur2.Index = 3
        Me.Séparateur2.Text = "-"
        '
        'MnuFichierDernier
        '
        Me.MnuFichierDernier.Index = 4
        Me.MnuFichierDernier.Text = "Dernier"
        '
        'MnuFichierRécents
        '
        Me.MnuFichierRécents.Index = 5
        Me.MnuFichierRécents.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFichierRécent1, Me.MnuFichierRécent2, Me.MnuFichierRécent3, Me.MnuFichierRécent4, Me.MnuFichierRécent5, Me.MnuFichierRécent6, Me.MnuFichierRécent7, Me.MnuFichierRécent8})
        Me.MnuFichierRécents.Text = "Récents"
        '
        'MnuFichierRécent1
        '
        Me.MnuFichierRécent1.Index = 0
        Me.MnuFichierRécent1.Text = "Récent1"
        '
        'MnuFichierRécent2
        '
        Me.MnuFichierRécent2.Index = 1
        Me.MnuFichierRécent2.Text = "Récent2"
        Me.MnuFichierRécent2.Visible = False
        '
        'MnuFichierRécent3
        '
        Me.MnuFichierRécent3.Index = 2
        Me.MnuFichierRécent3.Text = "Récent3"
        Me.MnuFichierRécent3.Visible = False
        '
        'MnuFichierRécent4
        '
        Me.MnuFichierRécent4.Index = 3
        Me.MnuFichierRécent4.Text = "Récent4"
        Me.MnuFichierRécent4.Visible = False
        '
        'MnuFichierRécent5
        '
        Me.MnuFichierRécent5.Index = 4
        Me.MnuFichierRécent5.Text = "Récent5"
        Me.MnuFichierRécent5.Visible = False
        '
        'MnuFichierRécent6
        '
        Me.MnuFichierRécent6.Index = 5
        Me.MnuFichierRécent6.Text = "Récent6"
        Me.MnuFichierRécent6.Visible = False
        '
        'MnuFichierRécent7
        '
        Me.MnuFichierRécent7.Index = 6
        Me.MnuFichierRécent7.Text = "Récent7"
        Me.MnuFichierRécent7.Visible = False
        '
        'MnuFichierRécent8
        '
        Me.MnuFichierRécent8.Index = 7
        Me.MnuFichierRécent8.Text = "Récent8"
        Me.MnuFichierRécent8.Visible = False
        '
        'Séparateur1
        '
        Me.Séparateur1.Index = 6
        Me.Séparateur1.MergeOrder = 1
        Me.Séparateur1.Text = "-"
        '
        'MnuQuitter
        '
        Me.MnuQuitter.Index = 7
        Me.MnuQuitter.MergeOrder = 1
        Me.MnuQuitter.Text = "Quitter"
        '
        'MnuOptions
        '
        Me.MnuOptions.Index = 1
        Me.MnuOptions.MergeOrder = 1
        Me.MnuOptions.Text = "Options"
        '
        'MnuFenêtres
        '
        Me.MnuFenêtres.Index = 2
        Me.MnuFenêtres.MdiList = True
        Me.MnuFenêtres.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuFenêtreEspace3D, Me.MnuFenêtreNouveauDessin2D})
        Me.MnuFenêtres.MergeOrder = 1
        Me.MnuFenêtres.Text = "Fenêtres"
        '
        'MnuFenêtreEspace3D
        '
        Me.MnuFenêtreEspace3D.Index = 0
        Me.MnuFenêtreEspace3D.Text = "Espace 3D"
        '
        'MnuFenêtreNouveauDessin2D
        '
        Me.MnuFenêtreNouveauDessin2D.Index = 1
        Me.MnuFenêtreNouveauDessin2D.Text = "Nouveau dessin 2D"
        '
        'MnuAide
        '
        Me.MnuAide.Index = 3
        Me.MnuAide.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuAbout, Me.MnuModEmploi, Me.MnuGuide, Me.MnuNorme})
        Me.MnuAide.MergeOrder = 1
        Me.MnuAide.Text = "Aide"
        '
        'MnuAbout
        '
        Me.MnuAbout.Index = 0
        Me.MnuAbout.Text = "A propos de MiCôSystème"
        '
        'MnuModEmploi
        '
        Me.MnuModEmploi.Index = 1
        Me.MnuModEmploi.Text = "Manuel de référence"
        '
        'MnuGuide
        '
        Me.MnuGuide.Index = 2
        Me.MnuGuide.Text = "Guide de l' utilisateur"
        '
        'MnuNorme
        '
        Me.MnuNorme.Index = 3
        Me.MnuNorme.Text = "Normes de dessin industriel"
        '
        'MnuEffacerListe
        '
        Me.MnuEffacerListe.Index = -1
        Me.MnuEffacerListe.Text = "Effacer la liste des fichiers récents"
        '
        'MenuContextuel
        '
        Me.MenuContextuel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MnuOCIA})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Effacer la liste des fichiers récents"
        '
        'MnuOCIA
        '
        Me.MnuOCIA.Index = 1
        Me.MnuOCIA.Text = "OCIA"
        '
        'FeuilleMère
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 521)
        Me.ContextMenu = Me.MenuContextuel
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Menu = Me.MenuPrincipal
        Me.Name = "FeuilleMère"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

#End Region

    '
    Private Sub MnuQuitter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuQuitter.Click
        HelpProvider1.SetHelpKeyword(Me, "Quitter")
        Me.Close()
    End Sub
    '
    Private Sub MnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAbout.Click
        '
        Dim f As FeuilleAbout
        f = New FeuilleAbout
        f.Label2.Text = "version " & Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major & "." & _
            Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor & "." & _
            Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build
        f.Text = "Copyright JaltaRio-Soft"
        f.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is released
        ' here.
        f.Dispose()
        '
    End Sub
    '
    Private Sub MnuModEmploi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModEmploi.Click
        '
        System.Windows.Forms.Help.ShowHelp(Me, ChmPath & "\Vallevo.chm")
        '
    End Sub
    '
    Private Sub MnuNouveauprojet_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.ActiveMdiChild Is Nothing Then
        Else
            ' Yes saves, Cancel stops, and No discards.
            Dim msg As MsgBoxResult = MsgBox("Enregistrer le projet en cours", _
                MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, _
                "Nouveau projet")
            If msg = MsgBoxResult.Yes Then
                Sauvegarde(DernierChemin & "\" & Racine & ".cao")
            End If
            If msg = MsgBoxResult.Cancel Then Exit Sub
            '
            Dim f As Form
            For Each f In Me.MdiChildren
                f.Dispose()
                f.Close()
            Next
        End If
        '
        Géométrie = New Collection
        Traçabilité = New Collection
        NuméroPlanche = 0
        '
        Dim Réglages As FeuilleOptions
        Réglages = New FeuilleOptions
        Réglages.ShowDialog()
        Réglages.Dispose()

    End Sub
    '
    Private Sub MnuNouveauDessin_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TrouvéVues4 As Boolean
        TrouvéVues4 = False
        Dim c As Form
        For Each c In Me.MdiChildren
            ' The match is on the full type name as a string, so renaming the class or namespace
            ' would make this test always false.
            If c.GetType.ToString = "Vallevo.QuatreVues" Then
                TrouvéVues4 = True
            End If
        Next
        ' When the 3D window is open, the call goes to its plan mode instead of opening a blank
        ' sheet.
        If TrouvéVues4 = True Then
            Vues4.Activate()
            Mode = "MiCôPlan"
        Else
            FeuilleDessin = New Planche
            FeuilleDessin.MdiParent = Me

            ' ReDim gives a 3×3 matrix with every entry 0. Only the three entries set below are
            ' non-zero.
            ReDim FeuilleDessin.Dessin1.Matrice(2, 2)
            FeuilleDessin.Dessin1.Matrice(0, 0) = 1
            FeuilleDessin.Dessin1.Matrice(2, 1) = 1
            FeuilleDessin.Dessin1.Matrice(1, 2) = -1
            FeuilleDessin.Dessin1.Profondeur = 0
            FeuilleDessin.Show()
        End If
    End Sub
    '
    Private Sub MnuNouveauEspace3D_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim TrouvéVues4 As Boolean
        TrouvéVues4 = False
        Dim c As Form
        For Each c In Me.MdiChildren
            If c.GetType.ToString = "Vallevo.QuatreVues" Then
                TrouvéVues4 = True
            End If
        Next
        If TrouvéVues4 = False Then
            Vues4 = New QuatreVues
            Vues4.MdiParent = Me
            Vues4.Show()
        End If
    End Sub
    Private Sub MnuFenêtreEspace3D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFenêtreEspace3D.Click
        HelpProvider1.SetHelpKeyword(Me, "Fenêtres : Espace 3D")
        Dim TrouvéVues4 As Boolean
        TrouvéVues4 = False
        Dim c As Form
        For Each c In Me.MdiChildren
            ' At most one 3D window is opened. If one already exists, nothing happens.
            If c.GetType.ToString = "Vallevo.QuatreVues" Then
                TrouvéVues4 = True
            End If
        Next
        If TrouvéVues4 = False Then
            Vues4 = New QuatreVues
            Vues4.MdiParent = Me
            Vues4.Show()
        End If
    End Sub
    '
    Private Sub MnuFenêtreNouveauDessin2D_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFenêtreNouveauDessin2D.Click
        '
        HelpProvider1.SetHelpKeyword(Me, "Fenêtres : Nouveau dessin")
        '
        If Me.MdiChildren.Length > 0 Then
            ' Only these two type names do anything. With any other active child, nothing is
            ' created.
            Select Case Me.ActiveMdiChild.GetType.ToString
                Case "Vallevo.QuatreVues"
                    ' No sheet is made here. The 3D window switches mode so the user picks a view
                    ' or plane.
                    Mode = "MiCôPlan"
                    Vues4.HelpProvider1.SetHelpKeyword(Vues4, "Fenêtres : Nouveau dessin")
                    Vues4.AfficheInfoBulle("Création de dessin" & vbCr & "Sélectionner une vue" & vbCr & "ou un plan")
                Case "Vallevo.Planche"
                    Dim p As Planche
                    p = Me.ActiveMdiChild
                    Dim f As Planche
                    f = New Planche
                    f.MdiParent = Me
                    ' The new sheet copies the active sheet's matrix entry by entry, so it keeps
                    ' the same projection.
                    ReDim f.Dessin1.Matrice(2, 2)
                    Dim i As Integer
                    For i = 0 To 2
                        Dim j As Integer
                        For j = 0 To 2
                            f.Dessin1.Matrice(i, j) = p.Dessin1.Matrice(i, j)
                        Next j
                    Next i
                    f.Dessin1.LargeurPapier = p.Dessin1.LargeurPapier
                    f.Dessin1.HauteurPapier = p.Dessin1.HauteurPapier
                    ' Each sheet gets the current NuméroPlanche as its depth. A new project resets
                    ' that value to 0.
                    f.Dessin1.Profondeur = NuméroPlanche
                    Voir3D = True
                    f.Show()
                    ' From here to the end of the procedure, a failing statement is skipped and
                    ' the next one runs. A sheet can therefore be shown with only part of its
                    ' settings copied.
                    On Error Resume Next
                    f.Formatage()
                    f.Dessin1.EchDessin = p.Dessin1.EchDessin
                    ' This must come after EchDessin is copied, because the product uses it. For
                    ' example, 0.5 × 2 × 1.5 gives 1.5.
                    f.Dessin1.RapportGlobal = f.Dessin1.EchDessin * f.Dessin1.EchEcran * f.Dessin1.Zoom
                    f.Dessin1.CentrageH = p.Dessin1.CentrageH
                    f.Dessin1.CentrageV = p.Dessin1.CentrageV
                    f.Dessin1.H0 = p.Dessin1.H0
                    f.Dessin1.V0 = p.Dessin1.V0
                    f.Dessin1.Encadrement()
                    f.Refresh()
                    f.HelpProvider1.SetHelpKeyword(f, "Fenêtres : Nouveau dessin")
            End Select
        Else
            FeuilleDessin = New Planche
            FeuilleDessin.MdiParent = Me
            ' This is the same starting matrix as for a sheet with no source: 3×3, all zero except
            ' (0,0)=1, (2,1)=1 and (1,2)=-1.
            ReDim FeuilleDessin.Dessin1.Matrice(2, 2)
            FeuilleDessin.Dessin1.Matrice(0, 0) = 1
            FeuilleDessin.Dessin1.Matrice(2, 1) = 1
            FeuilleDessin.Dessin1.Matrice(1, 2) = -1
            FeuilleDessin.Dessin1.Profondeur = NuméroPlanche
            Voir3D = True
            FeuilleDessin.Show()
            ' From here on, errors in formatting or refresh are ignored and the new sheet stays
            ' open.
            On Error Resume Next
            FeuilleDessin.Formatage()
            FeuilleDessin.Refresh()
            FeuilleDessin.HelpProvider1.SetHelpKeyword(FeuilleDessin, "Fenêtres : Nouveau dessin")
        End If
    End Sub
    '
    Private Sub MnuFichierNouveau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFichierNouveau.Click
        '
        HelpProvider1.SetHelpKeyword(Me, "Nouveau")

        If Me.ActiveMdiChild Is Nothing Then
        Else
            ' Yes saves first, Cancel leaves the project untouched, and No discards it.
            Dim msg As MsgBoxResult = MsgBox("Enregistrer le projet en cours", _
                MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, _
                "Nouveau projet")
            If msg = MsgBoxResult.Yes Then
                ' A project still named "Nouveau" has no file yet, so the Save As dialog is used
                ' to choose one instead of writing to a default path. Fichier is set only by a save
                ' done there; without one the project is kept, as with Cancel.
                If Racine = "Nouveau" Then
                    Fichier = ""
                    MnuFichierEnregistrer.PerformClick()
                    If Fichier = "" Then Exit Sub
                Else
                    Sauvegarde(DernierChemin & "\" & Racine & ".cao")
                End If
            End If
            If msg = MsgBoxResult.Cancel Then Exit Sub
            '
            Dim f As Form
            For Each f In Me.MdiChildren
                f.Dispose()
                f.Close()
            Next
            Me.Text = Appli
        End If
        '
        Géométrie = New Collection
        Symboles = New Collection
        Traçabilité = New Collection
        PetitPoucet()
        NuméroPlanche = 0
        '
        Racine = "Nouveau"
        ' Fichier is formed from DernierChemin and Racine, as the save paths are.
        Fichier = DernierChemin & "\" & Racine & ".cao"
        Me.Text = Racine
        '
        Dim Réglages As FeuilleOptions
        Réglages = New FeuilleOptions
        Réglages.ShowDialog()
        Réglages.Dispose()
        '
    End Sub
    '
    Private Sub MnuFichierEnregistrer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFichierEnregistrer.Click
        '
        HelpProvider1.SetHelpKeyword(Me, "Enregistrer")
        '
        Dim b As SaveFileDialog
        b = New SaveFileDialog
        b.InitialDirectory = DernierChemin
        b.FileName = Racine
        b.Title = "ENREGISTRER"
        b.Filter = "Fichiers de dessin (*.cao)|*.cao"
        If b.ShowDialog() = DialogResult.OK Then
            ' The comparison is exact and case-sensitive, so a name ending in ".CAO" is refused.
            If System.IO.Path.GetExtension(b.FileName) = ".cao" Then
                Fichier = b.FileName
                Sauvegarde(b.FileName)
            Else
                MsgBox(System.IO.Path.GetFileName(b.FileName) & vbCr _
                    & "Nom de fichier incorrect" & vbCr _
                    & "(extension .cao attendue)", MsgBoxStyle.Critical, "FICHIER")
            End If
        End If
        ' The dialog is released on every path, whether the save was done, refused or cancelled.
        b.Dispose()
        '
    End Sub
    '
    ''' <summary>
    ''' Sets what the other windows read from the start: Fmère, the recent files and the automatic
    ''' reopening kept in the settings, the last folder and a starting space.
    ''' </summary>
    Private Sub FeuilleMère_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' RécentsUpdate, FeuilleOptions, Planche and QuatreVues reach this window through Fmère.
        Fmère = Me
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
        Me.Text = Appli
        '
        ' The list is read back in the order RécentsUpdate saved it, newest first.
        FichiersRécents = New Collection
        Dim j As Integer
        For j = 1 To CInt(GetSetting(Appli, "Récents", "Liste", "0"))
            FichiersRécents.Add(GetSetting(Appli, "Récents", "Fichier" & j, ""))
        Next j
        ' FeuilleOptions saves this choice under the same key.
        OptionChargementInitialAutomatique = CBool(GetSetting(Appli, "Options", "ChargementAutomatique", "False"))
        '
        ' The rule of Lecture: MesPlans if it exists, otherwise MesDocuments.
        If System.IO.Directory.Exists(MesPlans) Then DernierChemin = MesPlans Else DernierChemin = MesDocuments
        ' The space shown by default in FeuilleOptions. With every bound at 0 the 3D views would get
        ' a scale of 0.
        Espace = New StructureEspace(-100, 100, -100, 100, -100, 100)
        '
        ' Automatic reopening of the newest file, when the option is set and the file is still there.
        If OptionChargementInitialAutomatique And FichiersRécents.Count > 0 Then
            If System.IO.File.Exists(FichiersRécents(1)) Then Lecture(FichiersRécents(1))
        End If
    End Sub
    '
    Private Sub MnuFichierOuvrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFichierOuvrir.Click
        '
        HelpProvider1.SetHelpKeyword(Me, "Ouvrir")
        '
        Dim b As OpenFileDialog
        b = New OpenFileDialog
        b.InitialDirectory = DernierChemin
        b.Title = "OUVRIR"
        ' "Tous les fichiers" lets an older micoplan3.1 file be chosen. Lecture sorts files by header.
        b.Filter = "Fichiers de dessin (*.cao)|*.cao|Tous les fichiers (*.*)|*.*"
        If b.ShowDialog() = DialogResult.OK Then
            Fichier = b.FileName
            Lecture(b.FileName)
        End If
        b.Dispose()
        '
    End Sub
    '
    Private Sub MnuFichierDernier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFichierDernier.Click
        HelpProvider1.SetHelpKeyword(Me, "Dernier")
        ' The newest file is the first of the recent list, so the first Récents item opens it, or
        ' reports it when it is gone.
        MnuFichierRécent1.PerformClick()
    End Sub
    '
    ''' <summary>
    ''' One handler for the eight Récents items. The position comes from the clicked item: while a
    ''' window is open, the menu shown is a merged copy, and its items are not these fields.
    ''' </summary>
    Private Sub MnuFichierRécent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuFichierRécent1.Click, MnuFichierRécent2.Click, MnuFichierRécent3.Click, MnuFichierRécent4.Click, MnuFichierRécent5.Click, MnuFichierRécent6.Click, MnuFichierRécent7.Click, MnuFichierRécent8.Click
        HelpProvider1.SetHelpKeyword(Me, "Récents")
        Dim N As Integer = CType(sender, MenuItem).Index + 1
        If N > FichiersRécents.Count Then Exit Sub
        ' The path is copied first: Lecture calls RécentsUpdate, which reorders the list.
        Dim Chemin As String = FichiersRécents(N)
        If System.IO.File.Exists(Chemin) Then
            Fichier = Chemin
            Lecture(Chemin)
        Else
            MsgBox(Chemin & vbCr & "Fichier introuvable", MsgBoxStyle.Critical, "FICHIER")
            ' The missing file leaves the list, in memory and in the settings, as RécentsUpdate
            ' writes them.
            FichiersRécents.Remove(N)
            SaveSetting(Appli, "Récents", "Liste", FichiersRécents.Count)
            For j As Integer = 1 To FichiersRécents.Count
                SaveSetting(Appli, "Récents", "Fichier" & j, FichiersRécents(j))
            Next j
        End If
    End Sub
    '
    Private Sub MnuFichierRécents_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFichierRécents.Select
        HelpProvider1.SetHelpKeyword(Me, "Récents")
        ' One visible item per recent file, newest first. The items are those of the menu that
        ' raised the event, which is a merged copy while a window is open.
        Dim Récents As MenuItem = CType(sender, MenuItem)
        Dim k As Integer
        For k = 1 To Récents.MenuItems.Count
            Récents.MenuItems(k - 1).Visible = k <= FichiersRécents.Count
            If k <= FichiersRécents.Count Then Récents.MenuItems(k - 1).Text = FichiersRécents(k)
        Next k
    End Sub
    '
    Private Sub MnuFichier_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFichier.Click, MnuFichier.Select
        HelpProvider1.SetHelpKeyword(Me, "Fichier")
        ' The items are taken from the menu that raised the event, at the places they hold here.
        Dim Fichiers As MenuItem = CType(sender, MenuItem)
        Fichiers.MenuItems(MnuFichierEnregistrer.Index).Enabled = Géométrie.Count > 0 Or Me.MdiChildren.Length > 0
        Fichiers.MenuItems(MnuFichierDernier.Index).Enabled = FichiersRécents.Count > 0
        Fichiers.MenuItems(MnuFichierRécents.Index).Enabled = FichiersRécents.Count > 0
    End Sub
    '
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Effacer la liste des fichiers récents, in memory and in the settings that Load reads.
        FichiersRécents = New Collection
        SaveSetting(Appli, "Récents", "Liste", FichiersRécents.Count)
    End Sub
    '
    Private Sub MenuContextuel_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuContextuel.Popup
        MenuItem1.Enabled = FichiersRécents.Count > 0
    End Sub
    '
    Private Sub MnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuOptions.Click
        HelpProvider1.SetHelpKeyword(Me, "Options")
        Dim Options As New FeuilleOptions
        Options.ShowDialog()
        Options.Dispose()
        ' As the 3D window's own Options does, its views are framed again for the new space, and
        ' every window is repainted with the new colours.
        Dim f As Form
        For Each f In Me.MdiChildren
            If f.GetType.ToString = "Vallevo.QuatreVues" Then Vues4.Cadrage()
            f.Refresh()
        Next
    End Sub
    '
    Private Sub MnuFenêtres_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFenêtres.Select
        HelpProvider1.SetHelpKeyword(Me, "Fenêtres")
        ' Espace 3D opens at most one 3D window, so it is offered only while none is open.
        Dim TrouvéVues4 As Boolean = False
        Dim c As Form
        For Each c In Me.MdiChildren
            If c.GetType.ToString = "Vallevo.QuatreVues" Then TrouvéVues4 = True
        Next
        CType(sender, MenuItem).MenuItems(MnuFenêtreEspace3D.Index).Enabled = Not TrouvéVues4
    End Sub
    '
    Private Sub MnuGuide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuGuide.Click
        '
        System.Windows.Forms.Help.ShowHelp(Me, ChmPath & "\Vallevo.chm", HelpNavigator.TableOfContents)
        '
    End Sub
    '
    Private Sub MnuNorme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuNorme.Click
        ' The norms file that EditeurNorme opens.
        System.Windows.Forms.Help.ShowHelp(Me, ChmPath & "\Normalisation.chm")
        '
    End Sub
    '
    Private Sub FeuilleMère_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview also brings here the keys typed in the windows. Ctrl+O, Ctrl+S and Ctrl+N open,
        ' save and start a project as the Fichier menu does.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.O : MnuFichierOuvrir.PerformClick() : e.Handled = True
                Case Keys.S : MnuFichierEnregistrer.PerformClick() : e.Handled = True
                Case Keys.N : MnuFichierNouveau.PerformClick() : e.Handled = True
            End Select
        End If
    End Sub
    '
    ''' <summary>
    ''' True while a close started by WM_CLOSE goes on, once the save question has been answered.
    ''' </summary>
    Private SauvegardeProposée As Boolean = False
    '
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_CLOSE (&H10) comes before every Closing event, and WinForms raises the sheets' Closing
        ' before this window's own. The save question is therefore asked here first, and Cancel
        ' stops the close before any sheet asks about its elements.
        If m.Msg = &H10 Then
            Dim Fermeture As New System.ComponentModel.CancelEventArgs
            FeuilleMère_Closing(Me, Fermeture)
            If Fermeture.Cancel Then Exit Sub
            SauvegardeProposée = True
            MyBase.WndProc(m)
            ' A sheet may still refuse to close. The next close then asks again.
            SauvegardeProposée = False
            Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub
    '
    Private Sub FeuilleMère_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '
        HelpProvider1.SetHelpKeyword(Me, "Quitter")
        ' Already asked by WndProc for this close.
        If SauvegardeProposée Then Exit Sub
        '
        If Me.ActiveMdiChild Is Nothing Then
        Else
            ' The question of Nouveau. Yes saves first, No quits without saving, and Cancel keeps
            ' the project open.
            Dim msg As MsgBoxResult = MsgBox("Enregistrer le projet en cours", _
                MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, _
                "Quitter")
            If msg = MsgBoxResult.Yes Then
                If Racine = "Nouveau" Then
                    ' As in Nouveau: no save done in the dialog keeps the program open, as Cancel does.
                    Fichier = ""
                    MnuFichierEnregistrer.PerformClick()
                    If Fichier = "" Then e.Cancel = True
                Else
                    Sauvegarde(DernierChemin & "\" & Racine & ".cao")
                End If
            End If
            If msg = MsgBoxResult.Cancel Then e.Cancel = True
        End If
        '
    End Sub
    '
End Class
