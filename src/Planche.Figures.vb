Imports System.Io
Partial Public Class Planche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the clicked element. An element in the current figure is taken out (Lien 0), and a
    ''' free one joins it. An element in another figure is only reported and keeps its link.
    ''' </summary>
    Private Sub AjouterSupprimerFigure()
        Dim i As Object
        Dim Type As String
        ' Working on a copy leaves Entités unchanged whatever Repère does with its first argument.
        Dim EntitésProches As String = Entités
        Rep = Repère(EntitésProches, Où, Près, Sauf, Dans) ' On détermine les entités proches de "Où"
        ' With nothing near the click, no element is changed and no redraw happens.
        If EntitésProches = "Rien" Then Exit Sub ' On repère les entités les plus proches et on les sélectionne

        i = Géométrie(Rep)
        Type = i.GetType.ToString
        ' GetType.ToString gives the full name with "+" before a type nested in ModuleGéométrie,
        ' so renaming the namespace, the module or the type silently stops this match. An element
        ' of any other type is left untouched and nothing is redrawn.
        If Type = "Vallevo.ModuleGéométrie+Point3D" Then
            Point1 = CType(i, Point3D)
            If Point1.Lien = FigureCourante Then
                Point1.Lien = 0
            Else
                If Point1.Lien = 0 Then
                    Point1.Lien = FigureCourante ' pas dejà inclus
                Else
                    MsgBox("Cet élément appartient à une autre figure",
                    MsgBoxStyle.Information,
                    "FIGURE " & Point1.Lien)
                End If
            End If
            ' Removing, then adding with Before = Rep, writes the edited element back at the same
            ' index, so Rep and the indexes of all other elements stay valid.
            GéométrieNouvelle.Remove(Rep)
            GéométrieNouvelle.Add(Point1, , Rep) 'Nouvelle élément géo
            ' The selection is emptied before the redraw, so no element stays selected after the
            ' figure changes.
            EntitésSélectionnées = New Collection
            VoirFigure(FigureCourante, GéométrieNouvelle) 'Rafraichissement de la figure
            Refresh()
            Point1 = Nothing
        ElseIf Type = "Vallevo.ModuleGéométrie+Droite" Then
            Droite1 = CType(i, Droite)
            If Droite1.Lien = FigureCourante Then
                Droite1.Lien = 0
            Else
                If Droite1.Lien = 0 Then
                    Droite1.Lien = FigureCourante ' pas dejà inclus
                Else
                    MsgBox("Cet élément appartient à une autre figure",
                    MsgBoxStyle.Information, "FIGURE " & Droite1.Lien)
                End If
            End If
            GéométrieNouvelle.Remove(Rep)
            GéométrieNouvelle.Add(Droite1, , Rep) 'Nouvelle élément géo
            EntitésSélectionnées = New Collection
            VoirFigure(FigureCourante, GéométrieNouvelle) 'Rafraichissement de la figure
            Refresh()
            Droite1 = Nothing
        ElseIf Type = "Vallevo.ModuleGéométrie+Cercle" Then
            Cercle1 = CType(i, Cercle)
            If Cercle1.Lien = FigureCourante Then
                Cercle1.Lien = 0
            Else
                If Cercle1.Lien = 0 Then
                    Cercle1.Lien = FigureCourante ' pas dejà inclus
                Else
                    MsgBox("Cet élément appartient à une autre figure",
                    MsgBoxStyle.Information,
                    "FIGURE " & Cercle1.Lien)
                End If
            End If
            GéométrieNouvelle.Remove(Rep)
            GéométrieNouvelle.Add(Cercle1, , Rep) 'Nouvelle élément géo
            EntitésSélectionnées = New Collection
            VoirFigure(FigureCourante, GéométrieNouvelle) 'Rafraichissement de la figure
            Refresh()
            Cercle1 = Nothing
        ElseIf Type = "Vallevo.ModuleGéométrie+Bézier" Then
            Bézier1 = CType(i, Bézier)
            If Bézier1.Lien = FigureCourante Then
                Bézier1.Lien = 0
            Else
                If Bézier1.Lien = 0 Then
                    Bézier1.Lien = FigureCourante ' pas dejà inclus
                Else
                    MsgBox("Cet élément appartient à une autre figure",
                    MsgBoxStyle.Information,
                    "FIGURE " & Bézier1.Lien)
                End If
            End If
            GéométrieNouvelle.Remove(Rep)
            GéométrieNouvelle.Add(Bézier1, , Rep) 'Nouvelle élément géo
            EntitésSélectionnées = New Collection
            VoirFigure(FigureCourante, GéométrieNouvelle) 'Rafraichissement de la figure
            Refresh()
            Bézier1 = Nothing
        ElseIf Type = "Vallevo.ModuleGéométrie+CourbeLT" Then
            CourbeLT1 = CType(i, CourbeLT)
            If CourbeLT1.Lien = FigureCourante Then
                CourbeLT1.Lien = 0
            Else
                If CourbeLT1.Lien = 0 Then
                    CourbeLT1.Lien = FigureCourante ' pas dejà inclus
                Else
                    MsgBox("Cet élément appartient à une autre figure",
                    MsgBoxStyle.Information,
                    "FIGURE " & CourbeLT1.Lien)
                End If
            End If
            GéométrieNouvelle.Remove(Rep)
            GéométrieNouvelle.Add(CourbeLT1, , Rep) 'Nouvelle élément géo
            EntitésSélectionnées = New Collection
            VoirFigure(FigureCourante, GéométrieNouvelle) 'Rafraichissement de la figure
            Refresh()
            CourbeLT1 = Nothing
        End If
    End Sub

    Private Sub MnuFusionnerFigures_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFusionnerFigures.Click
        ' Only switches Mode and the hint; no figure is merged here.
        Mode = "Figure à fusionner"
        AfficheInfoBulle("Sélectionner une figure à fusionner")
        HelpProvider1.SetHelpKeyword(Me, "Fusionner figures")
        Refresh()
    End Sub
    ''' <summary>
    ''' Returns False when nothing is near the click or when the element found belongs to no figure.
    ''' </summary>
    Private Function SélectionnerFigure() As Boolean
        Dim i As Object
        Dim EntitésProches As String = Entités
        Rep = Repère(EntitésProches, Où, Près, Sauf, Dans)
        If EntitésProches = "Rien" Then Exit Function ' On repère les entités les plus proches et on les sélectionne
        i = Géométrie(Rep)
        ' FigureCourante is overwritten even when the element has no figure, so after a False
        ' result it holds a value that is not above 0.
        FigureCourante = LienFigure(i) ' figures existantes qu'à l'écran
        If FigureCourante > 0 Then ' On déffile l'entité element de la figure cliquée
            VoirFigure(FigureCourante, Géométrie)
            SélectionnerFigure = True
        Else
            MsgBox("Cet élémént géométrique n'est pas une figure",
            MsgBoxStyle.Information, "MODIFIER UNE FIGURE")
            SélectionnerFigure = False
        End If
    End Function
    ''' <summary>
    ''' Moves every element linked to the clicked figure into the current figure by rewriting its
    ''' Lien. Elements with Lien 0 or of another figure keep their link, and every element is stored
    ''' back at its own index.
    ''' </summary>
    Private Sub FusionnerFigures()
        Dim i As Integer ' i compteur
        Dim E As Object
        Dim NumFigSélect As Long
        Dim NomTypeEntités As String

        Dim EntitésProches As String = Entités
        Rep = Repère(EntitésProches, Où, Près, Sauf, Dans)
        If EntitésProches = "Rien" Then Exit Sub ' On repère les entités les plus proches et on les sélectionne
        E = Géométrie(Rep)
        NumFigSélect = LienFigure(E)
        If NumFigSélect > 0 Then ' On déffile l'entité element de la figure cliquée
            VoirFigure(NumFigSélect, Géométrie)
            For i = 1 To Géométrie.Count
                E = GéométrieNouvelle(i)
                NomTypeEntités = E.GetType.ToString
                If NomTypeEntités = "Vallevo.ModuleGéométrie+Point3D" Then
                    Point1 = CType(E, Point3D)
                    ' If the clicked figure is the current figure, Lien keeps the same number and
                    ' the figures are unchanged.
                    If Point1.Lien = NumFigSélect Then Point1.Lien = FigureCourante
                    GéométrieNouvelle.Remove(i)
                    GéométrieNouvelle.Add(Point1, , i) 'Nouvelle élément géo
                    Point1 = Nothing
                ElseIf NomTypeEntités = "Vallevo.ModuleGéométrie+Droite" Then
                    Droite1 = CType(E, Droite)
                    If Droite1.Lien = NumFigSélect Then Droite1.Lien = FigureCourante
                    GéométrieNouvelle.Remove(i)
                    GéométrieNouvelle.Add(Droite1, , i) 'Nouvelle élément géo
                    Droite1 = Nothing
                ElseIf NomTypeEntités = "Vallevo.ModuleGéométrie+Cercle" Then
                    Cercle1 = CType(E, Cercle)
                    If Cercle1.Lien = NumFigSélect Then Cercle1.Lien = FigureCourante
                    GéométrieNouvelle.Remove(i)
                    GéométrieNouvelle.Add(Cercle1, , i) 'Nouvelle élément géo
                    Cercle1 = Nothing
                ElseIf NomTypeEntités = "Vallevo.ModuleGéométrie+Bézier" Then
                    Bézier1 = CType(E, Bézier)
                    If Bézier1.Lien = NumFigSélect Then Bézier1.Lien = FigureCourante
                    GéométrieNouvelle.Remove(i)
                    GéométrieNouvelle.Add(Bézier1, , i) 'Nouvelle élément géo
                    Bézier1 = Nothing
                ElseIf NomTypeEntités = "Vallevo.ModuleGéométrie+CourbeLT" Then
                    CourbeLT1 = CType(E, CourbeLT)
                    If CourbeLT1.Lien = NumFigSélect Then CourbeLT1.Lien = FigureCourante
                    GéométrieNouvelle.Remove(i)
                    GéométrieNouvelle.Add(CourbeLT1, , i) 'Nouvelle élément géo
                    CourbeLT1 = Nothing
                End If
            Next
        Else
            MsgBox("Cet élémént géométrique n'est pas une figure",
            MsgBoxStyle.Information, "MODIFIER UNE FIGURE")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Ends the figure work (Enter in "Assembler une figure", "Ajouter/Supprimer" or "Fusionner
    ''' figures"): the working copy GéométrieNouvelle, where the new links were written, becomes
    ''' Géométrie. The mode is left, so a second Enter commits nothing.
    ''' </summary>
    Private Sub ValiderFigure()
        If GéométrieNouvelle.Count <> Géométrie.Count Then Exit Sub
        Géométrie = GéométrieNouvelle
        GéométrieNouvelle = New Collection
        PetitPoucet()
        Sauf = New Collection
        Mode = ""
        AfficheInfoBulle("")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Returns the smallest figure number from 1 up that no Point3D, Droite, Cercle, Bézier or
    ''' CourbeLT in Eléments uses as Lien. With Liens 0, 1, 2 and 4 it returns 3; with an empty
    ''' collection it returns 1.
    ''' </summary>
    Private Function NouvelleFigure(ByVal Eléments As Collection) As Long
        Dim libre As Boolean
        Dim Type As String
        Dim i As Object

        Do
            ' The function value starts at 0, so the first number tried is 1, and each pass scans
            ' the whole collection again.
            NouvelleFigure = NouvelleFigure + 1
            libre = True
            For Each i In Eléments
                Type = i.GetType.ToString
                If Type = "Vallevo.ModuleGéométrie+Point3D" Then
                    Point1 = CType(i, Point3D)
                    If Point1.Lien = NouvelleFigure Then libre = False
                    Point1 = Nothing
                ElseIf Type = "Vallevo.ModuleGéométrie+Droite" Then
                    Droite1 = CType(i, Droite)
                    If Droite1.Lien = NouvelleFigure Then libre = False
                    Droite1 = Nothing
                ElseIf Type = "Vallevo.ModuleGéométrie+Cercle" Then
                    Cercle1 = CType(i, Cercle)
                    If Cercle1.Lien = NouvelleFigure Then libre = False
                    Cercle1 = Nothing
                ElseIf Type = "Vallevo.ModuleGéométrie+Bézier" Then
                    Bézier1 = CType(i, Bézier)
                    If Bézier1.Lien = NouvelleFigure Then libre = False
                    Bézier1 = Nothing
                ElseIf Type = "Vallevo.ModuleGéométrie+CourbeLT" Then
                    CourbeLT1 = CType(i, CourbeLT)
                    If CourbeLT1.Lien = NouvelleFigure Then libre = False
                    CourbeLT1 = Nothing
                End If
            Next i
        Loop Until libre
    End Function
    ''' <summary>
    ''' The figure an element belongs to: the Lien of a Point3D, Droite, Cercle, Bézier or CourbeLT,
    ''' 0 when it belongs to none. Dimensions, texts, zones and symbols have no Lien and give 0.
    ''' </summary>
    Private Function LienFigure(ByVal Elément As Object) As Long
        Select Case Elément.GetType.ToString
            Case "Vallevo.ModuleGéométrie+Point3D"
                Return CType(Elément, Point3D).Lien
            Case "Vallevo.ModuleGéométrie+Droite"
                Return CType(Elément, Droite).Lien
            Case "Vallevo.ModuleGéométrie+Cercle"
                Return CType(Elément, Cercle).Lien
            Case "Vallevo.ModuleGéométrie+Bézier"
                Return CType(Elément, Bézier).Lien
            Case "Vallevo.ModuleGéométrie+CourbeLT"
                Return CType(Elément, CourbeLT).Lien
        End Select
        Return 0
    End Function
    ''' <summary>
    ''' The number of distinct figures among the elements drawn on this sheet (Dessin1.Dans).
    ''' </summary>
    Private Function NombreFigures() As Integer
        Dim Figures As New Collection
        Dim Lien As Long
        For Each i As Object In Dessin1.Dans
            Lien = LienFigure(Géométrie(i))
            If Lien > 0 Then
                If Not Figures.Contains(CStr(Lien)) Then Figures.Add(Lien, CStr(Lien))
            End If
        Next
        Return Figures.Count
    End Function
    ''' <summary>
    ''' Adds to the selection every element of Eléments that belongs to Figure, then redraws. The
    ''' selection is not emptied first, so two figures can be shown together.
    ''' </summary>
    Private Sub VoirFigure(ByVal Figure As Long, ByVal Eléments As Collection)
        For Each E As Object In Eléments
            If LienFigure(E) = Figure Then EntitésSélectionnées.Add(E)
        Next
        Me.Refresh()
    End Sub
    Private Sub MnuEditer_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEditer.Select
        MenuInitialise()
        ContextMenu = Nothing
        HelpProvider1.SetHelpKeyword(Me, "Editer")
        ' Paste is enabled only when the clipboard holds data under the exact format name
        ' "CopieAcoller", the name used when geometry is copied.
        If My.Computer.Clipboard.ContainsData("CopieAcoller") Then
            MnuColler.Enabled = True
        Else : MnuColler.Enabled = False
        End If
        MontrerMenu(sender, MnuEditer)
    End Sub

    Private Sub MnuFigure_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuFigure.Click
        ' ce menu Item n'a pas été programmé car on le trouve dans le navigateur de figures
    End Sub

    Private Sub Dessin1_Zoomée(ByVal Rapport As Double) Handles Dessin1.Zoomée
        Près = PréciRep / Dessin1.RapportGlobal
    End Sub

    Private Sub MnuEditer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEditer.Click

    End Sub
End Class
