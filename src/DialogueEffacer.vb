Public Class DialogueEffacer
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The caller reads this after the form closes: "Rappeler" or "Supprimer" for a button, and
    ''' empty when the form was closed with RETURN or ESCAPE.
    ''' </summary>
    Public Action As String = "Rappeler"
    Private Sub DialogueEffacer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Si on appuie sur RETURN ou ESCAPE, on ferme le formulaire
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Then
            ' An empty Action tells the caller that neither restore nor delete was chosen.
            Action = ""
            Close()
        End If
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    Public Sub AfficherInfobulle(ByVal Message As String)
        If InfoBulle Then
            ToolTip1.SetToolTip(Information, Message)
            ToolTip1.Active = True
        Else
            ' With tooltips turned off, any tip already set on this form is cleared.
            ToolTip1.RemoveAll()
        End If
    End Sub


    Private Sub DialogueEffacer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AfficherInfobulle("RETURN ou ESCAPE pour fermer")
    End Sub
    Private Sub BoutonRappeler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonRappeler.Click
        Action = "Rappeler"
        Close()
    End Sub
    Private Sub BoutonSupprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonSupprimer.Click
        Action = "Supprimer"
        Close()
    End Sub
End Class
