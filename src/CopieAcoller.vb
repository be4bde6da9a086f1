Option Strict Off
Option Explicit On

''' <summary>
''' Les éléments géométriques copiés, mis dans le presse-papiers sous le nom "CopieAcoller"
''' pour être collés dans un autre projet.
''' </summary>
<Serializable()> Public Class CopieAcoller
    Public Créateur As String 'Le nom (Racine) du projet qui a copié.
    Private Eléments As New Collection

    Public Sub New()
        If Not Fmère Is Nothing Then Créateur = Fmère.Racine
    End Sub

    'Chaque affectation ajoute un élément à la copie.
    Public WriteOnly Property Sélectionné() As Object
        Set(ByVal Value As Object)
            Eléments.Add(Value)
        End Set
    End Property

    Public ReadOnly Property Taille() As Integer
        Get
            Return Eléments.Count
        End Get
    End Property

    'Les éléments sont numérotés de 1 à Taille.
    Default Public ReadOnly Property Item(ByVal i As Integer) As Object
        Get
            Return Eléments.Item(i)
        End Get
    End Property
End Class
