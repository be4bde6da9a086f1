Option Explicit On 
Option Strict On

Public Class ListeDéplacements

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Picking any entry closes the dialog at once, because the form has no OK button. The entry
    ''' the caller presets before ShowDialog must not close the form that is not shown yet.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If Me.Visible Then Me.Close()
    End Sub

    Private Sub ListeDéplacements_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With HelpProvider1
            ' The help file is expected next to the executable.
            .HelpNamespace = ChmPath & "\Vallevo.chm"
            .SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
            .SetHelpKeyword(Me, "Activer un déplacement")
        End With
    End Sub
End Class
