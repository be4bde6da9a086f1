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

End Module
