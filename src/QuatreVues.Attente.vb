' Build stand-in: QuatreVues.6.vb, which holds the real VueCliquée (the click dispatcher), is
' excluded from the build for now. This empty VueCliquée only lets the view click handlers of
' QuatreVues.5.vb compile. Remove this file when QuatreVues.6.vb joins the build.
Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

    Private Sub VueCliquée(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    End Sub

End Class
