' Build stand-in, not the program's code: empty outils (points, droites, cercles et courbes) that Dessin1_Cliqué (Planche.7.vb)
' calls. Each one leaves this file when it is written for real in the Planche file that holds its siblings;
' the file is deleted when it is empty.
Partial Public Class Planche

    Private Sub PointPointage(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub PointMilieu()
    End Sub

    Private Sub PointCentre()
    End Sub

    Private Sub PointExtrémité()
    End Sub

    Private Sub PointProjeté()
    End Sub

    Private Sub Droite2Points(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub DroiteParallèle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub DroitePerpendiculaire(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub DroiteBissectrice()
    End Sub

    Private Sub DroiteMédiatrice()
    End Sub

    Private Sub DroiteTangente(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub CercleCentrePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub CercleCentreRayon(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub CercleConcentrique(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Cercle3points(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub Cercle3droites(ByVal Da As Droite, ByVal Db As Droite, ByVal Dc As Droite)
    End Sub

    Private Sub CercleTangent2(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

    Private Sub CourbeParallèle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    End Sub

End Class
