''' <summary>
''' Sets the about box text to a fixed French description of the application when the form loads.
''' </summary>
Public Class FeuilleAbout
	Private Sub FeuilleAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.TextAPropos.Text = "Cette application gratuite permet de créer, modifier, enregistrer, lire et imprimer tous les fichiers SyveVik(.cao)."
	End Sub

End Class
