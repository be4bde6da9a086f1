''' <summary>
''' Sheet size dialog. Read Largeur and hauteur, in millimetres, only after ShowDialog returns OK.
''' Annuler leaves them untouched.
''' </summary>
Public Class EditeurFormat

    ''' <summary>
    ''' Only BoutonValider_Click assigns these, and only when ChoixFormat.Text matches one of its
    ''' ten Case labels; initialisation never fills them from Dessin, so until a choice is confirmed
    ''' they hold 0 or the value from an earlier confirm on the same instance.
    ''' </summary>
    Public Largeur As Integer
    Public hauteur As Integer

    ''' <summary>
    ''' Fills the printer label, the orientation buttons and the five list items from the current
    ''' sheet size, so call it before the dialog is shown; LargeurImprimante and HauteurImprimante
    ''' are read from outside this class.
    ''' </summary>
    Public Sub initialisation(ByVal Dessin As Dessin)
        Dim Le_nom As String = ""
        ' The printer size matches in either orientation. A size outside A4 to A0 gets no prefix,
        ' so 216 by 279 shows "216 x 279".
        If LargeurImprimante = 297 And HauteurImprimante = 210 Then Le_nom = "A4 "
        If LargeurImprimante = 210 And HauteurImprimante = 297 Then Le_nom = "A4 "
        If LargeurImprimante = 420 And HauteurImprimante = 297 Then Le_nom = "A3 "
        If LargeurImprimante = 297 And HauteurImprimante = 420 Then Le_nom = "A3 "
        If LargeurImprimante = 594 And HauteurImprimante = 420 Then Le_nom = "A2 "
        If LargeurImprimante = 420 And HauteurImprimante = 594 Then Le_nom = "A2 "
        If LargeurImprimante = 840 And HauteurImprimante = 594 Then Le_nom = "A1 "
        If LargeurImprimante = 594 And HauteurImprimante = 840 Then Le_nom = "A1 "
        If LargeurImprimante = 1188 And HauteurImprimante = 840 Then Le_nom = "A0 "
        If LargeurImprimante = 840 And HauteurImprimante = 1188 Then Le_nom = "A0 "

        ' For a 210 by 297 printer this shows "A4 210 x 297"; the dimensions keep the printer's
        ' own order, so width always comes first.
        Imprimante.Text = Le_nom & CStr(LargeurImprimante) & " x " & CStr(HauteurImprimante)
        '
        If Dessin.LargeurPapier > Dessin.HauteurPapier Then
            ' Orientation is set before the list is relabelled below, and checking a button raises
            ' Paysage_CheckedChanged only when its state actually changes.
            Paysage.Checked = True
        Else
            ' Equal width and height counts as portrait. Checking Portrait unchecks Paysage, which
            ' raises Paysage_CheckedChanged.
            Portrait.Checked = True
        End If
        '
        ChoixFormat.SelectedIndex = 0
        ' Index 0 set just above stays as the fallback, so a sheet such as 216 by 279 preselects
        ' A4. Both orientations of one size share an index because the item texts are swapped by
        ' orientation, not their positions.
        If Dessin.LargeurPapier = 297 And Dessin.HauteurPapier = 210 Then ChoixFormat.SelectedIndex = 0
        If Dessin.LargeurPapier = 210 And Dessin.HauteurPapier = 297 Then ChoixFormat.SelectedIndex = 0
        If Dessin.LargeurPapier = 420 And Dessin.HauteurPapier = 297 Then ChoixFormat.SelectedIndex = 1
        If Dessin.LargeurPapier = 297 And Dessin.HauteurPapier = 420 Then ChoixFormat.SelectedIndex = 1
        If Dessin.LargeurPapier = 594 And Dessin.HauteurPapier = 420 Then ChoixFormat.SelectedIndex = 2
        If Dessin.LargeurPapier = 420 And Dessin.HauteurPapier = 594 Then ChoixFormat.SelectedIndex = 2
        If Dessin.LargeurPapier = 840 And Dessin.HauteurPapier = 594 Then ChoixFormat.SelectedIndex = 3
        If Dessin.LargeurPapier = 594 And Dessin.HauteurPapier = 840 Then ChoixFormat.SelectedIndex = 3
        If Dessin.LargeurPapier = 1188 And Dessin.HauteurPapier = 840 Then ChoixFormat.SelectedIndex = 4
        If Dessin.LargeurPapier = 840 And Dessin.HauteurPapier = 1188 Then ChoixFormat.SelectedIndex = 4
        ' Changement des choix possibles
        If Paysage.Checked Then
            ' This repeats Paysage_CheckedChanged because that handler does not run when the
            ' button was already in the wanted state, for example on a second call with the same
            ' orientation.
            ChoixFormat.Items(0) = "A4 297 x 210"
            ChoixFormat.Items(1) = "A3 420 x 297"
            ChoixFormat.Items(2) = "A2 594 x 420"
            ChoixFormat.Items(3) = "A1 840 x 594"
            ChoixFormat.Items(4) = "A0 1188 x 840"
        Else
            ChoixFormat.Items(0) = "A4 210 x 297"
            ChoixFormat.Items(1) = "A3 297 x 420"
            ChoixFormat.Items(2) = "A2 420 x 594"
            ChoixFormat.Items(3) = "A1 594 x 840"
            ChoixFormat.Items(4) = "A0 840 x 1188"
        End If
    End Sub

    ''' <summary>
    ''' Runs for both directions, since checking Portrait unchecks Paysage. Items are replaced in
    ''' place, so the selected position is kept: A3 stays selected while its text flips from "A3 297
    ''' x 420" to "A3 420 x 297".
    ''' </summary>
    Private Sub Paysage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Paysage.CheckedChanged
        ' These texts must match the Case labels in BoutonValider_Click exactly, or no size is
        ' stored.
        If Paysage.Checked Then
            ChoixFormat.Items(0) = "A4 297 x 210"
            ChoixFormat.Items(1) = "A3 420 x 297"
            ChoixFormat.Items(2) = "A2 594 x 420"
            ChoixFormat.Items(3) = "A1 840 x 594"
            ChoixFormat.Items(4) = "A0 1188 x 840"
        Else
            ChoixFormat.Items(0) = "A4 210 x 297"
            ChoixFormat.Items(1) = "A3 297 x 420"
            ChoixFormat.Items(2) = "A2 420 x 594"
            ChoixFormat.Items(3) = "A1 594 x 840"
            ChoixFormat.Items(4) = "A0 840 x 1188"
        End If
    End Sub

    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Close()
    End Sub

    Private Sub BoutonValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonValider.Click
        ' The size and orientation are read back from the item text. A text with no matching Case
        ' leaves Largeur and hauteur unchanged.
        Select Case ChoixFormat.Text
            ' A landscape A2 choice reads "A2 594 x 420" and stores Largeur 594, hauteur 420; the
            ' portrait label "A2 420 x 594" stores the swapped pair.
            Case "A4 297 x 210"
                Largeur = 297
                hauteur = 210
            Case "A3 420 x 297"
                Largeur = 420
                hauteur = 297
            Case "A2 594 x 420"
                Largeur = 594
                hauteur = 420
            Case "A1 840 x 594"
                Largeur = 840
                hauteur = 594
            Case "A0 1188 x 840"
                Largeur = 1188
                hauteur = 840
            Case "A4 210 x 297"
                Largeur = 210
                hauteur = 297
            Case "A3 297 x 420"
                Largeur = 297
                hauteur = 420
            Case "A2 420 x 594"
                Largeur = 420
                hauteur = 594
            Case "A1 594 x 840"
                Largeur = 594
                hauteur = 840
            Case "A0 840 x 1188"
                Largeur = 840
                hauteur = 1188
        End Select
        ' Closes whether or not a Case matched, so an unmatched text closes the dialog with the
        ' previous sizes still in place.
        Close()
    End Sub

    ''' <summary>
    ''' ChmPath is read from outside this class; the help file is expected in that folder.
    ''' </summary>
    Private Sub EditeurFormat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Aide
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        ' With KeywordIndex, F1 opens the help index at the keyword given through Aide.
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
    End Sub

    ''' <summary>
    ''' Cléf becomes the keyword that F1 looks up in the index set on Load, so it can be given
    ''' before or after the form loads.
    ''' </summary>
    Public Sub Aide(ByVal Cléf As String)
        HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub

    Private Sub ChoixFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChoixFormat.SelectedIndexChanged

    End Sub
End Class
