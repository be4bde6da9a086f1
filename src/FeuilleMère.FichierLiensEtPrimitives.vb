' Saves and restores element links and basic geometry for the form through the VB file-number
' Write and Input routines. EcrireLien writes a count, then one record for each point, line,
' circle, Bézier or CourbeLT in Géométrie whose Lien is positive: its type name, index and link.
' LireLien reads one such record back onto the element already at that index. The Ecrire and Lire
' pairs for points, lines and circles must handle fields in the same order, so both sides of a
' pair change together. LireMiCôPlan3 rebuilds Géométrie and Symboles from the older format and
' passes strokes through ConvertisseurTrait.
Option Strict Off
Option Explicit On
Partial Public Class FeuilleMère
    Inherits System.Windows.Forms.Form


    Private Sub EcrireLien(ByVal FF As Integer)

        Dim J, NbreDesLiens As Integer
        ' Its own scratch: the shared Point1, Droite1... may hold the element being edited.
        Dim Point1 As Point3D, Droite1 As Droite, Cercle1 As Cercle, Bézier1 As Bézier, CourbeLT1 As CourbeLT

        ' The count is taken first because it must come before the records in the file. Element
        ' types outside these five are never counted or written.
        NbreDesLiens = 0
        For J = 1 To Géométrie.Count
            Select Case Géométrie.Item(J).GetType.ToString
                Case "Vallevo.ModuleGéométrie+Point3D"
                    Point1 = Géométrie.Item(J)
                    If Point1.Lien > 0 Then NbreDesLiens = NbreDesLiens + 1
                    Point1 = Nothing
                Case "Vallevo.ModuleGéométrie+Droite"
                    Droite1 = Géométrie.Item(J)
                    If Droite1.Lien > 0 Then NbreDesLiens = NbreDesLiens + 1
                    Droite1 = Nothing
                Case "Vallevo.ModuleGéométrie+Cercle"
                    Cercle1 = Géométrie.Item(J)
                    If Cercle1.Lien > 0 Then NbreDesLiens = NbreDesLiens + 1
                    Cercle1 = Nothing
                Case "Vallevo.ModuleGéométrie+Bézier"
                    Bézier1 = Géométrie.Item(J)
                    If Bézier1.Lien > 0 Then NbreDesLiens = NbreDesLiens + 1
                    Bézier1 = Nothing
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    CourbeLT1 = Géométrie.Item(J)
                    If CourbeLT1.Lien > 0 Then NbreDesLiens = NbreDesLiens + 1
                    CourbeLT1 = Nothing
            End Select
        Next J
        ' Example: three elements with Lien 0, 4 and 2 give a count of 2. The records for the
        ' second and third elements follow, each as the full type name, its 1-based index J and
        ' its Lien.
        Write(FF, NbreDesLiens)

        ' This pass must use the same Lien > 0 test as the first, or the count just written will
        ' not match the records that follow.
        For J = 1 To Géométrie.Count
            Select Case Géométrie.Item(J).GetType.ToString
                Case "Vallevo.ModuleGéométrie+Point3D"
                    Point1 = Géométrie.Item(J)
                    If Point1.Lien > 0 Then
                        Write(FF, Géométrie.Item(J).GetType.ToString)
                        Write(FF, J)
                        Write(FF, Point1.Lien)
                    End If
                    Point1 = Nothing
                Case "Vallevo.ModuleGéométrie+Droite"
                    Droite1 = Géométrie.Item(J)
                    If Droite1.Lien > 0 Then
                        Write(FF, Géométrie.Item(J).GetType.ToString)
                        Write(FF, J)
                        Write(FF, Droite1.Lien)
                    End If
                    Droite1 = Nothing
                Case "Vallevo.ModuleGéométrie+Cercle"
                    Cercle1 = Géométrie.Item(J)
                    If Cercle1.Lien > 0 Then
                        Write(FF, Géométrie.Item(J).GetType.ToString)
                        Write(FF, J)
                        Write(FF, Cercle1.Lien)
                    End If
                    Cercle1 = Nothing
                Case "Vallevo.ModuleGéométrie+Bézier"
                    Bézier1 = Géométrie.Item(J)
                    If Bézier1.Lien > 0 Then
                        Write(FF, Géométrie.Item(J).GetType.ToString)
                        Write(FF, J)
                        Write(FF, Bézier1.Lien)
                    End If
                    Bézier1 = Nothing
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    CourbeLT1 = Géométrie.Item(J)
                    If CourbeLT1.Lien > 0 Then
                        Write(FF, Géométrie.Item(J).GetType.ToString)
                        Write(FF, J)
                        Write(FF, CourbeLT1.Lien)
                    End If
                    CourbeLT1 = Nothing
            End Select
        Next J

    End Sub


    ''' <summary>
    ''' Reads a single record as written by EcrireLien's second loop and sets that link on the
    ''' element already at IndJ. Géométrie must therefore hold the same elements, in the same order,
    ''' as when the file was written. It uses the form's shared Point1, Droite1 and so on, and
    ''' leaves each one Nothing. An unknown type name still consumes the record but changes nothing.
    ''' </summary>
    Private Sub LireLien(ByVal FF As Integer)

        Dim TypeJ As String
        Dim IndJ, IndLien As Integer

        Input(FF, TypeJ)
        Input(FF, IndJ)
        Input(FF, IndLien)

        Select Case TypeJ
            Case "Vallevo.ModuleGéométrie+Point3D"
                Point1 = Géométrie.Item(IndJ)
                Point1.Lien = IndLien
                ' The item is removed and the variable put back at the same place, so the
                ' collection ends up holding the value whose Lien was just set. Add with IndJ as
                ' its before-argument inserts ahead of the old next item. When IndJ was the last
                ' index, e.g. 5 of 5, the count drops to 4 and the item is appended instead.
                Géométrie.Remove(IndJ)
                If IndJ > Géométrie.Count Then
                    Géométrie.Add(Point1)
                Else
                    Géométrie.Add(Point1, , IndJ)
                End If
                Point1 = Nothing
            Case "Vallevo.ModuleGéométrie+Droite"
                Droite1 = Géométrie.Item(IndJ)
                Droite1.Lien = IndLien
                Géométrie.Remove(IndJ)
                If IndJ > Géométrie.Count Then
                    Géométrie.Add(Droite1)
                Else
                    Géométrie.Add(Droite1, , IndJ)
                End If
                Droite1 = Nothing
            Case "Vallevo.ModuleGéométrie+Cercle"
                Cercle1 = Géométrie.Item(IndJ)
                Cercle1.Lien = IndLien
                Géométrie.Remove(IndJ)
                If IndJ > Géométrie.Count Then
                    Géométrie.Add(Cercle1)
                Else
                    Géométrie.Add(Cercle1, , IndJ)
                End If
                Cercle1 = Nothing
            Case "Vallevo.ModuleGéométrie+Bézier"
                Bézier1 = Géométrie.Item(IndJ)
                Bézier1.Lien = IndLien
                Géométrie.Remove(IndJ)
                If IndJ > Géométrie.Count Then
                    Géométrie.Add(Bézier1)
                Else
                    Géométrie.Add(Bézier1, , IndJ)
                End If
                Bézier1 = Nothing
            Case "Vallevo.ModuleGéométrie+CourbeLT"
                CourbeLT1 = Géométrie.Item(IndJ)
                CourbeLT1.Lien = IndLien
                Géométrie.Remove(IndJ)
                If IndJ > Géométrie.Count Then
                    Géométrie.Add(CourbeLT1)
                Else
                    Géométrie.Add(CourbeLT1, , IndJ)
                End If
                CourbeLT1 = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Brings a late-bound line, circle or curve to the current stroke widths and styles. With no
    ''' style, a width above 1 becomes EpaisseurTraitFort and any other width EpaisseurTraitFin.
    ''' With a style array, its upper bound picks the result: 3 (four entries) gives StyleMixte with
    ''' the thin width, and 1 (two entries) gives StylePointillé with the medium width. Any other
    ''' bound leaves style and width as read.
    ''' </summary>
    Private Sub ConvertisseurTrait(ByRef Entité As Object)

        If Entité.Style Is Nothing Then
            If Entité.Largeur > 1 Then
                Entité.Largeur = EpaisseurTraitFort
            Else
                Entité.Largeur = EpaisseurTraitFin
            End If
        Else
            If UBound(Entité.Style) = 3 Then ' StyleMixte
                Entité.Style = StyleMixte
                Entité.Largeur = EpaisseurTraitFin
            ElseIf UBound(Entité.Style) = 1 Then ' StylePointillé
                Entité.Style = StylePointillé
                Entité.Largeur = EpaisseurTraitMoyen
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads a micoplan3.1 file, an older format that no code here writes. After its header it
    ''' holds only the geometry stream of the current format: a count, then for each element its
    ''' full type name and its fields in the order of the Lire routines. No space, options, windows
    ''' or links follow. Lines, circles and curves get the current styles and widths through
    ''' ConvertisseurTrait.
    ''' </summary>
    Private Sub LireMiCôPlan3(ByVal FF As Integer)

        Dim N, Nombre As Integer
        Dim T As String = ""
        Dim Elément As Object

        Input(FF, Nombre)
        ' Géométrie and Symboles are replaced rather than cleared, so whatever was loaded before
        ' is dropped.
        Géométrie = New Collection
        Symboles = New Collection
        For N = 1 To Nombre
            Input(FF, T)
            Elément = Nothing
            Select Case T
                Case "Vallevo.ModuleGéométrie+Point3D" : Elément = LirePoint(FF)
                Case "Vallevo.ModuleGéométrie+Droite" : Elément = LireDroite(FF) : ConvertisseurTrait(Elément)
                Case "Vallevo.ModuleGéométrie+Cercle" : Elément = LireCercle(FF) : ConvertisseurTrait(Elément)
                Case "Vallevo.ModuleGéométrie+Bézier" : Elément = LireBézier(FF) : ConvertisseurTrait(Elément)
                Case "Vallevo.ModuleGéométrie+CourbeLT" : Elément = LireCourbeLT(FF) : ConvertisseurTrait(Elément)
                Case "Vallevo.ModuleGéométrie+SurfaceBézier" : Elément = LireCarreau(FF)
                Case "Vallevo.ModuleGéométrie+Surface" : Elément = LireSurface(FF)
                Case "Vallevo.ModuleGéométrie+Plan" : Elément = LirePlan(FF)
                Case "Vallevo.ModuleGéométrie+Cote" : Elément = LireCote(FF)
                Case "Vallevo.ModuleGéométrie+Texte" : Elément = LireTexte(FF)
                Case "Vallevo.ModuleGéométrie+Zone" : Elément = LireZone(FF)
                ' A symbol goes into Symboles here and, through the Add after the Select, also
                ' into Géométrie.
                Case "Vallevo.ModuleGéométrie+Symbole" : Elément = LireSymbole(FF) : Symboles.Add(Elément)
            End Select
            ' As in Lecture, an unknown tag reads nothing and adds nothing.
            If Elément IsNot Nothing Then Géométrie.Add(Elément)
        Next

        ' Traçabilité starts empty, and PetitPoucet is called only after the whole geometry has
        ' been read.
        Traçabilité = New Collection
        PetitPoucet()

    End Sub


    ''' <summary>
    ''' Writes X, Y and Z, then the ARGB colour, the style and the visibility, the order in which
    ''' LirePoint reads them.
    ''' </summary>
    Private Sub EcrirePoint(ByVal FF As Integer, ByVal Pt As ModuleGéométrie.Point3D)

        Write(FF, Pt.Coor.X)
        Write(FF, Pt.Coor.Y)
        Write(FF, Pt.Coor.Z)
        Write(FF, Pt.Couleur.ToArgb)
        EcrireStyle(FF, Pt.Style)
        Write(FF, Pt.Visible)

    End Sub

    Private Function LirePoint(ByVal FF As Integer) As ModuleGéométrie.Point3D

        Dim C As Integer
        Dim Pt As New ModuleGéométrie.Point3D(0, 0, 0)

        Input(FF, Pt.X)
        Input(FF, Pt.Y)
        Input(FF, Pt.Z)
        Input(FF, C)
        Pt.Couleur = Color.FromArgb(C)
        ' FromArgb does not return the named Color.Black, and Color equality also compares names.
        ' Opaque black is therefore swapped for Color.Black, so comparisons with Color.Black still
        ' hold after loading. LireDroite and LireCercle repeat this step.
        If C = -16777216 Then Pt.Couleur = Color.Black
        LireStyle(FF, Pt.Style)
        Input(FF, Pt.Visible)

        LirePoint = Pt

    End Function

    Private Sub EcrireDroite(ByVal FF As Integer, ByVal Drt As ModuleGéométrie.Droite)

        ' LireDroite reads fields in this order. Unlike circles, the style comes before width and
        ' visibility.
        Write(FF, Drt.Pt0.X)
        Write(FF, Drt.Pt0.Y)
        Write(FF, Drt.Pt0.Z)
        Write(FF, Drt.Pt1.X)
        Write(FF, Drt.Pt1.Y)
        Write(FF, Drt.Pt1.Z)
        Write(FF, Drt.u0)
        Write(FF, Drt.u1)
        Write(FF, Drt.Couleur.ToArgb)
        EcrireStyle(FF, Drt.Style)
        Write(FF, Drt.Largeur)
        Write(FF, Drt.Visible)

    End Sub

    Private Function LireDroite(ByVal FF As Integer) As ModuleGéométrie.Droite

        Dim C As Integer
        Dim Drt As New ModuleGéométrie.Droite

        Input(FF, Drt.Pt0.X)
        Input(FF, Drt.Pt0.Y)
        Input(FF, Drt.Pt0.Z)
        Input(FF, Drt.Pt1.X)
        Input(FF, Drt.Pt1.Y)
        Input(FF, Drt.Pt1.Z)
        Input(FF, Drt.u0)
        Input(FF, Drt.u1)
        Input(FF, C)
        Drt.Couleur = Color.FromArgb(C)
        If C = -16777216 Then Drt.Couleur = Color.Black
        ' StyleContinu is the style that LireStyle starts from here; LirePoint and LireCercle set
        ' no such starting value.
        Drt.Style = StyleContinu
        LireStyle(FF, Drt.Style)
        Input(FF, Drt.Largeur)
        Input(FF, Drt.Visible)

        LireDroite = Drt

    End Function

    Private Sub EcrireCercle(ByVal FF As Integer, ByVal Crc As ModuleGéométrie.Cercle)

        Dim I As Integer

        ' A circle with no point collection is written with a count of 0, and LireCercle then
        ' leaves Points as Nothing. An empty collection also comes back as Nothing.
        If Crc.Points Is Nothing Then
            Write(FF, 0)
        Else
            Write(FF, Crc.Points.Count)
            For I = 1 To Crc.Points.Count
                Write(FF, Crc.Points.Item(I).X)
                Write(FF, Crc.Points.Item(I).Y)
                Write(FF, Crc.Points.Item(I).Z)
            Next I
        End If
        Write(FF, Crc.Rayon)
        Write(FF, Crc.Alpha0)
        Write(FF, Crc.Alpha1)
        EcrireMatrice(FF, Crc.Matrice)
        Write(FF, Crc.Vecteur.X)
        Write(FF, Crc.Vecteur.Y)
        Write(FF, Crc.Vecteur.Z)
        Write(FF, Crc.Visible)
        ' From here the order is visibility, colour, width, style, which differs from lines;
        ' LireCercle follows the same order.
        Write(FF, Crc.Couleur.ToArgb)
        Write(FF, Crc.Largeur)
        EcrireStyle(FF, Crc.Style)

    End Sub

    Private Function LireCercle(ByVal FF As Integer) As ModuleGéométrie.Cercle

        Dim I, Nbre, C As Integer
        Dim X, Y, Z As Double
        Dim Crc As New ModuleGéométrie.Cercle(0, 2 * Math.PI)

        Input(FF, Nbre)
        If Nbre > 0 Then
            Crc.Points = New Collection
            For I = 1 To Nbre
                Input(FF, X)
                Input(FF, Y)
                Input(FF, Z)
                Crc.Points.Add(New ModuleGéométrie.Coordonnées(X, Y, Z))
            Next I
        End If
        Input(FF, Crc.Rayon)
        Input(FF, Crc.Alpha0)
        Input(FF, Crc.Alpha1)
        LireMatrice(FF, Crc.Matrice)
        Input(FF, Crc.Vecteur.X)
        Input(FF, Crc.Vecteur.Y)
        Input(FF, Crc.Vecteur.Z)
        Input(FF, Crc.Visible)
        Input(FF, C)
        Crc.Couleur = Color.FromArgb(C)
        If C = -16777216 Then Crc.Couleur = Color.Black
        Input(FF, Crc.Largeur)
        LireStyle(FF, Crc.Style)

        LireCercle = Crc

    End Function


End Class
