' Build stand-in, not the program's code: empty outils (déplacements et modifications) that VueCliquée
' (QuatreVues.6.vb) calls. Each one leaves this file when it is written for real in the QuatreVues file that
' holds its siblings; the file is deleted when it is empty.
Partial Public Class QuatreVues

    Private Sub DéplacementTranslation(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

    Private Sub DéplacementRotation()
    End Sub

    Private Sub DéplacementSymétrie()
    End Sub

    Private Sub DéplacementBalancement()
    End Sub

    Private Sub DéplacementHomothétie(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

    Private Sub Editer()
    End Sub

    Private Sub EditerCourbeDalrator()
    End Sub

    Private Sub RemplacerPointCourbeTalroVel(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

    Private Sub RemplacerPointCourbeBézier(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

    Private Sub EditerCercle()
    End Sub

    Private Sub EditerCentre(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

    Private Sub EditerOrigineCercle()
    End Sub

    Private Sub EditerExtrémitéCercle()
    End Sub

    Private Sub EditerDroite()
    End Sub

    Private Sub EditerOrigineDroite(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

    Private Sub EditerExtrémitéDroite(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

End Class
