' Writes curve, surface, plane and dimension objects to a sequential text file opened as number
' FF, and reads them back. Write puts out comma-delimited fields, and Input parses them back one
' at a time. Each Lire routine consumes fields in exactly the order its Ecrire counterpart emits
' them, so a field added on one side must go in the same position on the other. Lists are stored
' as a count followed by that many X, Y, Z triples, and grids as two upper bounds followed by
' every node. Surfaces nest the curve routines and tag each generator with its runtime type name;
' styles, matrices, points and fonts go through helper routines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Runtime.InteropServices
Partial Public Class FeuilleMère
    Inherits System.Windows.Forms.Form

#Region "Ecriture d'Objets"

    ''' <summary>
    ''' Writes the control network first, then the second point list, each as a count and X, Y, Z
    ''' per point; for example 3 control points and 10 points give 3, nine numbers, 10, thirty
    ''' numbers, before colour, two styles, width, u0, u1 and visibility.
    ''' </summary>
    Private Sub EcrireBézier(ByVal FF As Integer, ByVal Cbz As Bézier)
        Dim i As Integer
        Write(FF, Cbz.Réseau.Count)
        For i = 1 To Cbz.Réseau.Count
            Write(FF, Cbz.Réseau(i).X)
            Write(FF, Cbz.Réseau(i).Y)
            Write(FF, Cbz.Réseau(i).Z)
        Next i
        ' The second list is taken from Taille and the default indexer, and LireBézier reads it
        ' back into Lieu.
        Write(FF, Cbz.Taille)
        For i = 1 To Cbz.Taille
            Write(FF, Cbz(i).X)
            Write(FF, Cbz(i).Y)
            Write(FF, Cbz(i).Z)
        Next i
        ' Stored as an ARGB integer; the readers turn it back with Color.FromArgb.
        Write(FF, Cbz.Couleur.ToArgb)
        EcrireStyle(FF, Cbz.Style)
        EcrireStyle(FF, Cbz.StyleRéseau)
        Write(FF, Cbz.Largeur)
        Write(FF, Cbz.u0)
        Write(FF, Cbz.u1)
        Write(FF, Cbz.Visible)
    End Sub
    ''' <summary>
    ''' Reads fields in the order EcrireBézier writes them; each collection is created fresh, so a
    ''' count of zero leaves it empty because the loop does not run.
    ''' </summary>
    Private Function LireBézier(ByVal FF As Integer) As Bézier
        Dim j As Integer
        Dim i As Integer, N As Integer, Couleur As Integer
        Dim x As Double, y As Double, Z As Double
        Dim Bz As Bézier
        Input(FF, N)
        Bz.Réseau = New Collection
        For i = 1 To N
            Input(FF, x) : Input(FF, y) : Input(FF, Z)
            Bz.Réseau.Add(New Coordonnées(x, y, Z))
        Next i
        Input(FF, N)
        Bz.Lieu = New Collection
        For j = 1 To N
            Input(FF, x) : Input(FF, y) : Input(FF, Z)
            Bz.Lieu.Add(New Coordonnées(x, y, Z))
        Next j
        Input(FF, Couleur)
        Bz.Couleur = Color.FromArgb(Couleur)
        ' FromArgb returns an unnamed colour even for the value Color.Black.ToArgb gives, and that
        ' colour does not compare equal to Color.Black; swapping in the named colour keeps such
        ' comparisons working.
        If Couleur = -16777216 Then Bz.Couleur = Color.Black
        ' The style is set to StyleContinu before LireStyle fills it, so that routine starts from
        ' a defined value.
        Bz.Style = StyleContinu : LireStyle(FF, Bz.Style)
        Bz.StyleRéseau = StyleContinu : LireStyle(FF, Bz.StyleRéseau)
        Input(FF, Bz.Largeur) : Input(FF, Bz.u0) : Input(FF, Bz.u1)
        Input(FF, Bz.Visible)
        Return (Bz)
    End Function
    ''' <summary>
    ''' Writes four count-prefixed lists in a fixed order (Lieu, Tangentes0, Tangentes1, Points),
    ''' then two colours, one style, the width and visibility.
    ''' </summary>
    Private Sub EcrireCourbeLT(ByVal FF As Integer, ByVal Clt As CourbeLT)
        Dim i As Integer
        Write(FF, Clt.Lieu.Count)
        For i = 1 To Clt.Lieu.Count
            Write(FF, Clt.Lieu(i).X)
            Write(FF, Clt.Lieu(i).y)
            Write(FF, Clt.Lieu(i).z)
        Next i
        Write(FF, Clt.Tangentes0.Count)
        For i = 1 To Clt.Tangentes0.Count
            Write(FF, Clt.Tangentes0(i).X)
            Write(FF, Clt.Tangentes0(i).Y)
            Write(FF, Clt.Tangentes0(i).Z)
        Next i
        Write(FF, Clt.Tangentes1.Count)
        For i = 1 To Clt.Tangentes1.Count
            Write(FF, Clt.Tangentes1(i).X)
            Write(FF, Clt.Tangentes1(i).Y)
            Write(FF, Clt.Tangentes1(i).Z)
        Next i
        Write(FF, Clt.Points.Count)
        For i = 1 To Clt.Points.Count
            Write(FF, Clt.Points(i).X)
            Write(FF, Clt.Points(i).Y)
            Write(FF, Clt.Points(i).Z)
        Next i
        Write(FF, Clt.Couleur.ToArgb)
        Write(FF, Clt.CouleurTg.ToArgb)
        EcrireStyle(FF, Clt.Style)
        Write(FF, Clt.Largeur)
        Write(FF, Clt.Visible)
    End Sub
    ''' <summary>
    ''' Builds the result through the function's implicit return variable; each list reads its own
    ''' count, so the four lists may differ in length.
    ''' </summary>
    Private Function LireCourbeLT(ByVal FF As Integer) As CourbeLT
        Dim j As Integer
        Dim i As Integer, N As Integer, Couleur As Integer
        Dim x As Double, y As Double, Z As Double
        Input(FF, N)
        LireCourbeLT.Lieu = New Collection
        For i = 1 To N
            Input(FF, x) : Input(FF, y) : Input(FF, Z)
            LireCourbeLT.Lieu.Add(New Coordonnées(x, y, Z))
        Next i
        Input(FF, N)
        LireCourbeLT.Tangentes0 = New Collection
        For j = 1 To N
            Input(FF, x) : Input(FF, y) : Input(FF, Z)
            LireCourbeLT.Tangentes0.Add(New Coordonnées(x, y, Z))
        Next j
        Input(FF, N)
        LireCourbeLT.Tangentes1 = New Collection
        For j = 1 To N
            Input(FF, x) : Input(FF, y) : Input(FF, Z)
            LireCourbeLT.Tangentes1.Add(New Coordonnées(x, y, Z))
        Next j
        Input(FF, N)
        LireCourbeLT.Points = New Collection
        For j = 1 To N
            Input(FF, x) : Input(FF, y) : Input(FF, Z)
            LireCourbeLT.Points.Add(New Coordonnées(x, y, Z))
        Next j
        Input(FF, Couleur)
        LireCourbeLT.Couleur = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then LireCourbeLT.Couleur = Color.Black
        Input(FF, Couleur)
        LireCourbeLT.CouleurTg = Color.FromArgb(Couleur)
        ' The tangent colour gets the same black substitution as the main colour.
        If Couleur = -16777216 Then LireCourbeLT.CouleurTg = Color.Black
        LireCourbeLT.Style = StyleContinu : LireStyle(FF, LireCourbeLT.Style)
        Input(FF, LireCourbeLT.Largeur)
        Input(FF, LireCourbeLT.Visible)
    End Function
    ''' <summary>
    ''' Writes each control network as its own count-prefixed list, so networks of different lengths
    ''' are kept, then the Trame grid and the display settings.
    ''' </summary>
    Private Sub EcrireCarreau(ByVal FF As Integer, ByVal Car As SurfaceBézier)
        Dim Rx As Collection
        Dim i As Integer, j As Integer, k As Integer
        Write(FF, Car.Réseaux.Count)
        For i = 1 To Car.Réseaux.Count
            Rx = Car.Réseaux.Item(i)
            Write(FF, Rx.Count)
            For j = 1 To Rx.Count
                Write(FF, Rx.Item(j).X)
                Write(FF, Rx.Item(j).Y)
                Write(FF, Rx.Item(j).Z)
            Next
        Next i
        ' Upper bounds, not lengths, are stored: a Trame indexed 0 to 4 by 0 to 6 writes 4 and 6,
        ' then 5 × 7 = 35 nodes, that is 105 numbers, row by row.
        Write(FF, UBound(Car.Trame, 1))
        Write(FF, UBound(Car.Trame, 2))
        For j = 0 To UBound(Car.Trame, 1)
            For k = 0 To UBound(Car.Trame, 2)
                Write(FF, Car.Trame(j, k).X)
                Write(FF, Car.Trame(j, k).Y)
                Write(FF, Car.Trame(j, k).Z)
            Next
        Next
        Write(FF, Car.CouleurContours.ToArgb)
        Write(FF, Car.CouleurRéseaux.ToArgb)
        Write(FF, Car.CouleurIsos.ToArgb)
        EcrireStyle(FF, Car.StyleContours)
        EcrireStyle(FF, Car.StyleIsos)
        Write(FF, Car.Largeur)
        Write(FF, Car.Visible)
    End Sub
    ''' <summary>
    ''' Mirrors EcrireCarreau: the networks, the Trame by its upper bounds, three colours, two styles,
    ''' the width and the visibility. Visible must be read, as the constructor leaves it False.
    ''' </summary>
    Private Function LireCarreau(ByVal FF As Integer) As SurfaceBézier
        Dim Rx As Collection
        Dim i As Integer, j As Integer, N As Integer, M As Integer, Couleur As Integer
        Dim x As Double, y As Double, Z As Double
        ' Collects the networks in file order before the SurfaceBézier is built from them.
        Dim Résx As New Collection
        Input(FF, N)
        For i = 1 To N
            Rx = New Collection
            Input(FF, M)
            For j = 1 To M
                Input(FF, x) : Input(FF, y) : Input(FF, Z)
                Rx.Add(New Coordonnées(x, y, Z))
            Next j
            Résx.Add(Rx)
        Next i
        ' Trame is assigned from the file after construction, so the object keeps the grid that
        ' was stored.
        Dim Car As New SurfaceBézier(Résx)
        Car.Trame = LireTrame(FF)
        Input(FF, Couleur) : Car.CouleurContours = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then Car.CouleurContours = Color.Black
        Input(FF, Couleur) : Car.CouleurRéseaux = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then Car.CouleurRéseaux = Color.Black
        Input(FF, Couleur) : Car.CouleurIsos = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then Car.CouleurIsos = Color.Black
        Car.StyleContours = StyleContinu : LireStyle(FF, Car.StyleContours)
        Car.StyleIsos = StyleContinu : LireStyle(FF, Car.StyleIsos)
        Input(FF, Car.Largeur)
        Input(FF, Car.Visible)
        Return Car
    End Function
    ''' <summary>
    ''' Reads a Trame as EcrireCarreau and EcrireSurface write it: its two upper bounds, then the X,
    ''' Y and Z of each node, row by row.
    ''' </summary>
    Private Function LireTrame(ByVal FF As Integer) As Coordonnées(,)
        Dim i As Integer, j As Integer, N As Integer, M As Integer
        Dim x As Double, y As Double, Z As Double
        Input(FF, N) : Input(FF, M)
        ' Declaring with bounds N and M gives indices 0 to N and 0 to M, matching the upper bounds
        ' that UBound wrote.
        Dim Trame(N, M) As Coordonnées
        For i = 0 To N
            For j = 0 To M
                Input(FF, x) : Input(FF, y) : Input(FF, Z)
                Trame(i, j) = New Coordonnées(x, y, Z)
            Next
        Next
        Return Trame
    End Function
    ''' <summary>
    ''' Each generator is written as its runtime type name followed by its own fields; the count
    ''' covers every generator, including any whose type matches no case and so gets a name with no
    ''' data.
    ''' </summary>
    Private Sub EcrireSurface(ByVal FF As Integer, ByVal Surf As Surface)
        Dim Classe As Object
        Dim i As Integer, j As Integer
        Write(FF, Surf.Génératrices.Count)
        For Each Classe In Surf.Génératrices
            ' For a nested type, GetType.ToString gives the namespace, the containing module, a
            ' plus sign and the type name, which is the form of these tags; renaming any of them
            ' changes the tags and stops LireSurface from recognising files written before.
            Write(FF, Classe.GetType.ToString)
            Select Case Classe.GetType.ToString
                ' With Option Strict Off, Classe is passed late-bound, and the overload of each
                ' writer is resolved at run time.
                Case "Vallevo.ModuleGéométrie+Droite" : EcrireDroite(FF, Classe)
                Case "Vallevo.ModuleGéométrie+Cercle" : EcrireCercle(FF, Classe)
                Case "Vallevo.ModuleGéométrie+Bézier" : EcrireBézier(FF, Classe)
                Case "Vallevo.ModuleGéométrie+CourbeLT" : EcrireCourbeLT(FF, Classe)
            End Select
        Next Classe
        ' The grid uses the same layout as in EcrireCarreau and is read back by LireTrame.
        Write(FF, UBound(Surf.Trame, 1))
        Write(FF, UBound(Surf.Trame, 2))
        For i = 0 To UBound(Surf.Trame, 1)
            For j = 0 To UBound(Surf.Trame, 2)
                Write(FF, Surf.Trame(i, j).X)
                Write(FF, Surf.Trame(i, j).Y)
                Write(FF, Surf.Trame(i, j).Z)
            Next
        Next
        Write(FF, Surf.CouleurContours.ToArgb)
        Write(FF, Surf.CouleurIsos.ToArgb)
        EcrireStyle(FF, Surf.StyleContours)
        EcrireStyle(FF, Surf.StyleIsos)
        Write(FF, Surf.Largeur)
        Write(FF, Surf.Visible)
    End Sub
    ''' <summary>
    ''' Mirrors EcrireSurface. A generator tag without data after it is dropped.
    ''' </summary>
    Private Function LireSurface(ByVal FF As Integer) As Surface
        ' Starts as an empty string so Input has a string variable to fill for each tag.
        Dim Classe As String = ""
        Dim i As Integer, N As Integer, Couleur As Integer
        Dim Géné As New Collection
        Input(FF, N)
        For i = 1 To N
            Input(FF, Classe)
            Select Case Classe
                Case "Vallevo.ModuleGéométrie+Droite" : Géné.Add(LireDroite(FF))
                Case "Vallevo.ModuleGéométrie+Cercle" : Géné.Add(LireCercle(FF))
                Case "Vallevo.ModuleGéométrie+Bézier" : Géné.Add(LireBézier(FF))
                Case "Vallevo.ModuleGéométrie+CourbeLT" : Géné.Add(LireCourbeLT(FF))
            End Select
        Next i
        ' All generators must be read before the Surface is built, because they come before the
        ' Trame in the file.
        Dim Surf As New Surface(Géné)
        Surf.Trame = LireTrame(FF)
        Input(FF, Couleur) : Surf.CouleurContours = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then Surf.CouleurContours = Color.Black
        Input(FF, Couleur) : Surf.CouleurIsos = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then Surf.CouleurIsos = Color.Black
        Surf.StyleContours = StyleContinu : LireStyle(FF, Surf.StyleContours)
        Surf.StyleIsos = StyleContinu : LireStyle(FF, Surf.StyleIsos)
        Input(FF, Surf.Largeur)
        Input(FF, Surf.Visible)
        Return Surf
    End Function
    ''' <summary>
    ''' Writes the matrix through EcrireMatrice, then the offset's X, Y, Z, the colour, the style
    ''' and visibility; LirePlan reads the same sequence.
    ''' </summary>
    Private Sub EcrirePlan(ByVal FF As Integer, ByVal Pln As Plan)
        EcrireMatrice(FF, Pln.Matrice)
        Write(FF, Pln.Décalage.X)
        Write(FF, Pln.Décalage.Y)
        Write(FF, Pln.Décalage.Z)

        Write(FF, Pln.Couleur.ToArgb)
        EcrireStyle(FF, Pln.Style)
        Write(FF, Pln.Visible)
    End Sub
    Private Function LirePlan(ByVal FF As Integer) As Plan
        Dim Couleur As Integer
        ' Assigning a new Plan first gives the reads below an instance to fill.
        LirePlan = New Plan
        LireMatrice(FF, LirePlan.Matrice)
        Input(FF, LirePlan.Décalage.X) : Input(FF, LirePlan.Décalage.Y) : Input(FF, LirePlan.Décalage.Z)
        Input(FF, Couleur) : LirePlan.Couleur = Color.FromArgb(Couleur)
        If Couleur = -16777216 Then LirePlan.Couleur = Color.Black
        LireStyle(FF, LirePlan.Style)
        Input(FF, LirePlan.Visible)
    End Function
    ''' <summary>
    ''' Writes a dimension as its type, four points, two lines and a circle through the shared
    ''' writers, then text, value, format, colour, visibility, tag, arrow size and font.
    ''' </summary>
    Private Sub EcrireCote(ByVal FF As Integer, ByVal Cte As Cote)
        Write(FF, Cte.Type)
        EcrirePoint(FF, Cte.PointA)
        EcrirePoint(FF, Cte.PointB)
        EcrirePoint(FF, Cte.PointCote)
        EcrirePoint(FF, Cte.PointTexte)
        EcrireDroite(FF, Cte.DroiteA)
        EcrireDroite(FF, Cte.DroiteB)
        EcrireCercle(FF, Cte.Cercle)
        ' A Nothing string is written as an empty quoted string, so the field is still present and
        ' later fields keep their positions; Format and Tag below are handled the same way.
        If Cte.Text Is Nothing Then Write(FF, "") Else Write(FF, Cte.Text)
        Write(FF, Cte.Valeur)
        If Cte.Format Is Nothing Then Write(FF, "") Else Write(FF, Cte.Format)
        Write(FF, Cte.Couleur.ToArgb)
        Write(FF, Cte.Visible)
        If Cte.Tag Is Nothing Then Write(FF, "") Else Write(FF, Cte.Tag)
        Write(FF, Cte.TailleDesFlèches)
        EcrirePolice(FF, Cte.Police)
    End Sub

#End Region

End Class
