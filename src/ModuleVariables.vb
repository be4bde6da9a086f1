Option Strict Off
Option Explicit On

Module ModuleVariables

    'Etat d'édition partagé par la planche 2D et l'espace 3D.
    Public IdEdit As Integer 'Numéro, à partir de 1, du point (Réseau, Lieu) ou de l'intervalle (Tangentes) édité dans une courbe.
    Public TypEdit As Integer 'Poignée éditée d'une courbe MiCô : 0 = tangente de départ, 1 = tangente d'arrivée, 2 = point du lieu.

    ''' <summary>
    ''' Sets IdEdit to the number, from 1, of the control point of B (its Réseau) nearest the last
    ''' click, ModuleGlobal.Pclick, as seen in the clicked view (ModuleGéométrie.MatriceVisée).
    ''' </summary>
    Public Sub RepèreDansBézier(ByVal B As Bézier)
        Dim Clic As Coordonnées = Visée(Pclick)
        Dim Mini As Double = Double.MaxValue
        Dim D As Double
        For I As Integer = 1 To B.Réseau.Count
            D = DistPP(Clic, Visée(B.Réseau(I)))
            If D < Mini Then Mini = D : IdEdit = I
        Next
    End Sub

    ''' <summary>
    ''' Sets IdEdit and TypEdit to the handle of C nearest the last click, ModuleGlobal.Pclick, as
    ''' seen in the clicked view: a point Lieu(i) (TypEdit 2, IdEdit i), the start tangent handle
    ''' Lieu(i) + Tangentes0(i)/2 (TypEdit 0) or the end tangent handle Lieu(i+1) − Tangentes1(i)/2
    ''' (TypEdit 1), where IdEdit i is the interval. These handles are where the drag of "Editer
    ''' Courbe LT Down" puts the pointer (T0 = 2·(pointer − Lieu(i)), T1 = −2·(pointer − Lieu(i+1))).
    ''' The points are tried first, so a handle lying on its point leaves the point picked.
    ''' </summary>
    Public Sub RepèreDansCourbeLt(ByVal C As CourbeLT)
        Dim Clic As Coordonnées = Visée(Pclick)
        Dim Mini As Double = Double.MaxValue
        Dim D As Double
        Dim P, T As Coordonnées
        For I As Integer = 1 To C.Lieu.Count
            D = DistPP(Clic, Visée(C.Lieu(I)))
            If D < Mini Then Mini = D : IdEdit = I : TypEdit = 2
        Next
        For I As Integer = 1 To C.Tangentes0.Count
            If I > C.Lieu.Count Then Exit For
            P = C.Lieu(I)
            T = C.Tangentes0(I)
            D = DistPP(Clic, Visée(New Coordonnées(P.X + T.X / 2, P.Y + T.Y / 2, P.Z + T.Z / 2)))
            If D < Mini Then Mini = D : IdEdit = I : TypEdit = 0
        Next
        For I As Integer = 1 To C.Tangentes1.Count
            If I + 1 > C.Lieu.Count Then Exit For
            P = C.Lieu(I + 1)
            T = C.Tangentes1(I)
            D = DistPP(Clic, Visée(New Coordonnées(P.X - T.X / 2, P.Y - T.Y / 2, P.Z - T.Z / 2)))
            If D < Mini Then Mini = D : IdEdit = I : TypEdit = 1
        Next
    End Sub

    ''' <summary>
    ''' Stores an edited copy (Droite1, Cercle1, CourbeLT1, Bézier1... are structures: an edit
    ''' changes only the copy) back at its place Iédit in Géométrie, for the sheet and the 3D window
    ''' alike, each with its own Iédit; an element of another kind there is left alone.
    ''' </summary>
    Public Sub RangerEdité(ByVal Edité As Object, ByVal Iédit As Integer)
        If Iédit > 0 And Iédit <= Géométrie.Count Then
            If Géométrie(Iédit).GetType Is Edité.GetType Then
                Géométrie.Remove(Iédit)
                If Iédit > Géométrie.Count Then Géométrie.Add(Edité) Else Géométrie.Add(Edité, , Iédit)
                PetitPoucet()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The part of the element N° Iédit, the one being edited, that Repère finds near the click Où
    ''' among Parties ("Origine Extrémité Droite", "Centre Cercle"): its name, or "Rien" off the
    ''' element. Où is left as it is.
    ''' </summary>
    Public Function PartieÉditée(ByVal Parties As String, ByVal Où As Coordonnées, ByVal Près As Double, ByVal Iédit As Integer) As String
        Dim Seule As New Collection
        Seule.Add(Iédit)
        Repère(Parties, Où, Près, Nothing, Seule)
        Return Parties
    End Function

    ''' <summary>
    ''' Sets Bout to the end nearer to P of the element N° Rep of Géométrie, of the kind Genre that
    ''' Repère named: a line's origin or end, an arc's start or end, the first or last point of a
    ''' curve's locus (those of its net for a Bézier curve). False, Bout unset, for any other kind.
    ''' </summary>
    Public Function ExtrémitéProche(ByVal Genre As String, ByVal Rep As Integer, ByVal P As Coordonnées, ByRef Bout As Coordonnées) As Boolean
        Dim Origine, Extrémité As Coordonnées
        Select Case Genre
            Case "Droite"
                Dim Drt As Droite = CType(Géométrie(Rep), Droite)
                Origine = Drt.Origine.Coor
                Extrémité = Drt.Extrémité.Coor
            Case "Cercle"
                Dim Crcl As Cercle = CType(Géométrie(Rep), Cercle)
                Origine = Crcl.PointAlpha(Crcl.Alpha0)
                Extrémité = Crcl.PointAlpha(Crcl.Alpha1)
            Case "Courbe de Bézier", "Courbe JaltaRio"
                Dim Lieu As Collection = Géométrie(Rep).Lieu
                Origine = Lieu(1)
                Extrémité = Lieu(Lieu.Count)
            Case Else
                Return False
        End Select
        If DistPP(Origine, P) <= DistPP(Extrémité, P) Then Bout = Origine Else Bout = Extrémité
        Return True
    End Function

    ''' <summary>
    ''' Shows the states that a window's Select handler set on its own menu items (Propre) on the
    ''' menu that raised the event (Affiché): under Mono, the merged menu bar of the main window holds
    ''' copies of them, and Enabled, Checked, Visible and Text are copied onto these, submenus included.
    ''' </summary>
    Public Sub MontrerMenu(ByVal Affiché As MenuItem, ByVal Propre As MenuItem)
        If Affiché Is Propre Then Exit Sub
        For I As Integer = 0 To Propre.MenuItems.Count - 1
            Dim A As MenuItem = Affiché.MenuItems(I), P As MenuItem = Propre.MenuItems(I)
            A.Enabled = P.Enabled : A.Checked = P.Checked : A.Visible = P.Visible : A.Text = P.Text
            MontrerMenu(A, P)
        Next
    End Sub

End Module
