' Build stand-in, not the program's code: empty outils (déplacements et modifications) that Dessin1_Cliqué (Planche.7.vb)
' calls. Each one leaves this file when it is written for real in the Planche file that holds its siblings;
' the file is deleted when it is empty.
Partial Public Class Planche

    Private Sub DéplacementTranslation(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub DéplacementRotation(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub DéplacementSymétrie()
    End Sub

    Private Sub DéplacementHomothétie(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub EditerDroite(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub EditerOrigineDroite(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub EditerExtrémitéDroite(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub EditerCercle()
    End Sub

    Private Sub EditerCentre(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub RemplacerPointCourbeMiCo(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub RemplacerPointCourbeBézier(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

End Class
