Option Strict On
''' <summary>
''' Asks for a default decimal count, which Compteur limits to 0 through 9.
''' </summary>
Public Class EditeurNombre

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' No CancelButton is set, so Escape is caught here.
    ''' </summary>
    Private Sub Compteur_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Compteur.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub EditeurNombre_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Compteur.Focus()
    End Sub

End Class
