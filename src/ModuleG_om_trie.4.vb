Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Module ModuleGéométrie


    Partial Structure Ellipse
        ReadOnly Property Courbe() As CourbeLT
            Get
                Dim T As Coordonnées
                Dim Eli As New CourbeLT(New Collection)
                Eli.Couleur = Couleur
                Eli.CouleurTg = CouleurTangente
                Eli.Largeur = Largeur
                Eli.Style = Style
                Eli.Visible = True
                Dim Du, Jusqu, Pas As Double
                T = New Coordonnées
                ' Step is ten degrees in radians, made negative when u1 < u0 so the arc runs
                ' backwards from u0 to u1.
                Pas = Math.PI / 180 * 10
                If u1 < u0 Then Pas = -Pas
                Du = u0
                ' Stopping half a step short of u1 keeps a loop sample from landing near u1, which
                ' is added exactly below. With u0 = 0° and u1 = 27°, points fall at 0°, 10°, 20°,
                ' then 27°. With u0 = u1 the loop adds nothing.
                Jusqu = u1 - Pas / 2
                For Angle As Double = Du To Jusqu Step Pas
                    ' Axes Rayon and Rayon*Rapport, turned by Orientation; the second coordinate
                    ' goes to Z.
                    T.X = XCentre + Rayon * Math.Cos(Angle) * Math.Cos(Orientation) - Rayon * Math.Sin(Angle) * Rapport * Math.Sin(Orientation)
                    T.Z = YCentre + Rayon * Math.Cos(Angle) * Math.Sin(Orientation) + Rayon * Math.Sin(Angle) * Rapport * Math.Cos(Orientation)
                    Eli.Lieu.Add(T)
                Next
                T.X = XCentre + Rayon * Math.Cos(u1) * Math.Cos(Orientation) - Rayon * Math.Sin(u1) * Rapport * Math.Sin(Orientation)
                T.Z = YCentre + Rayon * Math.Cos(u1) * Math.Sin(Orientation) + Rayon * Math.Sin(u1) * Rapport * Math.Cos(Orientation)
                Eli.Lieu.Add(T)
                Eli.Tangenter()
                Eli.Valider()
                Courbe = Eli
            End Get
        End Property
    End Structure


    Structure Cote
        Dim Type As Byte ' 0 : alignée, 3 : pour cote sur cercle
        Dim PointA As Point3D  ' Premier point a coter
        Dim PointB As Point3D  ' Deuxième point de la cote
        Dim PointCote As Point3D ' Point sur lequel passe la cote
        Dim PointTexte As Point3D ' Pour positionner le nombre
        Dim DroiteA, DroiteB As Droite ' Deux droites parallèles Cotées
        Dim Cercle As Cercle
        Dim Text As String
        Dim Valeur As Double
        Dim Format As String
        Dim Couleur As System.Drawing.Color
        Dim Visible As Boolean
        Dim Tag As String
        Dim Police As System.Drawing.Font
        Dim TailleDesFlèches As Byte
    End Structure


End Module
