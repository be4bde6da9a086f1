' Saves and loads a drawing as a sequential text file using the Visual Basic Write and Input
' statements. Sauvegarde writes a header tag, the space bounds, display settings, colours as ARGB
' integers, the font, dimension and line styles, then each geometry object as its type name
' followed by its data, then the open child windows, then the links. Lecture reads the same fields
' in the same order, so a field added to one must be added at the same place in the other. Both
' update the recent-files list and, on success, the drawing name, last folder and window title.
Option Strict Off
Option Explicit On 
Imports System.Drawing
Imports System.IO
Imports System.Math
Imports System.Reflection



Partial Public Class FeuilleMère
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Output mode starts the file empty, and each value written here is read back, in the same
    ''' order, by Lecture.
    ''' </summary>
    Private Sub Sauvegarde(ByVal Fichier As String)

        ' FreeFile returns an unused file number, so this handle cannot collide with other files
        ' already open.
        Dim I As Integer = FreeFile()
        Dim MDI As Form

        RécentsUpdate(Fichier)
        FileOpen(I, Fichier, OpenMode.Output)
        Write(I, "MiCôSystème 1.5")
        Write(I, Espace.Xmini)
        Write(I, Espace.Xmaxi)
        Write(I, Espace.Ymini)
        Write(I, Espace.Ymaxi)
        Write(I, Espace.Zmini)
        Write(I, Espace.Zmaxi)
        Write(I, NuméroPlanche)
        Write(I, Unité)
        Write(I, TailleDesPoints)
        Write(I, TailleDesFlèches)
        Write(I, Marge)
        ' Colours are stored as signed ARGB integers and rebuilt with Color.FromArgb on reading,
        ' so the alpha channel is kept.
        Write(I, CouleurRéférentiels.ToArgb)
        Write(I, CouleurLigneRappel.ToArgb)
        Write(I, CouleurPoints.ToArgb)
        Write(I, CouleurDroites.ToArgb)
        Write(I, CouleurPapier.ToArgb)
        Write(I, CouleurCourbeBézier.ToArgb)
        Write(I, CouleurParDéfaut.ToArgb)
        Write(I, CouleurContourCarreau.ToArgb)
        Write(I, CouleurIsoCarreau.ToArgb)
        Write(I, CouleurCourbeLT.ToArgb)
        Write(I, CouleurTangente.ToArgb)
        Write(I, CouleurIsoSurfaceLT.ToArgb)
        Write(I, CouleurContourLT.ToArgb)
        Write(I, CouleurCercle.ToArgb)
        Write(I, CouleurPlan.ToArgb)
        Write(I, CouleurEffacé.ToArgb)


        EcrirePolice(I, Police)
        Write(I, FormatCote)
        Write(I, OrientationCote)
        EcrireStyle(I, StylePointillé)
        EcrireStyle(I, StyleMixte)

        'FICHIER GEOMETRIE
        Write(I, EpaisseurTraitFort)
        Write(I, EpaisseurTraitMoyen)
        Write(I, EpaisseurTraitFin)
        ' The count comes first so the reader knows how many type-name and data records follow.
        Write(I, Géométrie.Count)
        For Each X As Object In Géométrie

            ' The runtime type name, with '+' marking a nested type, is the record tag that
            ' Lecture matches in its own Select Case, so renaming a class or namespace stops
            ' existing files from loading.
            Write(I, X.GetType.ToString)

            ' An object of any other type gets only its name written and no data, and the reader
            ' skips an unmatched name without reading further, so the file stays aligned.
            Select Case X.GetType.ToString

                Case "Vallevo.ModuleGéométrie+Point3D"

                    EcrirePoint(I, X)

                Case "Vallevo.ModuleGéométrie+Droite"

                    EcrireDroite(I, X)

                Case "Vallevo.ModuleGéométrie+Cercle"

                    EcrireCercle(I, X)

                Case "Vallevo.ModuleGéométrie+Bézier"

                    EcrireBézier(I, X)

                Case "Vallevo.ModuleGéométrie+CourbeLT"

                    EcrireCourbeLT(I, X)

                Case "Vallevo.ModuleGéométrie+SurfaceBézier"

                    EcrireCarreau(I, X)

                Case "Vallevo.ModuleGéométrie+Surface"

                    EcrireSurface(I, X)

                Case "Vallevo.ModuleGéométrie+Plan"

                    EcrirePlan(I, X)

                Case "Vallevo.ModuleGéométrie+Cote"

                    EcrireCote(I, X)

                Case "Vallevo.ModuleGéométrie+Texte"

                    EcrireTexte(I, X)

                Case "Vallevo.ModuleGéométrie+Zone"

                    EcrireZone(I, X)

                Case "Vallevo.ModuleGéométrie+Symbole"

                    EcrireSymbole(I, X)

            End Select

        Next

        ' FICHIER QUATREVUES ET PLANCHE

        Write(I, UBound(MdiChildren))
        ' UBound is written, not the count. With two child windows the value is 1 and Lecture
        ' reads indices 0 to 1. With none it is -1 and the reader's loop does not run.
        For F As Integer = 0 To UBound(MdiChildren)

            MDI = MdiChildren(F)
            Write(I, MDI.GetType.ToString)

            ' Only these two window kinds carry data after their type name. Any other child window
            ' is recorded by name alone and ignored on reading.
            If MDI.GetType.ToString = "Vallevo.QuatreVues" Then EcrireQuatreVues3D(I, MDI)
            If MDI.GetType.ToString = "Vallevo.Planche" Then EcrirePlanche(I, MDI)


        Next


        ' Links come last. Lecture reads them only if the file has not ended, so files without
        ' this section still load.
        EcrireLien(I)

        FileClose(I)

        ' The name and folder change only when the file really exists after writing.
        If File.Exists(Fichier) Then
            Racine = Path.GetFileNameWithoutExtension(Fichier)
            DernierChemin = Path.GetDirectoryName(Fichier)
        End If

        Text = Racine

    End Sub

    ''' <summary>
    ''' Reads a file written by Sauvegarde, or hands an older micoplan3.1 file to LireMiCôPlan3.
    ''' Anything else is reported and the drawing is left as it was.
    ''' </summary>
    Private Sub Lecture(ByVal Fichier As String)

        Dim N, Nombre, F, MaxVu, I As Integer

        I = FreeFile()


        Dim FC As String = ""
        Dim T As String = ""

        RécentsUpdate(Fichier)
        FileOpen(I, Fichier, OpenMode.Input)
        ' The first field is the header tag. Any text containing MiCôSystème is accepted, whatever
        ' version follows it.
        Input(I, FC)
        ' Only a recognised file becomes the current one: a rejected one leaves the name, the title
        ' and the last folder as they were.
        If File.Exists(Fichier) And (InStr(FC, "MiCôSystème") > 0 Or FC = "micoplan3.1") Then
            Racine = Path.GetFileNameWithoutExtension(Fichier)
            DernierChemin = Path.GetDirectoryName(Fichier)
            ' A file opened from the program folder does not become the last folder. MesPlans is
            ' used when it exists, otherwise MesDocuments.
            If DernierChemin = ProgFile Then
                If Directory.Exists(MesPlans) Then DernierChemin = MesPlans Else DernierChemin = MesDocuments
            End If
            Text = Racine
        End If

        'LECTURE SI C'EST UN FICHIER GEOMETRIE
        If InStr(FC, "MiCôSystème") > 0 Then

            Input(I, Espace.Xmini)
            Input(I, Espace.Xmaxi)
            Input(I, Espace.Ymini)
            Input(I, Espace.Ymaxi)
            Input(I, Espace.Zmini)
            Input(I, Espace.Zmaxi)
            Input(I, NuméroPlanche)
            Input(I, Unité)
            Input(I, TailleDesPoints)
            Input(I, TailleDesFlèches)
            Input(I, Marge)
            Input(I, N)
            CouleurRéférentiels = Color.FromArgb(N)
            Input(I, N)
            CouleurLigneRappel = Color.FromArgb(N)
            Input(I, N)
            CouleurPoints = Color.FromArgb(N)
            Input(I, N)
            CouleurDroites = Color.FromArgb(N)
            Input(I, N)
            CouleurPapier = Color.FromArgb(N)
            Input(I, N)
            CouleurCourbeBézier = Color.FromArgb(N)
            Input(I, N)
            CouleurParDéfaut = Color.FromArgb(N)
            ' A stored default colour equal to opaque RGB (0,125,0) is replaced by black. Every
            ' other value is kept as read.
            If CouleurParDéfaut.Equals(Color.FromArgb(0, 125, 0)) Then CouleurParDéfaut = Color.Black
            Input(I, N)
            CouleurContourCarreau = Color.FromArgb(N)
            Input(I, N)
            CouleurIsoCarreau = Color.FromArgb(N)
            Input(I, N)
            CouleurCourbeLT = Color.FromArgb(N)
            Input(I, N)
            CouleurTangente = Color.FromArgb(N)
            Input(I, N)
            CouleurIsoSurfaceLT = Color.FromArgb(N)
            Input(I, N)
            CouleurContourLT = Color.FromArgb(N)
            Input(I, N)
            CouleurCercle = Color.FromArgb(N)
            Input(I, N)
            CouleurPlan = Color.FromArgb(N)
            Input(I, N)
            CouleurEffacé = Color.FromArgb(N)

            Police = LirePolice(I)

            Input(I, FormatCote)
            Input(I, OrientationCote)

            LireStyle(I, StylePointillé)
            LireStyle(I, StyleMixte)

            Input(I, EpaisseurTraitFort)
            Input(I, EpaisseurTraitMoyen)
            Input(I, EpaisseurTraitFin)

            Input(I, Nombre)
            ' Both collections are replaced rather than added to, so objects from the previous
            ' drawing are dropped before reading.
            Géométrie = New Collection
            Symboles = New Collection
            For N = 1 To Nombre
                Input(I, T)
                Select Case T

                    Case "Vallevo.ModuleGéométrie+Point3D"

                        Géométrie.Add(LirePoint(I))

                    Case "Vallevo.ModuleGéométrie+Droite"

                        Géométrie.Add(LireDroite(I))

                    Case "Vallevo.ModuleGéométrie+Cercle"

                        Géométrie.Add(LireCercle(I))

                    Case "Vallevo.ModuleGéométrie+Bézier"

                        Géométrie.Add(LireBézier(I))

                    Case "Vallevo.ModuleGéométrie+CourbeLT"

                        Géométrie.Add(LireCourbeLT(I))

                    Case "Vallevo.ModuleGéométrie+SurfaceBézier"

                        Géométrie.Add(LireCarreau(I))

                    Case "Vallevo.ModuleGéométrie+Surface"

                        Géométrie.Add(LireSurface(I))

                    Case "Vallevo.ModuleGéométrie+Plan"

                        Géométrie.Add(LirePlan(I))

                    Case "Vallevo.ModuleGéométrie+Cote"

                        Géométrie.Add(LireCote(I))

                    Case "Vallevo.ModuleGéométrie+Texte"

                        Géométrie.Add(LireTexte(I))

                    Case "Vallevo.ModuleGéométrie+Zone"

                        Géométrie.Add(LireZone(I))

                    Case "Vallevo.ModuleGéométrie+Symbole"

                        Géométrie.Add(LireSymbole(I))
                        ' Collection indices start at 1, so Géométrie(Géométrie.Count) is the
                        ' symbol just added, which is then also recorded in Symboles.
                        Symboles.Add(Géométrie(Géométrie.Count))

                End Select

            Next

            ' Traçabilité starts empty each time the geometry is reloaded, before PetitPoucet is
            ' called.
            Traçabilité = New Collection
            PetitPoucet()

            ' Existing child windows are closed only when one of them is active. The windows
            ' stored in the file are then opened in their place.
            If ActiveMdiChild IsNot Nothing Then
                For Each FormEnf As Form In MdiChildren
                    FormEnf.Dispose()
                    FormEnf.Close()
                Next
            End If

            ' MaxVu is the UBound written by Sauvegarde, which is why the loop starts at 0.
            Input(I, MaxVu)

            For N = 0 To MaxVu

                Input(I, T)
                Select Case T
                    Case "Vallevo.QuatreVues"
                        Vues4 = LireQuatreVues3D(I)
                        Vues4.MdiParent = Me
                        Vues4.Show()
                    Case "Vallevo.Planche"
                        FeuilleDessin = LirePlanche(I)
                        FeuilleDessin.MdiParent = Me
                        FeuilleDessin.Show()
                        ' AdaptEcran is called only after the sheet is attached to this parent and
                        ' shown.
                        FeuilleDessin.AdaptEcran()
                End Select

            Next

            If Not EOF(I) Then

                ' Nombre is reused here as the count of link records.
                Input(I, Nombre)
                For F = 1 To Nombre
                    LireLien(I)
                Next

            End If

            ' autres fichiers
        ElseIf FC = "micoplan3.1" Then

            LireMiCôPlan3(I)

        Else
            ' The message names the file and shows the major, minor and build numbers of the
            ' running assembly.
            MsgBox(Fichier & vbCr & "Ce fichier n' est pas compatible avec MiCôSystème " & Assembly.GetExecutingAssembly.GetName.Version.Major & "." & Assembly.GetExecutingAssembly.GetName.Version.Minor & "." & Assembly.GetExecutingAssembly.GetName.Version.Build, MsgBoxStyle.Critical, "ERREUR")


        End If

        ' The file is closed on all three branches, including the rejected one.
        FileClose(I)


    End Sub


End Class
