' Build stand-in, not the program's code: empty outils (cotes, textes, symboles, segmenter, limiter, raccorder) that Dessin1_Cliqué (Planche.7.vb)
' calls. Each one leaves this file when it is written for real in the Planche file that holds its siblings;
' the file is deleted when it is empty.
Partial Public Class Planche

    Private Sub Cotation(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Ecriture(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub ReplaceTexte(ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub ReplaceCote(ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Symboliser(ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Segmenter(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Limiter(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Raccorder(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

End Class
