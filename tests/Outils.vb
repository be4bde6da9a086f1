Option Strict Off

'Aides communes des tests : la fenêtre principale et les réponses aux dialogues modaux.
Friend Module Outils

    'Une fenêtre principale neuve, montée comme au démarrage (Load pose Fmère), sans dessin.
    Function NouvelleFenêtre() As FeuilleMère
        If Fmère IsNot Nothing AndAlso Not Fmère.IsDisposed Then
            For Each F As Form In Fmère.MdiChildren
                F.Dispose()
            Next
            Fmère.Dispose()
        End If
        Géométrie = New Collection
        Traçabilité = New Collection
        Déplacements = New Collection
        NuméroPlanche = 0
        Mode = ""
        Dim Fm As New FeuilleMère
        Fm.Show()
        Application.DoEvents()
        Return Fm
    End Function

    'Les fenêtres filles d'un type donné.
    Function Filles(Of T As Form)(ByVal Fm As FeuilleMère) As List(Of T)
        Dim L As New List(Of T)
        For Each F As Form In Fm.MdiChildren
            If TypeOf F Is T Then L.Add(F)
        Next
        Return L
    End Function

    ''' <summary>
    ''' Répond aux prochains dialogues modaux, dans l'ordre : chaque réponse reçoit la fenêtre modale
    ''' ouverte et doit la fermer. Une boîte de message se ferme en donnant le DialogResult voulu.
    ''' </summary>
    Sub AuxDialogues(ByVal ParamArray Réponses() As Action(Of Form))
        Dim File As New Queue(Of Action(Of Form))(Réponses)
        Dim Vues As New List(Of Form)
        Dim H As EventHandler = Nothing
        H = Sub(s, e)
                If File.Count = 0 Then
                    RemoveHandler Application.Idle, H
                    Exit Sub
                End If
                For Each F As Form In Application.OpenForms
                    If F.Modal AndAlso F.Visible AndAlso Not Vues.Contains(F) Then
                        Vues.Add(F)
                        File.Dequeue()(F)
                        Exit For
                    End If
                Next
            End Sub
        AddHandler Application.Idle, H
    End Sub

    'Appelle la méthode protégée par laquelle Windows Forms transmet un évènement (OnMouseDown, OnKeyDown...).
    Sub Déclencher(ByVal C As Object, ByVal Méthode As String, ByVal Args As EventArgs)
        C.GetType.GetMethod(Méthode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, New Object() {Args})
    End Sub

    'Un clic de souris sur un contrôle.
    Sub Cliquer(ByVal C As Control, ByVal H As Integer, ByVal V As Integer, Optional ByVal Bouton As MouseButtons = MouseButtons.Left)
        Déclencher(C, "OnMouseDown", New MouseEventArgs(Bouton, 1, H, V, 0))
    End Sub

    'Une touche enfoncée dans une fenêtre (les fenêtres du programme ont KeyPreview).
    Sub Touche(ByVal F As Form, ByVal K As Keys)
        Déclencher(F, "OnKeyDown", New KeyEventArgs(K))
    End Sub

    'Le nombre de pixels d'un contrôle qui ne sont pas de la couleur du fond.
    Function PixelsTracés(ByVal C As Control, ByVal Fond As Color) As Integer
        Using B As New Bitmap(C.Width, C.Height)
            C.DrawToBitmap(B, New Rectangle(0, 0, B.Width, B.Height))
            For I As Integer = 0 To B.Width - 1
                For J As Integer = 0 To B.Height - 1
                    If B.GetPixel(I, J).ToArgb <> Fond.ToArgb Then PixelsTracés += 1
                Next
            Next
        End Using
    End Function

    'Une réponse qui ferme le dialogue avec ce résultat.
    Function Fermer(ByVal Résultat As DialogResult) As Action(Of Form)
        Return Sub(F As Form) F.DialogResult = Résultat
    End Function

End Module
