' Draws one projected view of the geometry into PictureBox1 and turns mouse input in it back into
' space coordinates. Every drawing routine maps a point the same way: Déplace with Matrice, then
' screen X = H0 + X·Echelle and screen Y = PictureBox1.Height − (V0 + Y·Echelle). H0 and V0 thus
' place the space origin in pixels, with V0 counted up from the bottom edge. The mouse handlers
' run this mapping in reverse through Replace and report the results through events. Paint draws
' the axis trihedron, then the shown entities, then the selected entities again on top. A
' middle-button drag runs from MouseDown through MouseMove to MouseUp via the Bouger flag, and the
' wheel rescales Echelle.
Imports Vallevo.ModuleGéométrie
Partial Public Class Vue
    ''' <summary>
    ''' AxX, AxY and AxZ hold the tips of the ModuleGéométrie axes after Déplace with Matrice. Paint
    ''' recomputes them each time and adds them to the origin without Echelle, so the trihedron
    ''' keeps a fixed pixel size whatever the zoom.
    ''' </summary>
    Dim AxX As Coordonnées
    Dim AxY As Coordonnées
    Dim AxZ As Coordonnées
    ''' <summary>
    ''' Font of the x, y and z axis labels. Paint measures "x" in it once and uses that box for all
    ''' three letters.
    ''' </summary>
    Dim PoliceXYZ As New Font("Arial", 8)

    ''' <summary>
    ''' View matrix: every drawn point goes through Déplace with it, and mouse positions come back
    ''' through Replace with it.
    ''' </summary>
    Public Matrice(2, 2) As Double
    Public Profondeur As Double = 0
    ''' <summary>
    ''' H0 and V0 are the pixel position of the space origin in the view. V0 is counted up from the
    ''' bottom edge, so a larger V0 moves the drawing up.
    ''' </summary>
    Public H0 As Double
    Public V0 As Double

    Private Bouger As Boolean 'indique si la vue est en cours de déplacement
    ''' <summary>
    ''' MouseMove overwrites these with each new position, so every Focalisée carries only the step
    ''' since the previous move, not the total since the click.
    ''' </summary>
    Private Hdown, Vdown As Double 'coordonnées du clic initial

    'Evènement : position de la sourie
    Public Event Cliquée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    ''' <summary>
    ''' Bougée carries the space position under the cursor when no drag is in progress, computed the
    ''' same way as for Cliquée.
    ''' </summary>
    Public Event Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
    Public Event Stopée()
    ''' <summary>
    ''' Focalisée carries a displacement, not a position: the pixel step of a middle-button drag,
    ''' divided by Echelle and brought back through Replace.
    ''' </summary>
    Public Event Focalisée(ByVal dx As Double, ByVal dy As Double, ByVal dz As Double)
    ''' <summary>
    ''' Zoomée has no arguments; Echelle has already been changed when it is raised.
    ''' </summary>
    Public Event Zoomée()

    Public Sub New()
        InitializeComponent()
        ' MouseDown has no Handles clause, so this AddHandler is its only wiring; without it,
        ' clicks and drags would do nothing.
        AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim CrayonRéférentiels As New Pen(CouleurRéférentiels)
        Dim Brosse As New SolidBrush(CouleurPapier)
        Dim BrosseRéférentiels As New SolidBrush(CouleurRéférentiels)
        Dim FormatMesure As New StringFormat
        Dim FF As SizeF = Nothing
        Dim NbCar, NbLignes As Single


        ' A failing statement, including a call into a drawing routine that fails, is skipped, and
        ' painting goes on with the next statement.
        On Error Resume Next
        e.Graphics.Clear(CouleurPapier)

        AxX = ModuleGéométrie.Déplace(ModuleGéométrie.AxeX, Matrice, Nothing)
        AxY = ModuleGéométrie.Déplace(ModuleGéométrie.AxeY, Matrice, Nothing)
        AxZ = ModuleGéométrie.Déplace(ModuleGéométrie.AxeZ, Matrice, Nothing)

        'Déssinage des axes
        Dim Ho As Single = CSng(H0)
        Dim Ha As Single
        Dim Vo As Single = CSng(Me.Height - V0)
        Dim Va As Single
        ' Each label is centred on its axis tip over a box of the letter's size, filled with the
        ' paper colour so that the axis line under it is hidden.
        FF = e.Graphics.MeasureString("x", PoliceXYZ, New SizeF(500, 500), FormatMesure, NbCar, NbLignes)

        Ha = CSng(H0 + AxX.X)
        Va = CSng(Me.Height - (V0 + AxX.Y))
        e.Graphics.DrawLine(CrayonRéférentiels, Ho, Vo, Ha, Va)
        ' An axis whose tip lands exactly on the origin pixel draws a zero-length line and gets no
        ' label.
        If Not (Ho = Ha And Vo = Va) Then
            e.Graphics.FillRectangle(Brosse, Ha - FF.Width / 2, Va - FF.Height / 2, FF.Width, FF.Height)
            e.Graphics.DrawString("x", PoliceXYZ, BrosseRéférentiels, Ha - FF.Width / 2, Va - FF.Height / 2)
        End If

        Ha = CSng(H0 + AxY.X)
        Va = CSng(Me.Height - (V0 + AxY.Y))
        e.Graphics.DrawLine(CrayonRéférentiels, Ho, Vo, Ha, Va)
        If Not (Ho = Ha And Vo = Va) Then
            e.Graphics.FillRectangle(Brosse, Ha - FF.Width / 2, Va - FF.Height / 2, FF.Width, FF.Height)
            e.Graphics.DrawString("y", PoliceXYZ, BrosseRéférentiels, Ha - FF.Width / 2, Va - FF.Height / 2)
        End If

        Ha = CSng(H0 + AxZ.X)
        Va = CSng(Me.Height - (V0 + AxZ.Y))
        e.Graphics.DrawLine(CrayonRéférentiels, Ho, Vo, Ha, Va)
        If Not (Ho = Ha And Vo = Va) Then
            e.Graphics.FillRectangle(Brosse, Ha - FF.Width / 2, Va - FF.Height / 2, FF.Width, FF.Height)
            e.Graphics.DrawString("z", PoliceXYZ, BrosseRéférentiels, Ha - FF.Width / 2, Va - FF.Height / 2)
        End If
        ' Only the axis pens and brushes are released here; each entity routine creates and
        ' disposes its own.
        CrayonRéférentiels.Dispose() : Brosse.Dispose() : BrosseRéférentiels.Dispose() : FormatMesure.Dispose()

        'Parcours de toutes les entités pour être dessinées
        For Each Géo In Géométrie
            If Géo.Visible Or VoirEffacés = True Then
                Select Case Géo.GetType.ToString
                    Case "Vallevo.ModuleGéométrie+Point3D"
                        DessinePoint(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+Droite"
                        DessineDroite(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+Cercle"
                        DessineCercle(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+Bézier"
                        DessineCourbeBézier(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+CourbeLT"
                        dessineCourbeLT(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+SurfaceBézier"
                        DessineSurfaceBézier(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+Surface"
                        DessineSurface(Géo, e.Graphics, False)
                    Case "Vallevo.ModuleGéométrie+Plan"
                        DessinePlan(Géo, e.Graphics, False)
                End Select
            End If
        Next

        'Parcours de toutes les entités sélectionnées pour être redessinées rouges
        For Each Géo In EntitésSélectionnées
            Select Case Géo.GetType.ToString
                ' A Rappel is drawn through its three lines with Sélection False, so they keep the
                ' colours DessineDroite picks from visibility and CouleurLigneRappel rather than
                ' red.
                Case "Vallevo.ModuleGéométrie+Rappel"
                    DessineDroite(Géo.DroiteX, e.Graphics, False)
                    DessineDroite(Géo.DroiteY, e.Graphics, False)
                    DessineDroite(Géo.DroiteZ, e.Graphics, False)

                Case "Vallevo.ModuleGéométrie+Point3D"
                    DessinePoint(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+Droite"
                    DessineDroite(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+Cercle"
                    DessineCercle(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+Bézier"
                    DessineCourbeBézier(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    dessineCourbeLT(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+SurfaceBézier"
                    DessineSurfaceBézier(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+Surface"
                    DessineSurface(Géo, e.Graphics, True)
                Case "Vallevo.ModuleGéométrie+Plan"
                    DessinePlan(Géo, e.Graphics, True)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Redirects to the PictureBox, whose Paint handler does all the drawing, so refreshing the
    ''' control redraws the whole view.
    ''' </summary>
    Public Overrides Sub Refresh()
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim dh, dv As Double
        Dim M As Coordonnées

        If Bouger = True Then
            ' Example: with Echelle 2, a move of 10 pixels right and 4 pixels up gives dh = 5, dv
            ' = −2 and M = (5, 2, 0) before Replace.
            dh = (e.X - Hdown) / Echelle
            Hdown = e.X
            dv = (e.Y - Vdown) / Echelle
            Vdown = e.Y
            ' dv is negated because screen Y grows downward while view Y grows upward.
            M = New Coordonnées(dh, -dv, 0)
            M = ModuleGéométrie.Replace(M, Matrice, Nothing)
            RaiseEvent Focalisée(M.X, M.Y, M.Z)
        Else
            ' Inverse of the drawing mapping. With H0 = 200, V0 = 100, a height of 400 and the
            ' cursor at (260, 250), M = (60, 50, 0) in view pixels. Replace brings it back to the
            ' space axes and the division by Echelle into space units. The view depth is taken as
            ' zero.
            M = New Coordonnées(e.X - H0, PictureBox1.Height - (e.Y + V0), 0)
            M = ModuleGéométrie.Replace(M, Matrice, Nothing)
            RaiseEvent Bougée(M.X / Echelle, M.Y / Echelle, M.Z / Echelle)
        End If


    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim M As Coordonnées

        'La touche Shift tenue au clic est transmise à la fenêtre 3D : rotation des vues en déplacement, valeurs numériques en édition
        If TypeOf Me.ParentForm Is QuatreVues Then CType(Me.ParentForm, QuatreVues).Shift = ((Control.ModifierKeys And Keys.Shift) = Keys.Shift)

        ' Only the left and middle buttons act here; any other button changes nothing but the
        ' Shift flag.
        If e.Button = MouseButtons.Left Then
            'Point cliqué ramené dans l'espace, comme dans MouseMove
            M = New Coordonnées(e.X - H0, PictureBox1.Height - (e.Y + V0), 0)
            M = ModuleGéométrie.Replace(M, Matrice, Nothing)
            RaiseEvent Cliquée(M.X / Echelle, M.Y / Echelle, M.Z / Echelle)
        ElseIf e.Button = MouseButtons.Middle Then
            'Début du déplacement de la vue, poursuivi par MouseMove et arrêté par MouseUp
            Bouger = True
            Hdown = e.X
            Vdown = e.Y
        End If
    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        ' A Delta of 120 multiplies Echelle by 1.06 and −120 by 0.94. H0 and V0 stay put, so the
        ' zoom is centred on the space origin, not on the cursor.
        Echelle = Echelle * (2000 + e.Delta) / 2000
        RaiseEvent Zoomée()
    End Sub

    Private Sub DessineDroite(ByVal Drt As Droite, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim Longueur As Double
        Dim t As Single, t2 As Single
        Dim Pt0 As New Point3D, Pt1 As New Point3D
        Dim Crayon As New Pen(CouleurDroites)

        ' The colour is red when selected, CouleurDroites when visible, CouleurLigneRappel for a
        ' hidden line whose Couleur equals it, and CouleurEffacé otherwise.
        If Sélection Then
            Crayon.Color = Color.Red
        ElseIf Drt.Visible Then
            Crayon.Color = CouleurDroites
        ElseIf Drt.Couleur.Equals(CouleurLigneRappel) Then
            Crayon.Color = CouleurLigneRappel
        Else
            Crayon.Color = CouleurEffacé
        End If

        Pt0.Coor = Déplace(Drt.Pt0, Matrice, Nothing)
        Pt1.Coor = Déplace(Drt.Pt1, Matrice, Nothing)
        ' The drawn ends are Pt0 + u·(Pt1 − Pt0) for u = u0 and u = u1, taken after projection. u0
        ' = 0 and u1 = 1 draw exactly from Pt0 to Pt1, while u1 = 2 extends the segment beyond Pt1
        ' by its own length.
        Dim X0 As Single = CSng((Drt.u0 * (Pt1.X - Pt0.X) + Pt0.X) * Echelle + H0)
        Dim X1 As Single = CSng((Drt.u1 * (Pt1.X - Pt0.X) + Pt0.X) * Echelle + H0)
        Dim Y0 As Single = CSng(PictureBox1.Height - ((Drt.u0 * (Pt1.Y - Pt0.Y) + Pt0.Y) * Echelle + V0))
        Dim Y1 As Single = CSng(PictureBox1.Height - ((Drt.u1 * (Pt1.Y - Pt0.Y) + Pt0.Y) * Echelle + V0))

        Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)

        ' A selected line gets a 6-pixel circle at its u0 end and an arrowhead at its u1 end, both
        ' two pixels wide.
        If Sélection Then
            Crayon.Width = 2
            Crayon.DashStyle = Drawing2D.DashStyle.Solid
            Graphique.DrawEllipse(Crayon, New RectangleF(X0 - 3, Y0 - 3, 6, 6))

            ' Longueur is the segment's pixel length, used to normalise the arrowhead offsets.
            Longueur = Math.Sqrt(Math.Pow(X1 - X0, 2) + Math.Pow(Y1 - Y0, 2))
            ' Each barb goes back 3.46·TailleDesPoints along the segment and TailleDesPoints
            ' sideways, one barb to each side. With TailleDesPoints = 4 and a segment pointing
            ' right, the barbs end at (X1 − 13.84, Y1 + 4) and (X1 − 13.84, Y1 − 4).
            t = CSng(X1 - (3.46 * TailleDesPoints / Longueur * (X1 - X0) + TailleDesPoints / Longueur * (Y1 - Y0)))
            t2 = CSng(Y1 - 3.46 * TailleDesPoints / Longueur * (Y1 - Y0) + TailleDesPoints / Longueur * (X1 - X0))
            Graphique.DrawLine(Crayon, X1, Y1, t, t2)

            t = CSng(X1 - 3.46 * TailleDesPoints / Longueur * (X1 - X0) + TailleDesPoints / Longueur * (Y1 - Y0))
            t2 = CSng(Y1 - (3.46 * TailleDesPoints / Longueur * (Y1 - Y0) + TailleDesPoints / Longueur * (X1 - X0)))
            Graphique.DrawLine(Crayon, X1, Y1, t, t2)
        End If

        Crayon.Dispose()

    End Sub

    Private Sub DessinePoint(ByVal Pt As Point3D, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim Crayon As New Pen(CouleurPoints)
        Dim P As Coordonnées = Déplace(Pt.Coor, Matrice, Nothing)
        Dim X0, X1, Y0, Y1 As Single


        If Sélection Then
            Crayon.Color = Color.Red
        ElseIf Pt.Visible Then
            Crayon.Color = CouleurPoints
        Else
            Crayon.Color = CouleurEffacé
        End If

        ' A cross of two strokes, each 2·TailleDesPoints pixels long, centred on the projected
        ' point; its size does not follow Echelle.
        X0 = CSng(H0 + P.X * Echelle - TailleDesPoints)
        Y0 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle))
        X1 = CSng(H0 + P.X * Echelle + TailleDesPoints)
        Y1 = Y0

        Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)

        X0 = CSng(H0 + P.X * Echelle)
        Y0 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle + TailleDesPoints))
        X1 = X0
        Y1 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle - TailleDesPoints))

        Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)

        Crayon.Dispose()

    End Sub

    Private Sub DessineTangente(ByVal Drt As Droite, ByVal Couleur As System.Drawing.Color, ByVal Graphique As Graphics)
        Dim Longueur As Single
        Dim t, t2 As Single
        Dim Pt0 As New Point3D, Pt1 As New Point3D
        Dim Crayon As New Pen(Couleur)

        If Drt.Style Is Nothing Then
            Crayon.DashStyle = Drawing2D.DashStyle.Solid
        Else
            Crayon.DashPattern = Drt.Style
        End If
        Crayon.DashStyle = Drawing2D.DashStyle.Solid

        Pt0.Coor = Déplace(Drt.Pt0, Matrice, Nothing)
        Pt1.Coor = Déplace(Drt.Pt1, Matrice, Nothing)
        Dim X0 As Single = CSng((Drt.u0 * (Pt1.X - Pt0.X) + Pt0.X) * Echelle + H0)
        Dim X1 As Single = CSng((Drt.u1 * (Pt1.X - Pt0.X) + Pt0.X) * Echelle + H0)
        Dim Y0 As Single = CSng(PictureBox1.Height - ((Drt.u0 * (Pt1.Y - Pt0.Y) + Pt0.Y) * Echelle + V0))
        Dim Y1 As Single = CSng(PictureBox1.Height - ((Drt.u1 * (Pt1.Y - Pt0.Y) + Pt0.Y) * Echelle + V0))

        ' A one-pixel line is drawn first, then a two-pixel arrowhead at the u1 end in the same
        ' colour.
        Crayon.Width = 1
        Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)

        Crayon.Width = 2
        Crayon.Color = Couleur
        ' (t, t2) points from the u1 end back to the u0 end and is rescaled to 12 pixels. Each
        ' barb then goes 12 pixels back and 4 pixels sideways. For a line from (0, 0) to (100, 0),
        ' this gives t = −12, t2 = 0 and barbs ending at (88, −4) and (88, 4). Unlike in
        ' DessineDroite, the barb size is fixed and not tied to TailleDesPoints.
        t = X0 - X1
        t2 = Y0 - Y1
        Longueur = Math.Sqrt(t ^ 2 + t2 ^ 2)
        t = t * 12 / Longueur
        t2 = t2 * 12 / Longueur

        X0 = X1 + t - (t2 / 3)
        Y0 = Y1 + t2 + (t / 3)
        Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)


        X0 = X1 + t + (t2 / 3)
        Y0 = Y1 + t2 - (t / 3)
        Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)

        Crayon.Dispose()
    End Sub

    Private Sub DessineCercle(ByVal Crcl As Cercle, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim Crayon As New Pen(CouleurCercle)

        Crayon.Color = CouleurDuCrayon(CouleurCercle, Crcl.Visible, Sélection)

        'Le cercle est tracé par la polyligne de ses points d'affichage (calculés par Valider)
        DessinePolyligne(Crcl.Points, Crayon, Graphique)

        Crayon.Dispose()

    End Sub

    Private Sub DessineCourbeBézier(ByVal Bzr As Bézier, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim Crayon As New Pen(CouleurCourbeBézier)

        Crayon.Color = CouleurDuCrayon(CouleurCourbeBézier, Bzr.Visible, Sélection)

        'Polyligne du lieu de la courbe
        DessinePolyligne(Bzr.Lieu, Crayon, Graphique)

        'Sélectionnée, la courbe montre aussi son réseau de contrôle en tirets
        If Sélection Then
            ' The dash style is set only after the curve itself is drawn, so the curve stays solid
            ' and only the network is dashed.
            Crayon.DashStyle = Drawing2D.DashStyle.Dash
            DessinePolyligne(Bzr.Réseau, Crayon, Graphique)
        End If

        Crayon.Dispose()

    End Sub

    Private Sub dessineCourbeLT(ByVal Crb As CourbeLT, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim Crayon As New Pen(CouleurCourbeLT)
        Dim P, T As Coordonnées
        Dim i As Integer
        ' One Droite is reused for every handle. Only Pt0 and Pt1 change between calls; u0 and u1
        ' stay as the constructor set them.
        Dim Drt As New Droite(0, 1)

        Crayon.Color = CouleurDuCrayon(CouleurCourbeLT, Crb.Visible, Sélection)

        'Polyligne des points de la courbe (calculés par Valider)
        DessinePolyligne(Crb.Points, Crayon, Graphique)

        'Sélectionnée, la courbe montre ses poignées de tangentes : Lieu(i) + T0(i)/2 et Lieu(i+1) - T1(i)/2
        If Sélection Then
            ' Tangentes0 sets the count. Segment i uses Lieu(i), Lieu(i + 1), Tangentes0(i) and
            ' Tangentes1(i), all indexed from 1, so Lieu needs one more item than Tangentes0 and
            ' Tangentes1 needs at least as many.
            For i = 1 To Crb.Tangentes0.Count
                P = Crb.Lieu(i)
                T = Crb.Tangentes0(i)
                Drt.Pt0 = P
                Drt.Pt1 = New Coordonnées(P.X + T.X / 2, P.Y + T.Y / 2, P.Z + T.Z / 2)
                DessineTangente(Drt, CouleurTangente, Graphique)

                P = Crb.Lieu(i + 1)
                T = Crb.Tangentes1(i)
                Drt.Pt0 = P
                Drt.Pt1 = New Coordonnées(P.X - T.X / 2, P.Y - T.Y / 2, P.Z - T.Z / 2)
                DessineTangente(Drt, CouleurTangente, Graphique)
            Next
        End If

        Crayon.Dispose()

    End Sub

    Private Sub DessinePlan(ByVal Pln As Plan, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim Crayon As New Pen(CouleurPlan)
        Dim P As Coordonnées
        Dim X0, Y0, X1, Y1 As Single
        Dim i As Integer
        'Pictogramme du plan : carré de 60 de côté autour de son point d'origine, dans ses deux axes
        Dim Coins() As Coordonnées = {New Coordonnées(-30, 30, 0), New Coordonnées(30, 30, 0), _
            New Coordonnées(30, -30, 0), New Coordonnées(-30, -30, 0), New Coordonnées(-30, 30, 0)}

        Crayon.Color = CouleurDuCrayon(CouleurPlan, Pln.Visible, Sélection)

        ' The fifth corner repeats the first, which closes the square with four strokes. Each
        ' corner goes from the plane's own frame into space through Pln.Matrice and Pln.Décalage,
        ' then into the view, so the square's size follows Echelle.
        For i = 0 To UBound(Coins)
            P = Déplace(Coins(i), Pln.Matrice, Pln.Décalage)
            P = Déplace(P, Matrice, Nothing)
            X1 = CSng(H0 + P.X * Echelle)
            Y1 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle))
            ' The first corner only seeds X0 and Y0.
            If i > 0 Then Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)
            X0 = X1
            Y0 = Y1
        Next

        Crayon.Dispose()

    End Sub

    Private Sub DessineSurface(ByVal Srf As Surface, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim CrayonIso As New Pen(CouleurIsoSurfaceLT)
        Dim CrayonContour As New Pen(CouleurContourLT)

        CrayonIso.Color = CouleurDuCrayon(CouleurIsoSurfaceLT, Srf.Visible, Sélection)
        CrayonContour.Color = CouleurDuCrayon(CouleurContourLT, Srf.Visible, Sélection)

        'La surface est tracée par sa trame : une ligne par indice u (isos U), une colonne par indice v (isos V)
        DessineTrame(Srf.Trame, CrayonIso, CrayonContour, Graphique)

        CrayonIso.Dispose()
        CrayonContour.Dispose()

    End Sub

    Private Sub DessineSurfaceBézier(ByVal Srf As SurfaceBézier, ByVal Graphique As Graphics, ByVal Sélection As Boolean)
        Dim CrayonIso As New Pen(CouleurIsoCarreau)
        Dim CrayonContour As New Pen(CouleurContourCarreau)

        CrayonIso.Color = CouleurDuCrayon(CouleurIsoCarreau, Srf.Visible, Sélection)
        CrayonContour.Color = CouleurDuCrayon(CouleurContourCarreau, Srf.Visible, Sélection)

        'Le carreau est tracé par sa trame, comme une surface
        DessineTrame(Srf.Trame, CrayonIso, CrayonContour, Graphique)

        CrayonIso.Dispose()
        CrayonContour.Dispose()

    End Sub

    ''' <summary>
    ''' The colour of a pen drawing an element: red when selected, else the colour of its kind when
    ''' it is visible, else CouleurEffacé.
    ''' </summary>
    Private Function CouleurDuCrayon(ByVal Couleur As System.Drawing.Color, ByVal Visible As Boolean, ByVal Sélection As Boolean) As System.Drawing.Color
        If Sélection Then
            Return Color.Red
        ElseIf Visible Then
            Return Couleur
        Else
            Return CouleurEffacé
        End If
    End Function

    ''' <summary>
    ''' The polyline through a collection of Coordonnées, each brought into the view.
    ''' </summary>
    Private Sub DessinePolyligne(ByVal Points As Collection, ByVal Crayon As Pen, ByVal Graphique As Graphics)
        Dim P As Coordonnées
        Dim X0, Y0, X1, Y1 As Single
        Dim i As Integer

        ' Collection indices start at 1. The first point only seeds X0 and Y0, so a collection of
        ' zero or one point draws nothing.
        For i = 1 To Points.Count
            P = Déplace(Points(i), Matrice, Nothing)
            X1 = CSng(H0 + P.X * Echelle)
            Y1 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle))
            If i > 1 Then Graphique.DrawLine(Crayon, X0, Y0, X1, Y1)
            X0 = X1
            Y0 = Y1
        Next

    End Sub

    ''' <summary>
    ''' A surface or a patch drawn by its Trame: each row (isos U) then each column (isos V) as a
    ''' polyline, the first and last of each in CrayonContour when TracerContour is set, the others
    ''' in CrayonIso when TracerIsoU or TracerIsoV is set.
    ''' </summary>
    Private Sub DessineTrame(ByVal Trame(,) As Coordonnées, ByVal CrayonIso As Pen, ByVal CrayonContour As Pen, ByVal Graphique As Graphics)
        Dim P As Coordonnées
        Dim X0, Y0, X1, Y1 As Single
        Dim i, j, Nu, Nv As Integer

        ' Nu and Nv are last indices, not counts. A Trame(3, 2) gives 4 rows of 3 points (2
        ' segments each) and 3 columns of 4 points (3 segments each).
        Nu = UBound(Trame, 1)
        Nv = UBound(Trame, 2)

        For i = 0 To Nu
            For j = 0 To Nv
                P = Déplace(Trame(i, j), Matrice, Nothing)
                X1 = CSng(H0 + P.X * Echelle)
                Y1 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle))
                ' The first point of each row only seeds the pen position, so no stroke joins the
                ' end of one row to the start of the next.
                If j > 0 Then
                    ' With TracerContour off, the border rows fall through to the ElseIf and are
                    ' drawn as isos when TracerIsoU is set.
                    If (i = 0 Or i = Nu) And TracerContour Then
                        Graphique.DrawLine(CrayonContour, X0, Y0, X1, Y1)
                    ElseIf TracerIsoU Then
                        Graphique.DrawLine(CrayonIso, X0, Y0, X1, Y1)
                    End If
                End If
                X0 = X1
                Y0 = Y1
            Next
        Next

        ' A second pass over the same points, column by column; each point is projected again
        ' rather than reused from the first pass.
        For j = 0 To Nv
            For i = 0 To Nu
                P = Déplace(Trame(i, j), Matrice, Nothing)
                X1 = CSng(H0 + P.X * Echelle)
                Y1 = CSng(PictureBox1.Height - (V0 + P.Y * Echelle))
                If i > 0 Then
                    ' As for the rows: with TracerContour off, the border columns are drawn as
                    ' isos when TracerIsoV is set.
                    If (j = 0 Or j = Nv) And TracerContour Then
                        Graphique.DrawLine(CrayonContour, X0, Y0, X1, Y1)
                    ElseIf TracerIsoV Then
                        Graphique.DrawLine(CrayonIso, X0, Y0, X1, Y1)
                    End If
                End If
                X0 = X1
                Y0 = Y1
            Next
        Next

    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        ' Releasing any button ends the drag and raises Stopée, including after a plain left
        ' click.
        Bouger = False
        RaiseEvent Stopée()
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        ' Taking focus on entry lets the wheel reach this PictureBox, since WinForms sends
        ' MouseWheel to the focused control.
        PictureBox1.Focus()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
