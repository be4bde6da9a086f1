' Figure commands and a centre-of-gravity computation for the drawing sheet form. CentreDeGravité
' sweeps vertical lines across the contour in ModuleGlobal.Contour and adds the resulting centre
' as a new point to ModuleGlobal.Géométrie. The menu handlers only set ModuleGlobal.Mode, a
' tooltip and a help keyword. Assembling and bursting figures then work on the Lien field of each
' geometric element: 0 means free, and any other value is the number of the figure that owns the
' element. Assembling edits GéométrieNouvelle, a copy of Géométrie taken when the command starts,
' while EclaterFigure edits Géométrie directly.
Option Strict Off
Option Explicit On 
Imports System.Drawing.Printing
Partial Public Class Planche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Approximates the centroid of the closed contour by slicing it into vertical chords. Each
    ''' chord inside the shape adds its length times its midpoint to Mx and My, and its length to
    ''' ModuleGlobal.Surf. The centre is the weighted mean of those midpoints.
    ''' </summary>
    Private Sub CentreDeGravité()
        'Calcule du centre de gravité
        Dim Mx, My As Double
        Dim A, B As ModuleGéométrie.Droite
        Dim Lg As Double
        Dim Milieu As New ModuleGéométrie.Coordonnées
        Dim Minimum As Double
        Dim Maximum As Double

        ' Surf is summed again from zero on each call because it is the divisor for the final
        ' centre.
        ModuleGlobal.Surf = 0
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        'Balayage par quadrillage
        B = New ModuleGéométrie.Droite(0, 1)
        ' The scan line spans the full paper height, converted to drawing units through EchDessin.
        ' Only its X changes from one step to the next.
        B.Pt0.Y = Dessin1.CentrageV / Dessin1.EchDessin
        B.Pt0.Z = Dessin1.Profondeur
        B.Pt1.Y = (Dessin1.CentrageV - Dessin1.HauteurPapier) / Dessin1.EchDessin
        B.Pt1.Z = Dessin1.Profondeur
        Progression.Visible = True
        Progression.Minimum = 0
        ' The bar's range is the paper width in drawing units. In the loop the value is offset by
        ' CentrageH/EchDessin so that it starts at 0.
        Progression.Maximum = (Dessin1.LargeurPapier - Dessin1.CentrageH) / Dessin1.EchDessin + Dessin1.CentrageH / Dessin1.EchDessin
        Minimum = -Dessin1.CentrageH / Dessin1.EchDessin
        Maximum = (Dessin1.LargeurPapier - Dessin1.CentrageH) / Dessin1.EchDessin
        ' Each step is one paper unit converted to drawing units. For example, with EchDessin 2,
        ' LargeurPapier 200 and CentrageH 100, P runs from -50 to 50 by 0.5, which gives 201 scan
        ' lines.
        For P As Double = Minimum To Maximum Step 1 / Dessin1.EchDessin
            Progression.Value = P + Dessin1.CentrageH / Dessin1.EchDessin
            B.Pt0.X = P
            B.Pt1.X = P
            Dim Intersection As New ModuleGéométrie.Coordonnées(P, 0, Dessin1.Profondeur)
            Dim Croisements As New Collection
            ' Every element is first moved into the sheet's frame with Monter and Dessin1.Matrice,
            ' so the X and Y compared with P are sheet coordinates.
            For Each G As Object In ModuleGlobal.Contour
                ' GetType.ToString returns the namespace-qualified name, with "+" before a nested
                ' type. Renaming the namespace or a type silently stops it from matching, and any
                ' element of another type adds no crossing.
                Select Case G.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Droite"
                        A = CType(ModuleGéométrie.Monter(G, Dessin1.Matrice, New ModuleGéométrie.Vecteur), ModuleGéométrie.Droite)
                        ' The comparisons are strict, so a vertical segment never reaches the
                        ' division below. A crossing that falls exactly on a vertex is counted by
                        ' neither of the two segments that meet there.
                        If P > A.Pt0.X And P < A.Pt1.X Or P > A.Pt1.X And P < A.Pt0.X Then
                            ' This is linear interpolation along the segment. For example, for
                            ' (0,0)-(2,4) and P = 0.5, Y = 0 + 0.5/2*4 = 1.
                            Intersection.Y = A.Pt0.Y + (P - A.Pt0.X) / (A.Pt1.X - A.Pt0.X) * (A.Pt1.Y - A.Pt0.Y)
                            Croisements.Add(Intersection)
                        End If
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        Dim CercleTmp As ModuleGéométrie.Cercle = CType(ModuleGéométrie.Monter(G, Dessin1.Matrice, New ModuleGéométrie.Vecteur), ModuleGéométrie.Cercle)
                        A = New ModuleGéométrie.Droite(0, 1)
                        For I As Integer = 1 To CercleTmp.Points.Count - 1
                            A.Pt0 = CType(CercleTmp.Points(I), ModuleGéométrie.Coordonnées)
                            A.Pt1 = CType(CercleTmp.Points(I + 1), ModuleGéométrie.Coordonnées)
                            If P > A.Pt0.X And P < A.Pt1.X Or P > A.Pt1.X And P < A.Pt0.X Then
                                Intersection.Y = A.Pt0.Y + (P - A.Pt0.X) / (A.Pt1.X - A.Pt0.X) * (A.Pt1.Y - A.Pt0.Y)
                                Croisements.Add(Intersection)
                            End If
                        Next
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        Dim LTTmp As ModuleGéométrie.CourbeLT = CType(ModuleGéométrie.Monter(G, Dessin1.Matrice, New ModuleGéométrie.Vecteur), ModuleGéométrie.CourbeLT)
                        A = New ModuleGéométrie.Droite(0, 1)
                        For I As Integer = 1 To LTTmp.Points.Count - 1
                            A.Pt0 = CType(LTTmp.Points(I), ModuleGéométrie.Coordonnées)
                            A.Pt1 = CType(LTTmp.Points(I + 1), ModuleGéométrie.Coordonnées)
                            If P > A.Pt0.X And P < A.Pt1.X Or P > A.Pt1.X And P < A.Pt0.X Then
                                Intersection.Y = A.Pt0.Y + (P - A.Pt0.X) / (A.Pt1.X - A.Pt0.X) * (A.Pt1.Y - A.Pt0.Y)
                                Croisements.Add(Intersection)
                            End If
                        Next
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        Dim CourbeTmp As ModuleGéométrie.Bézier = CType(ModuleGéométrie.Monter(G, Dessin1.Matrice, New ModuleGéométrie.Vecteur), ModuleGéométrie.Bézier)
                        A = New ModuleGéométrie.Droite(0, 1)
                        ' The Bézier curve is sliced through its sampled Lieu points, in the same
                        ' way as the polylines above.
                        For I As Integer = 1 To CourbeTmp.Lieu.Count - 1
                            A.Pt0 = CType(CourbeTmp.Lieu(I), ModuleGéométrie.Coordonnées)
                            A.Pt1 = CType(CourbeTmp.Lieu(I + 1), ModuleGéométrie.Coordonnées)
                            If P > A.Pt0.X And P < A.Pt1.X Or P > A.Pt1.X And P < A.Pt0.X Then
                                Intersection.Y = A.Pt0.Y + (P - A.Pt0.X) / (A.Pt1.X - A.Pt0.X) * (A.Pt1.Y - A.Pt0.Y)
                                Croisements.Add(Intersection)
                            End If
                        Next

                End Select
                ' DoEvents keeps the form responsive during the long sweep. If Contour has been
                ' emptied meanwhile, the jump skips the centre computation, so no point is added.
                System.Windows.Forms.Application.DoEvents()
                If ModuleGlobal.Contour.Count = 0 Then GoTo FinBalayage
            Next
            If Croisements.Count <> 0 Then
                ' The crossings are copied into a 0-based array so they can be sorted by position.
                Dim Tableau(Croisements.Count - 1) As ModuleGéométrie.Coordonnées

                For I As Integer = 0 To UBound(Tableau)
                    Tableau(I) = CType(Croisements(I + 1), ModuleGéométrie.Coordonnées)
                Next
                ' A bubble sort on ascending Y, so that consecutive crossings bound alternating
                ' inside and outside stretches of the scan line.
                For I As Integer = 0 To UBound(Tableau)
                    For J As Integer = 0 To UBound(Tableau) - 1
                        If Tableau(J).Y > Tableau(J + 1).Y Then
                            Intersection = Tableau(J + 1)
                            Tableau(J + 1) = Tableau(J)
                            Tableau(J) = Intersection
                        End If
                    Next
                Next
                Croisements = New Collection
                For I As Integer = 0 To UBound(Tableau)
                    Croisements.Add(Tableau(I))
                Next
                ' Crossings 1-2, 3-4 and so on are treated as inside chords. With an odd count,
                ' the last crossing has no partner and is ignored.
                For I As Integer = 1 To Croisements.Count Step 2
                    If I + 1 <= Croisements.Count Then
                        B = New ModuleGéométrie.Droite(0, 1)
                        B.Pt0 = CType(Croisements(I), ModuleGéométrie.Coordonnées)
                        B.Pt1 = CType(Croisements(I + 1), ModuleGéométrie.Coordonnées)
                        Milieu = B.Milieu
                        Lg = B.Longueur
                        ' For example, for a square from (0,0) to (2,2), the scan at P = 1 crosses
                        ' Y = 0 and Y = 2. That chord has length 2 and midpoint (1,1), so it adds
                        ' 2 to Mx, 2 to My and 2 to Surf.
                        Mx += Lg * Milieu.X
                        My += Lg * Milieu.Y
                        ModuleGlobal.Surf += Lg
                    End If
                Next I
            End If
        Next
        Progression.Visible = False
        ModuleGlobal.Point1 = New ModuleGéométrie.Point3D
        ' The chord spacing is the same for every slice, so it cancels out of this ratio. Lengths
        ' alone are enough to weight the slices.
        ModuleGlobal.Point1.X = Mx / ModuleGlobal.Surf
        ModuleGlobal.Point1.Y = My / ModuleGlobal.Surf
        ModuleGlobal.Point1.Z = Dessin1.Profondeur
        ' The centre is taken back from the sheet frame with Démonter, the counterpart of the
        ' Monter used on the contour, before it is stored as a geometric point.
        ModuleGlobal.Point1 = CType(ModuleGéométrie.Démonter(ModuleGlobal.Point1, Dessin1.Matrice, New ModuleGéométrie.Vecteur), ModuleGéométrie.Point3D)
        ModuleGlobal.Géométrie.Add(ModuleGlobal.Point1)
' Both the normal path and the early exit end here, so the cursor and progress bar are always
' restored.
FinBalayage:
        Windows.Forms.Cursor.Current = Cursors.Default
        Progression.Visible = False
    End Sub

    ''' <summary>
    ''' Leaving the form clears the pending command, so a later click is not read as part of it.
    ''' </summary>
    Private Sub Planche_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ModuleGlobal.Mode = ""
    End Sub

    Private Sub MnuFigure_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFigure.Select
        MenuInitialise()
        Me.HelpProvider1.SetHelpKeyword(Me, "Figures")
        ' Turning off the 3D view and the erased-element view, then refreshing, makes sure the
        ' figure commands work on the normal view.
        If ModuleGlobal.Voir3D = True Or ModuleGlobal.VoirEffacés = True Then
            ModuleGlobal.Voir3D = False
            ModuleGlobal.VoirEffacés = False
            Me.Refresh()
        End If
        Dans = Dessin1.Dans
        ' This list of pickable kinds is what AssemblerFigure passes to Repère as the selection
        ' filter.
        Entités = "Point Droite Cercle Courbe de Bézier Courbe JaltaRio "

        Me.ContextMenu = Me.MenuSélectionner
        ' Assembling is offered only when Dans holds at least two entries.
        If Dans.Count < 2 Then
            Me.MnuAssemblerFigure.Enabled = False
        Else
            Me.MnuAssemblerFigure.Enabled = True
        End If
        ' Modify and burst need at least one figure, and merge needs two or more.
        Dim NombreFigures As Integer = Me.NombreFigures()
        If NombreFigures = 0 Then
            Me.MnuModifierFigure.Enabled = False
            Me.MnuEclaterFigure.Enabled = False
        Else
            Me.MnuModifierFigure.Enabled = True
            Me.MnuEclaterFigure.Enabled = True
        End If
        If NombreFigures > 1 Then
            Me.MnuFusionnerFigures.Enabled = True
        Else
            Me.MnuFusionnerFigures.Enabled = False
        End If
        MontrerMenu(sender, MnuFigure)
    End Sub

    Private Sub MnuAssemblerFigure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuAssemblerFigure.Click
        '
        ' Début ASSEMBLAGE d'une figure
        '
        ModuleGlobal.Mode = "Assembler une figure"    'Une figure est un ensemble d'éléments géométriques
        '
        ' Création d'une collection de travail
        '
        GéométrieNouvelle = New Collection
        ' GéométrieNouvelle is filled element by element, so AssemblerFigure can rewrite entries
        ' without touching Géométrie.
        For Each Appartient As Object In ModuleGlobal.Géométrie
            GéométrieNouvelle.Add(Appartient)
        Next
        '
        ' affectation d'un Niveau à la figure courante
        '
        ModuleGlobal.FigureCourante = NouvelleFigure(ModuleGlobal.Géométrie)
        '
        ' sélection d'éléments à assembler à la figure courante
        '
        AfficheInfoBulle("Sélectionner les éléments géométriques à assembler")
        Me.HelpProvider1.SetHelpKeyword(Me, "Assembler une figure")
        Me.Refresh()
    End Sub

    Private Sub AssemblerFigure()
        ' A starts as the Entités list. The cases below can only match if Repère writes back the
        ' picked kind, or "Rien" when nothing was hit.
        Dim A As String = Entités
        Rep = ModuleGéométrie.Repère(A, Où, Près, Sauf, Dans)
        Select Case A
            Case "Rien"
                Exit Sub
            Case "Point"
                ' Rep is used as the picked element's position in GéométrieNouvelle.
                ModuleGlobal.Point1 = CType(GéométrieNouvelle(Rep), ModuleGéométrie.Point3D)
                ' An element with Lien 0 is free, so it is highlighted with Voir and given the
                ' current figure number.
                If ModuleGlobal.Point1.Lien = 0 Then
                    Voir(ModuleGlobal.Point1)
                    ModuleGlobal.Point1.Lien = ModuleGlobal.FigureCourante
                    ' The updated element is removed and added again before position Rep, which
                    ' keeps its place in the collection. The same write-back is repeated for each
                    ' kind below.
                    GéométrieNouvelle.Remove(Rep)
                    GéométrieNouvelle.Add(ModuleGlobal.Point1, , Rep)
                    ModuleGlobal.Point1 = New ModuleGéométrie.Point3D
                    ' Adding Rep to Sauf keeps an element that has already been taken from being
                    ' picked again.
                    Sauf.Add(Rep)
                Else
                    ' The message title shows the number of the figure that already owns the
                    ' element.
                    MsgBox("Ce point appartient déjà à une autre figure", MsgBoxStyle.Information, "FIGURE " & CStr(ModuleGlobal.Point1.Lien))
                End If
            Case "Droite"
                ModuleGlobal.Droite1 = CType(GéométrieNouvelle(Rep), ModuleGéométrie.Droite)
                If ModuleGlobal.Droite1.Lien = 0 Then
                    Voir(ModuleGlobal.Droite1)
                    ModuleGlobal.Droite1.Lien = ModuleGlobal.FigureCourante
                    GéométrieNouvelle.Remove(Rep)
                    GéométrieNouvelle.Add(ModuleGlobal.Droite1, , Rep)
                    ModuleGlobal.Droite1 = New ModuleGéométrie.Droite
                    Sauf.Add(Rep)
                Else
                    MsgBox("Cette droite appartient déjà à une autre figure", MsgBoxStyle.Information, "FIGURE " & CStr(ModuleGlobal.Droite1.Lien))
                End If
            Case "Cercle"
                ModuleGlobal.Cercle1 = CType(GéométrieNouvelle(Rep), ModuleGéométrie.Cercle)
                If ModuleGlobal.Cercle1.Lien = 0 Then
                    Voir(ModuleGlobal.Cercle1)
                    ModuleGlobal.Cercle1.Lien = ModuleGlobal.FigureCourante
                    GéométrieNouvelle.Remove(Rep)
                    GéométrieNouvelle.Add(ModuleGlobal.Cercle1, , Rep)
                    ModuleGlobal.Cercle1 = New ModuleGéométrie.Cercle
                    Sauf.Add(Rep)
                Else
                    MsgBox("Ce cercle appartient déjà à une autre figure", MsgBoxStyle.Information, "FIGURE " & CStr(ModuleGlobal.Cercle1.Lien))
                End If
            Case "Courbe de Bézier"
                ModuleGlobal.Bézier1 = CType(GéométrieNouvelle(Rep), ModuleGéométrie.Bézier)
                If ModuleGlobal.Bézier1.Lien = 0 Then
                    Voir(ModuleGlobal.Bézier1)
                    ModuleGlobal.Bézier1.Lien = ModuleGlobal.FigureCourante
                    GéométrieNouvelle.Remove(Rep)
                    GéométrieNouvelle.Add(ModuleGlobal.Bézier1, , Rep)
                    ModuleGlobal.Bézier1 = New ModuleGéométrie.Bézier
                    Sauf.Add(Rep)
                Else
                    MsgBox("Cette courbe appartient déjà à une autre figure", MsgBoxStyle.Information, "FIGURE " & CStr(ModuleGlobal.Bézier1.Lien))
                End If
            Case "Courbe JaltaRio"
                ModuleGlobal.CourbeLT1 = CType(GéométrieNouvelle(Rep), ModuleGéométrie.CourbeLT)
                If ModuleGlobal.CourbeLT1.Lien = 0 Then
                    Voir(ModuleGlobal.CourbeLT1)
                    ModuleGlobal.CourbeLT1.Lien = ModuleGlobal.FigureCourante
                    GéométrieNouvelle.Remove(Rep)
                    GéométrieNouvelle.Add(ModuleGlobal.CourbeLT1, , Rep)
                    ModuleGlobal.CourbeLT1 = New ModuleGéométrie.CourbeLT
                    Sauf.Add(Rep)
                Else
                    MsgBox("Cette courbe appartient déjà à une autre figure", MsgBoxStyle.Information, "FIGURE " & CStr(ModuleGlobal.CourbeLT1.Lien))
                End If
        End Select
    End Sub

    Private Sub MnuEclaterFigure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEclaterFigure.Click
        ModuleGlobal.Mode = "Eclater une figure"
        AfficheInfoBulle("Sélectionner la figure à éclater")
        Me.HelpProvider1.SetHelpKeyword(Me, "Eclater figure")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Frees every element whose Lien equals Courante by setting it back to 0. Every element of a
    ''' listed kind is rewritten at its own index, whether it belonged to the figure or not.
    ''' </summary>
    Private Sub EclaterFigure(ByVal Courante As Long)
        For I As Integer = 1 To ModuleGlobal.Géométrie.Count
            Dim C As Object = ModuleGlobal.Géométrie(I)
            Select Case C.GetType.ToString
                Case "Vallevo.ModuleGéométrie+Point3D"
                    ModuleGlobal.Point1 = CType(ModuleGlobal.Géométrie(I), ModuleGéométrie.Point3D)
                    If ModuleGlobal.Point1.Lien = Courante Then ModuleGlobal.Point1.Lien = 0
                    ' The element is written back at index I, so the loop's indices still refer to
                    ' the same elements.
                    ModuleGlobal.Géométrie.Remove(I)
                    ModuleGlobal.Géométrie.Add(ModuleGlobal.Point1, , I)
                    ModuleGlobal.Point1 = New ModuleGéométrie.Point3D
                Case "Vallevo.ModuleGéométrie+Droite"
                    ModuleGlobal.Droite1 = CType(ModuleGlobal.Géométrie(I), ModuleGéométrie.Droite)
                    If ModuleGlobal.Droite1.Lien = Courante Then ModuleGlobal.Droite1.Lien = 0
                    ModuleGlobal.Géométrie.Remove(I)
                    ModuleGlobal.Géométrie.Add(ModuleGlobal.Droite1, , I)
                    ModuleGlobal.Droite1 = New ModuleGéométrie.Droite
                Case "Vallevo.ModuleGéométrie+Cercle"
                    ModuleGlobal.Cercle1 = CType(ModuleGlobal.Géométrie(I), ModuleGéométrie.Cercle)
                    If ModuleGlobal.Cercle1.Lien = Courante Then ModuleGlobal.Cercle1.Lien = 0
                    ModuleGlobal.Géométrie.Remove(I)
                    ModuleGlobal.Géométrie.Add(ModuleGlobal.Cercle1, , I)
                    ModuleGlobal.Cercle1 = New ModuleGéométrie.Cercle
                Case "Vallevo.ModuleGéométrie+Bézier"
                    ModuleGlobal.Bézier1 = CType(ModuleGlobal.Géométrie(I), ModuleGéométrie.Bézier)
                    If ModuleGlobal.Bézier1.Lien = Courante Then ModuleGlobal.Bézier1.Lien = 0
                    ModuleGlobal.Géométrie.Remove(I)
                    ModuleGlobal.Géométrie.Add(ModuleGlobal.Bézier1, , I)
                    ModuleGlobal.Bézier1 = New ModuleGéométrie.Bézier
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    ModuleGlobal.CourbeLT1 = CType(ModuleGlobal.Géométrie(I), ModuleGéométrie.CourbeLT)
                    If ModuleGlobal.CourbeLT1.Lien = Courante Then ModuleGlobal.CourbeLT1.Lien = 0
                    ModuleGlobal.Géométrie.Remove(I)
                    ModuleGlobal.Géométrie.Add(ModuleGlobal.CourbeLT1, , I)
                    ModuleGlobal.CourbeLT1 = New ModuleGéométrie.CourbeLT
            End Select
        Next
        ' After the links are cleared, PetitPoucet runs and the drawing is repainted.
        ModuleGlobal.PetitPoucet()
        Dessin1.Refresh()
    End Sub

    ''' <summary>
    ''' Only the mode, tooltip and help keyword are set here. The figure itself is chosen by the
    ''' next selection in this mode.
    ''' </summary>
    Private Sub MnuModifierFigure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuModifierFigure.Click
        ModuleGlobal.Mode = "Figure à Modifier"
        AfficheInfoBulle("Sélectionner la figure à modifier")
        Me.HelpProvider1.SetHelpKeyword(Me, "Modifier une figure")
        Me.Refresh()
    End Sub

End Class
