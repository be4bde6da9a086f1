' Lays out four Vue controls as a two-by-two grid of views of one 3D space, gives each a 3x3
' orientation matrix, and routes their mouse events to shared handlers. On load the views get
' provisional half-form sizes and their matrices, then Cadrage maximizes the form and picks one
' scale, Echelle, that fits the bounding box of Espace into the client area. It sizes each view in
' proportion to the box's extents and centres each view on Focal. Click, move and zoom events from
' any view are forwarded with that view as argument. Focus drags either translate Focal or, with
' Shift held, rotate about an axis through Focal.
Partial Public Class QuatreVues

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set in Cadrage to PréciRep divided by Echelle, so it shrinks as the scale grows; for
    ''' example, PréciRep 5 at Echelle 2.5 gives 2.
    ''' </summary>
    Private Près As Double

    Private Sub QuatreVues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These half-form sizes are provisional: Cadrage, called below, recomputes them for the
        ' maximized form, unless it exits early because the space has no extent.
        VueF.Top = 0
        VueF.Left = 0
        VueF.Width = Me.Width / 2
        VueF.Height = Me.Height / 2
        VueG.Top = 0
        VueG.Left = Me.Width / 2
        VueG.Width = Me.Width / 2
        VueG.Height = Me.Height / 2
        VueD.Top = Me.Height / 2
        VueD.Left = 0
        VueD.Width = Me.Width / 2
        VueD.Height = Me.Height / 2
        VueP.Top = Me.Height / 2
        VueP.Left = Me.Width / 2
        VueP.Width = Me.Width / 2
        VueP.Height = Me.Height / 2
        ' The front, left and top matrices hold only 0 and ±1, one nonzero per row, so they only
        ' permute and sign the axes; the top view's matrix is the identity.
        VueF.Matrice(0, 0) = 1
        VueF.Matrice(0, 1) = 0
        VueF.Matrice(0, 2) = 0
        VueF.Matrice(1, 0) = 0
        VueF.Matrice(1, 1) = 0
        VueF.Matrice(1, 2) = -1
        VueF.Matrice(2, 0) = 0
        VueF.Matrice(2, 1) = 1
        VueF.Matrice(2, 2) = 0
        VueG.Matrice(0, 0) = 0
        VueG.Matrice(0, 1) = 0
        VueG.Matrice(0, 2) = -1
        VueG.Matrice(1, 0) = -1
        VueG.Matrice(1, 1) = 0
        VueG.Matrice(1, 2) = 0
        VueG.Matrice(2, 0) = 0
        VueG.Matrice(2, 1) = 1
        VueG.Matrice(2, 2) = 0
        VueD.Matrice(0, 0) = 1
        VueD.Matrice(0, 1) = 0
        VueD.Matrice(0, 2) = 0
        VueD.Matrice(1, 0) = 0
        VueD.Matrice(1, 1) = 1
        VueD.Matrice(1, 2) = 0
        VueD.Matrice(2, 0) = 0
        VueD.Matrice(2, 1) = 0
        VueD.Matrice(2, 2) = 1
        ' The rows are orthonormal, for example 0.5 + 0.25 + 0.25 = 1 for the first row's squared
        ' length, so this view rotates without stretching and the single Echelle suits it as well.
        VueP.Matrice(0, 0) = -Math.Sqrt(2) / 2
        VueP.Matrice(0, 1) = -0.5
        VueP.Matrice(0, 2) = 0.5
        VueP.Matrice(1, 0) = Math.Sqrt(2) / 2
        VueP.Matrice(1, 1) = -0.5
        VueP.Matrice(1, 2) = 0.5
        VueP.Matrice(2, 0) = 0
        VueP.Matrice(2, 1) = Math.Sqrt(2) / 2
        VueP.Matrice(2, 2) = Math.Sqrt(2) / 2
        ' Must follow the matrix setup, because Cadrage projects the space's corners through each
        ' view's Matrice.
        Cadrage()
        ToolTip1.SetToolTip(VueF.PictureBox1, "Vue de face")
        ToolTip1.SetToolTip(VueG.PictureBox1, "Vue de gauche")
        ToolTip1.SetToolTip(VueD.PictureBox1, "Vue de dessus")
        ToolTip1.SetToolTip(VueP.PictureBox1, "Perspective")
        'objet picto
        Picto = New Collection
        Dim Point As New Coordonnées(-30, 30, 0)
        Picto.Add(Point)
        Point = New Coordonnées(30, 30, 0)
        Picto.Add(Point)
        Point = New Coordonnées(30, -30, 0)
        Picto.Add(Point)
        Point = New Coordonnées(-30, -30, 0)
        Picto.Add(Point)
        Point = New Coordonnées(-30, 30, 0)
        Picto.Add(Point)
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.KeywordIndex)
        HelpProvider1.SetHelpKeyword(Me, "")
        Me.Text = "Espace 3D"
        ElémentsCopiés = New CopieAcoller
    End Sub

    ''' <summary>
    ''' The form's Refresh also repaints the four views: the box inside each Vue, where everything is
    ''' drawn, is not reached by the form's own invalidation.
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
        VueF.Refresh() : VueG.Refresh() : VueD.Refresh() : VueP.Refresh()
    End Sub

    Public Sub Cadrage()
        Dim Cadre As New Collection
        Dim Coin As Coordonnées
        ' Maximizing first makes ClientSize report the final area before any scale is derived from
        ' it.
        WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' The views are placed below the toolbar, so its height is removed from the usable height.
        Dim Hauteur As Integer = ClientSize.Height - BarreOutils.Height
        Dim Largeur As Integer = ClientSize.Width
        ' Front (X) and left (Y) views share the width, and front (Z) over top (Y) share the
        ' height, hence these sums. Example: X -50..50, Y 0..40, Z 0..60 gives R = 140 and ZH =
        ' 100.
        Dim R As Double = Espace.Xmaxi + Espace.Ymaxi - (Espace.Xmini + Espace.Ymini)
        Dim ZH As Double = Espace.Zmaxi + Espace.Ymaxi - (Espace.Zmini + Espace.Ymini)
        ' A space with no extent would divide by zero below, so the views keep their provisional
        ' layout.
        If R = 0 Or ZH = 0 Then Exit Sub
        Dim Rx As Double = Largeur / R
        Dim Rz As Double = Hauteur / ZH
        ' The smaller ratio wins so that both directions fit. With a 1400x900 area and the example
        ' above, Rx = 10 and Rz = 9, so Echelle = 9.
        If Rx > Rz Then
            Echelle = Rz
        Else
            Echelle = Rx
        End If
        Près = PréciRep / Echelle
        'cadre vue de face
        VueF.Top = BarreOutils.Height
        ' The sizes use the full Largeur and Hauteur rather than Echelle, so the grid fills the
        ' client area even when the content is drawn smaller. Here, 1400 * 100 / 140 = 1000 for
        ' the front view and 400 for the left.
        VueF.Width = Largeur * (Espace.Xmaxi - Espace.Xmini) / R
        VueF.Height = Hauteur * (Espace.Zmaxi - Espace.Zmini) / ZH
        ' vue de gauche
        VueG.Top = BarreOutils.Height
        ' The front and top views keep the Left of 0 set at load; only the right-hand column is
        ' shifted.
        VueG.Left = VueF.Width
        VueG.Width = Largeur * (Espace.Ymaxi - Espace.Ymini) / R
        VueG.Height = VueF.Height
        'vue de dessus
        VueD.Top = VueF.Height + VueF.Top
        VueD.Width = VueF.Width
        VueD.Height = Hauteur * (Espace.Ymaxi - Espace.Ymini) / ZH
        'vue perspective
        VueP.Top = VueD.Top
        VueP.Left = VueG.Left
        VueP.Width = VueG.Width
        VueP.Height = VueD.Height
        ' The eight corners of the space's bounding box, projected per view below to measure its
        ' on-screen extent.
        Coin = New Coordonnées(Espace.Xmini, Espace.Ymini, Espace.Zmini)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmini, Espace.Ymini, Espace.Zmaxi)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmini, Espace.Ymaxi, Espace.Zmini)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmini, Espace.Ymaxi, Espace.Zmaxi)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmaxi, Espace.Ymini, Espace.Zmini)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmaxi, Espace.Ymini, Espace.Zmaxi)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmaxi, Espace.Ymaxi, Espace.Zmini)
        Cadre.Add(Coin)
        Coin = New Coordonnées(Espace.Xmaxi, Espace.Ymaxi, Espace.Zmaxi)
        Cadre.Add(Coin)
        ' Focal starts at the box's centre; both the centring below and the rotation axis in the
        ' focus handlers go through it.
        Focal.X = (Espace.Xmaxi + Espace.Xmini) / 2
        Focal.Y = (Espace.Ymaxi + Espace.Ymini) / 2
        Focal.Z = (Espace.Zmaxi + Espace.Zmini) / 2
        Dim C As System.Windows.Forms.Control
        For Each C In Me.Controls
            If TypeOf C Is Vallevo.Vue Then
                Dim V As Vallevo.Vue = C
                ' The ±1000000 starting values assume the projected coordinates stay inside that
                ' range.
                Dim Hmax As Double = -1000000
                Dim Hmin As Double = 1000000
                Dim Vmax As Double = -1000000
                Dim Vmin As Double = 1000000
                For Each Coin In Cadre
                    Dim Proj As Coordonnées = Déplace(Coin, V.Matrice, Nothing)
                    If Proj.X > Hmax Then Hmax = Proj.X
                    If Proj.X < Hmin Then Hmin = Proj.X
                    If Proj.Y > Vmax Then Vmax = Proj.Y
                    If Proj.Y < Vmin Then Vmin = Proj.Y
                Next
                ' Only a view whose projected box has both width and height is recentred; the
                ' others keep their previous H0 and V0.
                If Hmax - Hmin <> 0 And Vmax - Vmin <> 0 Then
                    Dim FP As Coordonnées = Déplace(Focal.Coor, V.Matrice, Nothing)
                    ' Chosen so that H0 + FP.X * Echelle equals half the view's width, and
                    ' likewise vertically, putting the projected focus at the view's centre.
                    V.H0 = (V.Width / 2) - (FP.X * Echelle)
                    V.V0 = (V.Height / 2) - (FP.Y * Echelle)
                End If
                ' Every view is repainted, even one skipped by the test above.
                V.Refresh()
            End If
        Next
    End Sub

#Region "Evènement vues"
    ''' <summary>
    ''' All four click handlers, and the move handlers below, only add which view raised the event.
    ''' </summary>
    Private Sub VueF_Cliquée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueF.Cliquée
        VueCliquée(VueF, X, Y, Z)
    End Sub
    Private Sub VueG_Cliquée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueG.Cliquée
        VueCliquée(VueG, X, Y, Z)
    End Sub
    Private Sub VueD_Cliquée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueD.Cliquée
        VueCliquée(VueD, X, Y, Z)
    End Sub
    Private Sub VueP_Cliquée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueP.Cliquée
        VueCliquée(VueP, X, Y, Z)
    End Sub

    Private Sub VueF_Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueF.Bougée
        VueBougée(VueF, X, Y, Z)
    End Sub
    Private Sub VueD_Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueD.Bougée
        VueBougée(VueD, X, Y, Z)
    End Sub
    Private Sub VueG_Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueG.Bougée
        VueBougée(VueG, X, Y, Z)
    End Sub
    Private Sub VueP_Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) Handles VueP.Bougée
        VueBougée(VueP, X, Y, Z)
    End Sub

    Private Sub VueF_Focalisée(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double) Handles VueF.Focalisée
        ' With Shift held, the drag becomes a rotation. The axis is the cross product of the drag
        ' vector and the view matrix's third column, so it is perpendicular to both.
        If Shift Then
            Dim V As New Vecteur(dX, dY, dZ)
            Dim Vj As New Vecteur(VueF.Matrice(0, 2), VueF.Matrice(1, 2), VueF.Matrice(2, 2))
            Dim Vmod As Vecteur = ProdVect(V, Vj)
            ' A near-zero cross product, from a tiny drag or one parallel to that column, gives no
            ' usable axis, so the event is ignored.
            If Vmod.Longueur < 0.1 Then Exit Sub
            ' The axis line runs from Focal to Focal plus Vmod.
            Dim Droite As New Droite(0, 1)
            Droite.Pt0 = Focal.Coor
            Droite.Pt1.X = Focal.X + Vmod.X
            Droite.Pt1.Y = Focal.Y + Vmod.Y
            Droite.Pt1.Z = Focal.Z + Vmod.Z
            ' The angle grows with scale and drag length. For example, Echelle 9 and a length of 2
            ' give -0.18.
            Dim Angle As Double = -Echelle * Vmod.Longueur / 100
            Dim DP As New Déplacement(Droite, Angle)
            ' Focal is passed through the same displacement before VuePivotée receives it, so both
            ' use one DP.
            Focal = Monter(Focal, DP.Matrice, DP.Vecteur)
            VuePivotée(DP)
        Else
            ' Without Shift, the focus shifts by the negated drag delta and the views are
            ' refocused.
            Focal.X -= dX
            Focal.Y -= dY
            Focal.Z -= dZ
            VueFocalisée()
        End If
    End Sub
    ''' <summary>
    ''' Identical to the front view's handler except for the matrix used; the four copies must be
    ''' changed together.
    ''' </summary>
    Private Sub VueD_Focalisée(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double) Handles VueD.Focalisée
        If Shift Then
            Dim V As New Vecteur(dX, dY, dZ)
            Dim Vj As New Vecteur(VueD.Matrice(0, 2), VueD.Matrice(1, 2), VueD.Matrice(2, 2))
            Dim Vmod As Vecteur = ProdVect(V, Vj)
            If Vmod.Longueur < 0.1 Then Exit Sub
            Dim Droite As New Droite(0, 1)
            Droite.Pt0 = Focal.Coor
            Droite.Pt1.X = Focal.X + Vmod.X
            Droite.Pt1.Y = Focal.Y + Vmod.Y
            Droite.Pt1.Z = Focal.Z + Vmod.Z
            Dim Angle As Double = -Echelle * Vmod.Longueur / 100
            Dim DP As New Déplacement(Droite, Angle)
            Focal = Monter(Focal, DP.Matrice, DP.Vecteur)
            VuePivotée(DP)
        Else
            Focal.X -= dX
            Focal.Y -= dY
            Focal.Z -= dZ
            VueFocalisée()
        End If
    End Sub
    Private Sub VueG_Focalisée(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double) Handles VueG.Focalisée
        If Shift Then
            Dim V As New Vecteur(dX, dY, dZ)
            Dim Vj As New Vecteur(VueG.Matrice(0, 2), VueG.Matrice(1, 2), VueG.Matrice(2, 2))
            Dim Vmod As Vecteur = ProdVect(V, Vj)
            If Vmod.Longueur < 0.1 Then Exit Sub
            Dim Droite As New Droite(0, 1)
            Droite.Pt0 = Focal.Coor
            Droite.Pt1.X = Focal.X + Vmod.X
            Droite.Pt1.Y = Focal.Y + Vmod.Y
            Droite.Pt1.Z = Focal.Z + Vmod.Z
            Dim Angle As Double = -Echelle * Vmod.Longueur / 100
            Dim DP As New Déplacement(Droite, Angle)
            Focal = Monter(Focal, DP.Matrice, DP.Vecteur)
            VuePivotée(DP)
        Else
            Focal.X -= dX
            Focal.Y -= dY
            Focal.Z -= dZ
            VueFocalisée()
        End If
    End Sub
    Private Sub VueP_Focalisée(ByVal dX As Double, ByVal dY As Double, ByVal dZ As Double) Handles VueP.Focalisée
        If Shift Then
            Dim V As New Vecteur(dX, dY, dZ)
            Dim Vj As New Vecteur(VueP.Matrice(0, 2), VueP.Matrice(1, 2), VueP.Matrice(2, 2))
            Dim Vmod As Vecteur = ProdVect(V, Vj)
            If Vmod.Longueur < 0.1 Then Exit Sub
            Dim Droite As New Droite(0, 1)
            Droite.Pt0 = Focal.Coor
            Droite.Pt1.X = Focal.X + Vmod.X
            Droite.Pt1.Y = Focal.Y + Vmod.Y
            Droite.Pt1.Z = Focal.Z + Vmod.Z
            Dim Angle As Double = -Echelle * Vmod.Longueur / 100
            Dim DP As New Déplacement(Droite, Angle)
            Focal = Monter(Focal, DP.Matrice, DP.Vecteur)
            VuePivotée(DP)
        Else
            Focal.X -= dX
            Focal.Y -= dY
            Focal.Z -= dZ
            VueFocalisée()
        End If
    End Sub

    ''' <summary>
    ''' All four zoom events go to one handler with no view argument.
    ''' </summary>
    Private Sub VueF_Zoomée() Handles VueF.Zoomée
        vueZoomée()
    End Sub
    Private Sub VueD_Zoomée() Handles VueD.Zoomée
        vueZoomée()
    End Sub
    Private Sub VueG_Zoomée() Handles VueG.Zoomée
        vueZoomée()
    End Sub
    Private Sub VueP_Zoomée() Handles VueP.Zoomée
        vueZoomée()
    End Sub

#End Region
#Region "Gestion de la Souris"

#End Region
End Class
