Option Strict Off
Option Explicit On 

Imports System
Imports System.Drawing
Imports vb = Microsoft.VisualBasic
Imports ModuleGéométrie
Imports N = System.Math
Imports System.Reflection

Module ModuleGlobal
    'Nécessaire pour pouvoir calculer Pi en radians sans utiliser 4.Atan(1#):
    Public Const Pi As Double = 3.1415926535897931 'Egale à 4.Atan(1).

    Public FichiersRécents As New Collection 'Liste des 4 derniers fichiers ouverts.

    Public OptionChargementInitialAutomatique As Boolean = False 'True si l'utilisateur choisit la réouverture automatique du dernier fichier fermé en quittant.

    ''' <summary>
    ''' SaveSetting uses this name as the application key, so renaming the assembly moves where the
    ''' settings are stored.
    ''' </summary>
    Public Appli As String = Assembly.GetExecutingAssembly.GetName.Name 'Le nom de l'appli: = Vallevo ou Vallevo2 ou Vallevo3...
    Public ChmPath As String = My.Application.Info.DirectoryPath 'Cette fonction prendra la valeur du chemin de l'exécutable (là où sont copiés tous les fichiers par le pakage d'installation) et non pas le dossier Mes Documents\Mes Plans, comme on pourrait le croire.
    Public MesDocuments As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) 'Pointeur sur le dossier Mes Documents.
    Public MesPlans As String = MesDocuments & "\Mes Plans" 'Pointeur sur le dossier Mes Documents\Mes Plans.
    ''' <summary>
    ''' The path is built from the assembly's company and product attributes.
    ''' </summary>
    Public ProgFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\" & My.Application.Info.CompanyName & "\" & My.Application.Info.ProductName 'Pointeur sur le dossier Program Files\Société\Produit\
    Public Point1, Point2, Point3 As Point3D 'Points numérisés.
    Public Droite1 As Droite 'Droite numérisée.
    Public Cercle1 As Cercle 'Cercle temporaire numérisé.
    Public Bézier1 As Bézier 'Bézier numérisée.
    Public SurfaceBézier1 As SurfaceBézier 'Surface réglée numérisée
    Public Surface1 As Surface 'Surface numérisée.
    Public CourbeLT1 As CourbeLT 'Courbe numérisée.
    Public Plan1 As Plan 'Plan numérisé.
    Public Cote1 As Cote 'Cote numérisée.
    Public Texte1 As Texte 'Texte numérisé.
    Public Elément1, Elément2 'Pour l'instant juste 2 éléments.
    Public Zone1 As Zone 'Zone Nouvellement numérisée.
    Public Symbole1 As Symbole 'Symbole Nouvellement Numérisé.
    Public FigureCourante As Long 'Pour stocker la figure cliquée après avoir fait: Nouveau>Déplacement.
    Public DClick As Droite, Pclick As Coordonnées 'Pclick est la coordonnée cliquée, DClick est la droite capturée par PréciRep.
    Public LigneClick, ColonneClick As Integer 'Position du curseur d'un dialogue pour placer un texte.
    Public IZoneCliquée As Integer 'L'indice de la zone cliquée>0 dans Géométrie.
    Public ISymboleCliqué As Integer 'Idem pour le symbole dans la collection Géométrie.
    Public Rayon1 As Double, Angle1 As Double = 2 * Pi 'Coordonnées polaires du point cliqué par rapport au dernier point validé (point-copie en cours).
    Public PointCopié As Coordonnées 'Coordonnées cartésiennes du point copié.
    Public Focal As Point3D 'Pour accumuler les foyers dans Fmère.ConicBtn.
    Public EntitésSélectionnées As New Collection 'Collection des entités cliquées. On ne la distingue pas de Figure car elle nous sert pour tout: Sélection et autres modes de dessin, ou pour stocker une figure en création.
    Public Mode As String 'Pour tenir compte au démarrage du précédent mode de dessin qui est sauvegardé dans la base de registres.
    Public ValidX As Boolean = False, ValidY As Boolean = False, ValidZ As Boolean = False 'Pour savoir s'il faut valider x,y et z ou tous les trois.
    Public InfoBulle As Boolean = False, TracerIsoU As Boolean = True, TracerIsoV As Boolean = True, TracerContour As Boolean = True, VoirEffacés As Boolean = False, Voir3D As Boolean = False, Copie As Boolean = True, Majuscule As Boolean = False 'Booléens définissant divers modes de dessin ou d'écriture.
    Public AngleHachures As Double = PI / 4 'Angle par défaut des hachures.
    Public EcartementHachures As Short = 2 'Et leur espacement. Pour les hachures (10=1cm).
    Public Allu As Boolean = False 'On alterne cette valeur à chaque impression d'une zone.
    Public Contour As New Collection 'La collection des points successifs décrivant l'intérieur d'un carreau de surface réglée.
    Public Surf As Double 'La surface en unités² d'une zone de surface réglée.

    ''' <summary>
    ''' Each axis is stored with its smaller bound in the mini field whatever the argument order.
    ''' For example, New(5, -3, …) gives Xmini = -3 and Xmaxi = 5. Equal bounds give both fields the
    ''' same value.
    ''' </summary>
    Structure StructureEspace 'Instanciée à l'initialisation et dimensionnée 2 fois : avant d'entrer en 3D et après: Il se peut qu'un point existe déjà au delà des limites définies par Option Espace.
        Dim Xmini, Xmaxi, Ymini, Ymaxi, Zmini, Zmaxi As Double
        Public Sub New(ByVal Xmin As Double, ByVal Xmax As Double, ByVal Ymin As Double, ByVal Ymax As Double, ByVal Zmin As Double, ByVal Zmax As Double)
            If Xmax > Xmin Then
                Xmaxi = Xmax : Xmini = Xmin
            Else
                Xmaxi = Xmin : Xmini = Xmax
            End If
            If Ymax > Ymin Then
                Ymaxi = Ymax : Ymini = Ymin
            Else
                Ymaxi = Ymin : Ymini = Ymax
            End If
            If Zmax > Zmin Then
                Zmaxi = Zmax : Zmini = Zmin
            Else
                Zmaxi = Zmin : Zmini = Zmax
            End If
        End Sub
    End Structure

    Public Espace As StructureEspace  'Un espace tridimensionnel défini par rapport à une origine située au centre du Carré.
    Public Unité As Double = 1 'Unité de longueur du dessin (A3).
    Public Echelle As Double 'Echelle en fonction de l'espace écran des fenêtres.
    Public TailleDesPoints As Short = 3 'En unités donc taille réelle directe. Valeur par défaut recommandée par l'accessibilité aux déficients visuels.
    Public TailleDesFlèches As Byte = 4 'Idem. Sert à dessiner les flèches des côtes et la dimension d'un point de vue libre dans la barre de statut.
    Public PréciRep As Double = 10 'Distance en unités à la première entité détectée.
    Public Marge As Double = 7 'Distance des côtés du Carré par rapport à une Origine centrée. Carre.Width/2 - 7 doit être supérieur à Option Espace.Xmaxi ou Option Espace.Xmini.

    Public Géométrie As New Collection 'Déclare et crée l'objet collection qui accueillera les entités graphiques. Elle doit évidement être publique.
    Public Traçabilité As New Collection 'Accumulation de versions successives de la collection Géométrie à chaque création ou suppression d'une entité.
    Public ElémentsCopiés As CopieAcoller 'Stocke les coordonnées de tous les éléments nécessaires à la copie.
    Public Symboles As New Collection 'Collection des symboles de la figure.
    Public NuméroPlanche As Short 'Pour repérer la planche courante.

    Public Déplacements As New Collection 'On a bien besoin d'un numéro de dernier déplacement car un déplacement n'est pas associé à une entité graphique.
    Public Déplacement1 As Déplacement 'Pour pouvoir acceuillir les coordonnées du point de vue.

    Public LargeurImprimante As Integer 'Variables relevant de la connaissance de la taille et de l'orientation du papier sélectionné.
    Public HauteurImprimante As Integer


    'Palette de couleurs pour les primitives.
    Public CouleurRéférentiels As Color = Color.Blue
    Public CouleurLigneRappel As Color = Color.FromArgb(200, 200, 255) 'cyan-bleu très clair.
    Public CouleurPoints As Color = Color.Gray
    Public CouleurDroites As Color = Color.FromArgb(0, 180, 0) 'vert très foncé.
    Public CouleurPapier As Color = Color.White
    Public CouleurCourbeBézier As Color = Color.FromArgb(215, 128, 0)
    Public CouleurContourCarreau As Color = Color.FromArgb(215, 128, 0)
    Public CouleurIsoCarreau As Color = Color.FromArgb(255, 220, 185)
    Public CouleurCourbeLT As Color = Color.FromArgb(128, 128, 255)
    Public CouleurTangente As Color = Color.Red
    Public CouleurIsoSurfaceLT As Color = Color.FromArgb(204, 230, 255)
    Public CouleurContourLT As Color = Color.FromArgb(128, 128, 192)
    Public CouleurCercle As Color = Color.FromArgb(255, 0, 255)
    Public CouleurPlan As Color = Color.FromArgb(255, 215, 0)
    Public CouleurEffacé As Color = Color.FromArgb(200, 200, 200)
    Public CouleurParDéfaut As Color = Color.Black

    'Propriétés d'écriture par défaut d'un cadre de type Texte.
    Public Police As New Font("Arial", 12) 'Police par défaut si manquante: Arial toujours installée en 95-98 comme en XP ou Vista
    Public FormatCote As String = "0.##"
    Public OrientationCote As Byte = 1 'Sens de la côte (1=Droite, 2=Bas, 4=Gauche, 3=Haut).

    'Styles de traits par défaut pour le logiciel.
    Public StyleContinu() As Single = Nothing
    ''' <summary>
    ''' VB array sizes give the upper index, so these arrays hold 2 and 4 entries.
    ''' </summary>
    Public StylePointillé() As Single = New Single(1) {3, 1.5}
    Public StyleMixte() As Single = New Single(3) {10, 1.5, 1.5, 1.5}
    'Epaisseurs des traits par défaut.
    Public EpaisseurTraitFort As Single = 6
    Public EpaisseurTraitMoyen As Single = 3
    Public EpaisseurTraitFin As Single = 1

    Public Fmère As FeuilleMère 'Déclaration de la FeuilleMère (sans New).
    Public Vues4 As New QuatreVues 'Déclaration publique de Vues4 comme New!!
    Public FeuilleDessin As New Planche 'Le décor dessiné sur cette planche.

    ''' <summary>
    ''' The pattern follows Format rules and the decimal separator follows the culture. For example,
    ''' 3.14159 with "0.00" gives "3.14", or "3,14" under a French culture.
    ''' </summary>
    Public Function Caranum(ByVal Valeur As Double, ByVal Présentation As String) As String 'Conversion d'une valeur numérique en caractère alphanumérique (format 0.00 pour deux décimales).
        Return Format(Valeur, Présentation)
    End Function

    ''' <summary>
    ''' The result is 0 for "&amp;" and for text with no leading number, because the return value is
    ''' left at its default or Val finds nothing.
    ''' </summary>
    Public Function Numcara(ByVal Chaine As String) As Double 'Conversion d'une chaine de caractères en valeur numérique.
        Dim Degré As Integer


        If Chaine = "&" Then 'L'utilisateur a entré un &.


        Else
            ' Everything from the first degree sign onwards is dropped, so "45°30" reads as 45.
            Degré = InStr(Chaine, "°")
            If Degré > 0 Then
                Chaine = Left(Chaine, Degré - 1)
            End If
            ' A point or a comma is first made the current culture's decimal separator, since
            ' IsNumeric and the implicit conversion follow the culture, then the dot form is tried.
            Chaine = Chaine.Replace(".", ",").Replace(",", Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator) 'Convertir le point décimal des francophones ou anglophones.
            If IsNumeric(Chaine) Then
                Numcara = Chaine

            Else
                Chaine = Chaine.Replace(",", ".") 'Convertir en notation arithmétique.
                If IsNumeric(Chaine) Then
                    Numcara = Chaine
                Else
                    ' Val reads only the leading number, so "3.7cm" gives 3.7.
                    Numcara = Val(Chaine) 'Val(Chaine) lit le nombre avec le point comme séparateur décimal.
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' A new collection is built on each call, so later additions to or removals from Géométrie do
    ''' not change the stored step. Nothing here removes steps, so Traçabilité grows by one per
    ''' call.
    ''' </summary>
    Sub PetitPoucet() 'Stocke les entités de la figure dans la collection Traçabilité.
        Dim CGdeTracé As Collection, Primitive As Object
        CGdeTracé = New Collection 'Collection temporaire, copie de la figure.

        For Each Primitive In Géométrie  'Copie de la Figure dans CGdeTracé.
            CGdeTracé.Add(Primitive)
        Next Primitive
        Traçabilité.Add(CGdeTracé) 'Conserve la collection temporaire étape par étape.
        ' Every snapshot also clears the current selection.
        EntitésSélectionnées = New Collection

    End Sub
    
    Public Sub RécentsUpdate(ByVal Fichier As String) 'Mémorise le chemin d'accés des 4 derniers fichiers ouverts ou enregistrés sous.
        Dim i As Short

        ' Inserting before position 1 puts the newest file first, and older entries move down one
        ' place.
        FichiersRécents.Add(Fichier, , 1) 'Ajoute Fichier au début de la collection.
        If FichiersRécents.Count > 1 Then 'Si, par hasard, Fichier est déjà dans cette liste.
            i = 2
            ' i advances only when nothing is removed, because Remove shifts the later items down
            ' into position i.
            Do While i <= FichiersRécents.Count
                If FichiersRécents.Item(i) = FichiersRécents.Item(1) Then
                    FichiersRécents.Remove(i) 'Supprimer l'occurence en double.
                Else
                    i = i + 1
                End If
            Loop
        End If
        ' The cap is the number of items in the recent-files menu, so Fmère must already be
        ' assigned. One removal is enough because each call adds only one entry. For example, with
        ' 4 menu items, [A,B,C,D] plus C becomes [C,A,B,D] with no trim, while plus E becomes
        ' [E,A,B,C,D] and then D is dropped.
        If FichiersRécents.Count > Fmère.MnuFichierRécents.MenuItems.Count Then  'Elimine le 5ème fichier.
            FichiersRécents.Remove(FichiersRécents.Count)
        End If
        'Met à jour la base de registres.
        SaveSetting(Appli, "Récents", "Liste", FichiersRécents.Count) 'Enregistre le nombre de fichiers ouverts.
        For j As Integer = 1 To FichiersRécents.Count
            SaveSetting(Appli, "Récents", "Fichier" & j, FichiersRécents(j))
        Next j
    End Sub
End Module
