''' <summary>
''' Modal text-entry dialog: the caller runs Initialisation to set the help file, title and default
''' text, shows the form, then reads Réponse after an OK result.
''' </summary>
Public Class EditeurNorme
    ''' <summary>
    ''' Written only by the OK button, so after Cancel it keeps its earlier value.
    ''' </summary>
    Public Réponse As String

    Public Sub Initialisation(ByVal Aide As String, ByVal Sujet As String, ByVal Défaut As String)
        HelpProvider1.HelpNamespace = Aide
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
        HelpProvider1.SetHelpKeyword(Me, Sujet)
        Titre.Text = Sujet
        Valeur.Text = Défaut
        Valeur.Focus()
    End Sub

    Private Sub BoutonValide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonValide.Click
        Réponse = Valeur.Text
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BoutonAnnule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnule.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BoutonAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAide.Click
        ' Looks up the title from Initialisation as a keyword in Normalisation.chm under ChmPath,
        ' not in the Aide file.
        Help.ShowHelp(Me, ChmPath & "\" & "Normalisation.chm", HelpNavigator.KeywordIndex, Titre.Text)
    End Sub

End Class
