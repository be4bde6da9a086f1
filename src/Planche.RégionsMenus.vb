Partial Public Class Planche
    Inherits System.Windows.Forms.Form

#Region " Windows-Form" ' Ce code est requis par le Concepteur Windows Form

#Region " Menu contextuel point "
    ' Menu contextuel pour les points
#End Region 'Menu contextuel point

#Region " Menus principaux "

#Region " Menu Affichage "
#End Region 'Menu Affichage

#Region " Menu Trait "
#End Region 'Menu Trait

#Region " Menu Planche "
#End Region 'Menu Planche

#Region " Menu Déplacement "
#End Region 'Menu Déplacement

#Region " Menu Modifier "

#End Region 'Menu Modifier

#End Region 'Menus principaux

#End Region
End Class
