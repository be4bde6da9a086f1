Option Explicit On
Option Strict Off

''' <summary>
''' Chains displacements. The caller fills ListBox1 with the names of Déplacements in their order,
''' so line k (from 0) is Déplacements(k + 1). The user ticks them in the order they are to be
''' applied; Valider composes them into one Déplacement, adds it to Déplacements and makes it the
''' current one (Déplacement1). Annuler changes nothing.
''' </summary>
Public Class SuiteDéplacements

    ''' <summary>
    ''' Lines of ListBox1 in the order they were ticked.
    ''' </summary>
    Private Ordre As New Collection

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim I As Integer
        Dim Présent As Boolean
        ' A line unticked leaves the sequence; a line newly ticked goes to its end.
        For I = Ordre.Count To 1 Step -1
            If Not ListBox1.SelectedIndices.Contains(Ordre(I)) Then Ordre.Remove(I)
        Next
        For Each Ligne As Integer In ListBox1.SelectedIndices
            Présent = False
            For Each J As Integer In Ordre
                If J = Ligne Then Présent = True
            Next
            If Not Présent Then Ordre.Add(Ligne)
        Next
        LabelSuite.Text = NomSuite()
    End Sub

    Private Function NomSuite() As String
        Dim Nom As String = ""
        For Each Ligne As Integer In Ordre
            If Nom <> "" Then Nom &= " puis "
            Nom &= ListBox1.Items(Ligne)
        Next
        Return Nom
    End Function

    Private Sub BoutonValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonValider.Click
        Dim Suite As Déplacement
        Dim Dep As Déplacement
        Dim V As Coordonnées
        Dim I As Integer

        If Ordre.Count = 0 Then Exit Sub
        ' The sequence starts as the identity. With the row-vector convention P' = P·M + V,
        ' applying Dep after it gives M·Dep.Matrice and V·Dep.Matrice + Dep.Vecteur.
        ReDim Suite.Matrice(2, 2)
        For I = 0 To 2
            Suite.Matrice(I, I) = 1
        Next
        Suite.Vecteur = New Vecteur
        For Each Ligne As Integer In Ordre
            Dep = Déplacements(Ligne + 1)
            ' A new array each time, so the product never writes into one of its operands.
            Dim M(,) As Double = Nothing
            ProdMat(M, Suite.Matrice, Dep.Matrice)
            V = Déplace(New Coordonnées(Suite.Vecteur.X, Suite.Vecteur.Y, Suite.Vecteur.Z), Dep.Matrice, Dep.Vecteur)
            Suite.Matrice = M
            Suite.Vecteur = New Vecteur(V.X, V.Y, V.Z)
        Next
        Suite.Nom = "Suite : " & NomSuite()
        Suite.Typ = "Suite"
        Déplacements.Add(Suite)
        Déplacement1 = Suite
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
