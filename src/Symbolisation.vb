' Shows one library symbol as a row: its name in the left half and a scaled drawing of its
' geometry in the right half, and lets a click on the drawing take it as the current symbol. The
' Symbole given to the constructor is kept in Smb. Each Paint of the picture box passes it to
' Dessiner, which sets the origin H0, V0 from the symbol's extent and hands each element to a
' drawing routine chosen by its type. Every routine multiplies symbol coordinates by RapportGlobal
' and flips Y, since screen Y grows downward. A mouse-down on the drawing assigns Symbole1 from
' the Symbol property.
Option Explicit On
Imports Vallevo.ModuleGéométrie


Public Class Symbolisation

#Region "Déclaration des variables"
    Private Smb As Symbole
    ''' <summary>
    ''' Pixel position of the symbol's origin inside the picture box. Dessiner overwrites both
    ''' before each drawing, so values set from outside last only until the next paint.
    ''' </summary>
    Public H0, V0 As Double   'Système de coordonnées std
    ''' <summary>
    ''' Pixels per symbol unit, used by every drawing routine.
    ''' </summary>
    Private RapportGlobal As Double = 3.2857
#End Region

#Region "Constructeur"
    Public Sub New()
        InitializeComponent()
        ' MouseDown is wired here by hand, while Paint is bound through Handles on its handler.
        AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown
    End Sub

    ''' <summary>
    ''' Builds the preview of one symbol of the library, as the symbol picker shows it.
    ''' </summary>
    Friend Sub New(ByVal S As Symbole)
        ' Runs InitializeComponent and the MouseDown wiring before Smb is set, so the controls
        ' exist when Titre is filled.
        Me.New()
        Smb = S
        Titre.Text = Smb.Nom
    End Sub
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Each read returns a new Symbole built from Smb rather than Smb itself.
    ''' </summary>
    Public ReadOnly Property Symbol() As Object
        Get
            Dim Symb As New Symbole(Smb)
            Return Symb
        End Get
    End Property
#End Region

#Region "Gestion des évènements"

    ''' <summary>
    ''' Splits the control in two: the title takes the left half at full height, and the picture
    ''' takes the right half, inset by one pixel at the top and bottom.
    ''' </summary>
    Private Sub Symbolisation_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Titre.Top = 0
        Titre.Left = 0
        Titre.Height = Me.Height
        Titre.Width = CInt(Me.Width / 2)
        PictureBox1.Top = 1
        PictureBox1.Left = CInt(Me.Width / 2)
        PictureBox1.Width = CInt(Me.Width / 2)
        PictureBox1.Height = Me.Height - 2
        ' Reads Smb.Nom, so this depends on Smb having been set by the Symbole constructor.
        Titre.Text = Smb.Nom
    End Sub

#End Region

#Region "Fonctions privées"

    ''' <summary>
    ''' Draws only the part of the line between parameters u0 and u1, where a point is Pt0 + u·(Pt1
    ''' − Pt0). For example, Pt0 = (0,0), Pt1 = (10,0), u0 = 0.2 and u1 = 0.8 give a stroke from x =
    ''' 2 to x = 8 in symbol units before scaling.
    ''' </summary>
    Private Sub DessineSegment2D(ByVal Drt As Droite, ByVal Graphique As Graphics, ByVal Stylo As Pen)
        ' Pen width is a third of Largeur. The pen is shared, so each routine sets its width
        ' before drawing.
        Stylo.Width = CSng(Drt.Largeur / 3)
        Dim x0, y0, x1, y1 As Single
        x0 = CSng(H0 + (Drt.u0 * (Drt.Pt1.X - Drt.Pt0.X) + Drt.Pt0.X) * RapportGlobal)
        x1 = CSng(H0 + (Drt.u1 * (Drt.Pt1.X - Drt.Pt0.X) + Drt.Pt0.X) * RapportGlobal)
        y0 = CSng(V0 - (Drt.u0 * (Drt.Pt1.Y - Drt.Pt0.Y) + Drt.Pt0.Y) * RapportGlobal)
        y1 = CSng(V0 - (Drt.u1 * (Drt.Pt1.Y - Drt.Pt0.Y) + Drt.Pt0.Y) * RapportGlobal)
        Graphique.DrawLine(Stylo, x0, y0, x1, y1)
    End Sub

    Private Sub dessineCourbeLT2D(ByVal Crb As CourbeLT, ByVal Graphique As Graphics)
        ' Drawn as a polyline through the display points, with the same black pen of a third of
        ' Largeur as the segments.
        Dim Stylo As New System.Drawing.Pen(System.Drawing.Color.Black)
        Stylo.Width = CSng(Crb.Largeur / 3)
        If Crb.Points Is Nothing Then Exit Sub
        ' DrawLines needs at least two points, so shorter curves are skipped.
        If Crb.Points.Count < 2 Then Exit Sub
        Dim Pts(Crb.Points.Count - 1) As System.Drawing.PointF
        ' Points is read from index 1 to Count, as a one-based collection.
        For i As Integer = 1 To Crb.Points.Count
            Pts(i - 1) = New System.Drawing.PointF(CSng(H0 + Crb.Points(i).X * RapportGlobal), CSng(V0 - Crb.Points(i).Y * RapportGlobal))
        Next
        Graphique.DrawLines(Stylo, Pts)
    End Sub

    ''' <summary>
    ''' DrawArc takes the bounding square of the full circle: the left edge is Centre.X − Rayon, and
    ''' the top edge is Centre.Y + Rayon, because Y is flipped.
    ''' </summary>
    Private Sub DessineArc2D(ByVal Arc As Cercle, ByVal Graphique As Graphics, ByVal Stylo As Pen)
        Stylo.Width = CSng(Arc.Largeur / 3)
        Dim x, y, w, h As Single
        ' Any error in the following lines is passed over, so a failing arc is simply not drawn.
        On Error Resume Next
        x = CSng(H0 + (Arc.Centre.X - Arc.Rayon) * RapportGlobal)
        y = CSng(V0 - (Arc.Centre.Y + Arc.Rayon) * RapportGlobal)
        w = CSng(Arc.Rayon * 2 * RapportGlobal)
        h = w
        ' Angles turn from radians into degrees and change sign, since the screen's Y axis points
        ' down. The sweep is −(Alpha1 − Alpha0). The arc is drawn only when the pen is narrower
        ' than the diameter in pixels. For example, Rayon = 1 gives w = 2 × 3.2857 ≈ 6.57, so a
        ' Largeur of 30 (width 10) suppresses it.
        If Stylo.Width < w Then Graphique.DrawArc(Stylo, x, y, w, h, CSng(-Arc.Alpha0 * 180 / Math.PI), CSng(-(Arc.Alpha1 - Arc.Alpha0) * 180 / Math.PI))
    End Sub

    ''' <summary>
    ''' Builds one path from contour pieces of mixed types. Each piece is added in the direction
    ''' whose first end lies nearer to Pcrd, the end reached by the previous piece; Pcrd starts at
    ''' the origin.
    ''' </summary>
    Private Sub DessineZone2DOld(ByVal Zn As Zone, ByVal Graphique As Graphics)
        If Zn.Couleur.Equals(System.Drawing.Color.Empty) Then Zn.Couleur = System.Drawing.Color.Black
        Dim Pcrd As Point3D
        Dim GP As System.Drawing.Drawing2D.GraphicsPath
        Dim p0, p1 As System.Drawing.PointF
        Dim pnc As New SolidBrush(Zn.Couleur)
        ' Zn.Transparence becomes the alpha channel, so it must lie between 0 and 255 or FromArgb
        ' throws.
        pnc.Color = System.Drawing.Color.FromArgb(Zn.Transparence, pnc.Color.R, pnc.Color.G, pnc.Color.B)
        GP = New System.Drawing.Drawing2D.GraphicsPath
        Pcrd = New Point3D(0, 0, 0)
        For Each el As Object In Zn.Contour
            ' Pieces are recognised by their full type-name string, and pieces of any other type
            ' add nothing to the path.
            Dim Tp As String = el.GetType.ToString
            If Tp = "Vallevo.ModuleGéométrie+Droite" Then
                Dim El_d As Droite = CType(el, ModuleGéométrie.Droite)
                If DistPP(Pcrd.Coor, El_d.Origine.Coor) < DistPP(Pcrd.Coor, El_d.Extrémité.Coor) Then
                    p0 = New System.Drawing.PointF(CSng(H0 + El_d.Pt0.X * RapportGlobal), CSng(V0 - El_d.Pt0.Y * RapportGlobal))
                    p1 = New System.Drawing.PointF(CSng(H0 + El_d.Pt1.X * RapportGlobal), CSng(V0 - El_d.Pt1.Y * RapportGlobal))
                    Pcrd = New Point3D(El_d.Pt1)
                Else
                    p1 = New System.Drawing.PointF(CSng(H0 + El_d.Pt0.X * RapportGlobal), CSng(V0 - El_d.Pt0.Y * RapportGlobal))
                    p0 = New System.Drawing.PointF(CSng(H0 + El_d.Pt1.X * RapportGlobal), CSng(V0 - El_d.Pt1.Y * RapportGlobal))
                    Pcrd = New Point3D(El_d.Pt1)
                End If
                GP.AddLine(p0, p1)
            ElseIf Tp = "Vallevo.ModuleGéométrie+Cercle" Then
                Dim Ar As Cercle = CType(el, ModuleGéométrie.Cercle)
                ' Arcs contribute their polyline Points, not a true arc, and are walked forward or
                ' backward to join the previous piece.
                If DistPP(Pcrd.Coor, Ar.Points(1)) < DistPP(Pcrd.Coor, Ar.Points(Ar.Points.Count)) Then
                    For i As Integer = 1 To Ar.Points.Count - 1
                        p0 = New System.Drawing.PointF(CSng(H0 + Ar.Points(i).X * RapportGlobal), CSng(V0 - Ar.Points(i).Y * RapportGlobal))
                        p1 = New System.Drawing.PointF(CSng(H0 + Ar.Points(i + 1).X * RapportGlobal), CSng(V0 - Ar.Points(i + 1).Y * RapportGlobal))
                        GP.AddLine(p0, p1)
                    Next
                    Pcrd = New Point3D(Ar.Points(Ar.Points.Count))
                Else
                    For i As Integer = Ar.Points.Count To 2 Step -1
                        p0 = New System.Drawing.PointF(CSng(H0 + Ar.Points(i).X * RapportGlobal), CSng(V0 - Ar.Points(i).Y * RapportGlobal))
                        p1 = New System.Drawing.PointF(CSng(H0 + Ar.Points(i - 1).X * RapportGlobal), CSng(V0 - Ar.Points(i - 1).Y * RapportGlobal))
                        GP.AddLine(p0, p1)
                    Next
                    Pcrd = New Point3D(Ar.Points(Ar.Points.Count))
                End If
            ElseIf Tp = "Vallevo.ModuleGéométrie+Bézier" Then
                Dim Br As Bézier = CType(el, ModuleGéométrie.Bézier)
                If DistPP(Pcrd.Coor, Br.Lieu(1)) < DistPP(Pcrd.Coor, Br.Lieu(Br.Lieu.Count)) Then
                    For i As Integer = 1 To Br.Lieu.Count - 1
                        p0 = New System.Drawing.PointF(CSng(H0 + Br.Lieu(i).X * RapportGlobal), CSng(V0 - Br.Lieu(i).Y * RapportGlobal))
                        p1 = New System.Drawing.PointF(CSng(H0 + Br.Lieu(i + 1).X * RapportGlobal), CSng(V0 - Br.Lieu(i + 1).Y * RapportGlobal))
                        GP.AddLine(p0, p1)
                    Next
                    Pcrd = New Point3D(Br.Lieu(Br.Lieu.Count))
                Else
                    For i As Integer = Br.Lieu.Count To 2 Step -1
                        p0 = New System.Drawing.PointF(CSng(H0 + Br.Lieu(i).X * RapportGlobal), CSng(V0 - Br.Lieu(i).Y * RapportGlobal))
                        p1 = New System.Drawing.PointF(CSng(H0 + Br.Lieu(i - 1).X * RapportGlobal), CSng(V0 - Br.Lieu(i - 1).Y * RapportGlobal))
                        GP.AddLine(p0, p1)
                    Next
                    Pcrd = New Point3D(Br.Lieu(Br.Lieu.Count))
                End If
            ElseIf Tp = "Vallevo.ModuleGéométrie+CourbeLT" Then
                Dim Cr As CourbeLT = CType(el, ModuleGéométrie.CourbeLT)
                If DistPP(Pcrd.Coor, Cr.Points(1)) < DistPP(Pcrd.Coor, Cr.Points(Cr.Points.Count)) Then
                    For i As Integer = 1 To Cr.Points.Count - 1
                        p0 = New System.Drawing.PointF(CSng(H0 + Cr.Points(i).X * RapportGlobal), CSng(V0 - Cr.Points(i).Y * RapportGlobal))
                        p1 = New System.Drawing.PointF(CSng(H0 + Cr.Points(i + 1).X * RapportGlobal), CSng(V0 - Cr.Points(i + 1).Y * RapportGlobal))
                        GP.AddLine(p0, p1)
                    Next
                    Pcrd = New Point3D(Cr.Points(Cr.Points.Count))
                Else
                    For i As Integer = Cr.Points.Count To 2 Step -1
                        p0 = New System.Drawing.PointF(CSng(H0 + Cr.Points(i).X * RapportGlobal), CSng(V0 - Cr.Points(i).Y * RapportGlobal))
                        p1 = New System.Drawing.PointF(CSng(H0 + Cr.Points(i - 1).X * RapportGlobal), CSng(V0 - Cr.Points(i - 1).Y * RapportGlobal))
                        GP.AddLine(p0, p1)
                    Next
                    Pcrd = New Point3D(Cr.Points(Cr.Points.Count))
                End If
            End If
        Next
        ' FillPath treats the chained lines as one closed figure.
        Graphique.FillPath(pnc, GP)
    End Sub

    ''' <summary>
    ''' Here Contour is a one-based list of points joined in order. Besides drawing, the routine
    ''' hit-tests the last click position and records Indice in IZoneCliquée when the click falls
    ''' inside.
    ''' </summary>
    Private Sub DessineZone2D(ByVal Zn As Zone, ByVal Graphique As Graphics, Optional ByVal Indice As Integer = 0, Optional ByVal Sélection As Boolean = False)
        ' Fills in the zone's own colour when it is empty, so the zone object is modified by
        ' drawing it.
        If Zn.Couleur.Equals(System.Drawing.Color.Empty) Then Zn.Couleur = CouleurParDéfaut
        Dim Pcrd As Point3D
        Dim GP As System.Drawing.Drawing2D.GraphicsPath
        Dim p0, p1 As System.Drawing.PointF
        Dim pnc As New SolidBrush(Zn.Couleur)
        pnc.Color = System.Drawing.Color.FromArgb(Zn.Transparence, pnc.Color.R, pnc.Color.G, pnc.Color.B)
        GP = New System.Drawing.Drawing2D.GraphicsPath
        Pcrd = New Point3D(0, 0, 0)
        ' Runs from 1 to Count − 1, so each pass joins point i to point i + 1. A contour of fewer
        ' than two points gives an empty path.
        For i As Integer = 1 To Zn.Contour.Count - 1
            p0 = New System.Drawing.PointF(CSng(Zn.Contour(i).X * RapportGlobal + H0), CSng(V0 - Zn.Contour(i).Y * RapportGlobal))
            p1 = New System.Drawing.PointF(CSng(Zn.Contour(i + 1).X * RapportGlobal + H0), CSng(V0 - Zn.Contour(i + 1).Y * RapportGlobal))
            GP.AddLine(p0, p1)
        Next
        ' Hit-testing happens on every draw, before the choice between outline and fill. From
        ' Dessiner, Indice is always its default of 0.
        If GP.IsVisible(ColonneClick, LigneClick) Then IZoneCliquée = Indice
        ' A selected zone is outlined in red, two pixels wide, instead of filled.
        If Sélection Then
            Dim Stylo As New Pen(System.Drawing.Color.Red)
            Stylo.Width = 2
            Graphique.DrawPath(Stylo, GP)
            Stylo.Dispose()
        Else
            Graphique.FillPath(pnc, GP)
        End If
        pnc.Dispose() : GP.Dispose()
    End Sub

    Private Sub Dessiner(ByVal Symbole As Symbole, ByVal Graphique As Graphics)
        ' Shifts the drawing so that the symbol's Xmin falls at pixel 1 and its Ymax at pixel 1.
        ' For example, Xmin = −2 gives H0 = 1 + 2 × 3.2857 ≈ 7.57, and Ymax = 3 gives V0 ≈ 10.86,
        ' so both extremes land one pixel inside the edge.
        H0 = 1 - Symbole.Xmin * RapportGlobal
        V0 = 1 + Symbole.Ymax * RapportGlobal
        ' Elements are dispatched by their full type-name string, so renaming a geometry class or
        ' its namespace silently stops it being drawn. Types not listed here are skipped.
        ' One pen serves every line and arc, since each drawing routine sets its width first.
        Dim Stylo As New System.Drawing.Pen(System.Drawing.Color.Black)
        For Each el As Object In Symbole.Géométrie
            Dim Tp As String = el.GetType.ToString
            If Tp = "Vallevo.ModuleGéométrie+Droite" Then
                DessineSegment2D(CType(el, ModuleGéométrie.Droite), Graphique, Stylo)
            ElseIf Tp = "Vallevo.ModuleGéométrie+Cercle" Then
                DessineArc2D(CType(el, ModuleGéométrie.Cercle), Graphique, Stylo)
            ElseIf Tp = "Vallevo.ModuleGéométrie+CourbeLT" Then
                dessineCourbeLT2D(CType(el, ModuleGéométrie.CourbeLT), Graphique)
            ElseIf Tp = "Vallevo.ModuleGéométrie+Zone" Then
                ' Called with the default arguments, so zones are filled, never outlined, in this
                ' preview.
                DessineZone2D(CType(el, ModuleGéométrie.Zone), Graphique)
            End If
        Next
        Stylo.Dispose()
    End Sub

#End Region

#Region "Gestionnaire des évènements"

    ''' <summary>
    ''' A click on the preview picks this symbol: a copy of it becomes Symbole1, the symbol in hand
    ''' for the sheet.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A symbol without geometry can never become Symbole1.
        If Smb.Géométrie Is Nothing Then Exit Sub
        Symbole1 = CType(Symbol, Symbole)
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' The whole symbol is redrawn from Smb on every paint, recomputing H0 and V0 each time.
        Dessiner(Smb, e.Graphics)
    End Sub

#End Region

End Class
