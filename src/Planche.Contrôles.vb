Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ModuleGéométrie
Partial Public Class Planche
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the components that need disposing together with the form.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' WithEvents lets Handles clauses bind to this field, and assigning another object to it moves
	''' those handlers to the new object.
	''' </summary>
	Friend WithEvents Dessin1 As Dessin
	''' <summary>
	''' Friend makes these buttons reachable from any code in the same assembly, not only from
	''' Planche. ToolBarButton derives from Component and declares no events of its own, so
	''' WithEvents on these fields can bind only Disposed.
	''' </summary>
	Friend WithEvents BoutonPoint As System.Windows.Forms.ToolBarButton
	Friend WithEvents BoutonDroite As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' Pushed has effect only when a button's Style is ToggleButton; such a button flips Pushed on
	''' each click and stays drawn held down while it is True.
	''' </summary>
	Friend WithEvents BoutonCercle As System.Windows.Forms.ToolBarButton
	Friend WithEvents BoutonCourbe As System.Windows.Forms.ToolBarButton
	Friend WithEvents BoutonCote As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' ImageIndex points into the ImageList set on the owning toolbar, so a button shows no image
	''' when that list is absent or the index lies outside it.
	''' </summary>
	Friend WithEvents BoutonTexte As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' A ToolBarButton raises no Click event of its own; clicks on the buttons above arrive through
	''' this ToolBar's ButtonClick event, and e.Button tells which field was pressed.
	''' </summary>
	Friend WithEvents BarreOutils As System.Windows.Forms.ToolBar
	''' <summary>
	''' A MainMenu is shown only after it is assigned to the form's Menu property, and a form
	''' displays one MainMenu at a time. Its top-level items appear in the order they were added to
	''' MenuItems.
	''' </summary>
	Friend WithEvents MenuPrincipal As System.Windows.Forms.MainMenu
	''' <summary>
	''' A ContextMenu is not a control, so it is not disposed through the form's Controls
	''' collection. It appears when Show is called with a control and a point, or on a right-click
	''' over a control whose ContextMenu property refers to it.
	''' </summary>
	Friend WithEvents MenuDroite As System.Windows.Forms.ContextMenu
	''' <summary>
	''' A MenuItem raises Click when chosen with the mouse, the keyboard or its shortcut. A Handles
	''' clause naming this field attaches the handler, and reassigning the field moves that handler
	''' to the new item.
	''' </summary>
	Friend WithEvents MnuDroite2Points As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteVerticale As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteHorizontale As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteOblique As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteParallèle As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroitePerpendiculaire As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteBissectrice As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteMédiatrice As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDroiteTangente As System.Windows.Forms.MenuItem
	''' <summary>
	''' ToolTip text appears only on controls given text through SetToolTip on this instance.
	''' </summary>
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' HelpProvider holds help settings per control; only the controls registered with it show
	''' help.
	''' </summary>
	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	''' <summary>
	''' Popup is raised on a ContextMenu just before it opens, so items enabled, checked or hidden
	''' in that handler take effect for the display about to happen.
	''' </summary>
	Friend WithEvents MenuCercle As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuCercleCentrePoint As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCercleCentreRayon As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCercleConcentrique As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCercle3Points As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCercleTangent3droites As System.Windows.Forms.MenuItem
	''' <summary>
	''' A MenuItem belongs to at most one menu at a time. Adding it to a second menu's MenuItems
	''' takes it out of the first, and CloneMenu gives a separate copy for showing the same entry
	''' twice.
	''' </summary>
	Friend WithEvents MnuCourbeJaltaRio As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCourbeBézier As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCourbeParallèle As System.Windows.Forms.MenuItem
	''' <summary>
	''' While a ContextMenu is open, SourceControl names the control it was shown for, which lets
	''' one menu serve several controls.
	''' </summary>
	Friend WithEvents MenuCourbe As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuCotes As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuCoteVerticale As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCoteHorizontale As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCoteOblique As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCoteTexte As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCotePolice As System.Windows.Forms.MenuItem
	''' <summary>
	''' In a MenuItem's Text an ampersand marks the next character as the access key and is not
	''' shown, while a doubled ampersand shows one literal ampersand.
	''' </summary>
	Friend WithEvents MnuCoteDécimales As System.Windows.Forms.MenuItem
	''' <summary>
	''' Kept as a field, the dialog keeps its last Font between openings, so each call starts from
	''' the previous choice rather than the default.
	''' </summary>
	Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
	''' <summary>
	''' Field order here sets nothing on screen. Items are listed in the order they were added to
	''' their parent's MenuItems collection, and Index reports or changes that position.
	''' </summary>
	Friend WithEvents MnuCoteComplément As System.Windows.Forms.MenuItem
	Friend WithEvents MenuTexte As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuTextePolice As System.Windows.Forms.MenuItem
	''' <summary>
	''' Checked only draws a mark beside an item. A click does not toggle it, so any on or off state
	''' an item displays has to be set in code.
	''' </summary>
	Friend WithEvents MnuTexteMajuscules As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexteCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCoteCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MenuPoint As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuPointPointage As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCréationPointCoordonnées As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPointMilieu As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPointCentre As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPointExtrémité As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPointProjection As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPointIntersection As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPointDansPlan As System.Windows.Forms.MenuItem
	''' <summary>
	''' Setting Enabled to False greys the item and stops it raising Click. Disabling an item that
	''' has subitems also makes those subitems unreachable.
	''' </summary>
	Friend WithEvents MnuPointSurElément As System.Windows.Forms.MenuItem
	Friend WithEvents MnuImprimer As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichage As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageEffacer As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageRappeler As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageSupprimer As System.Windows.Forms.MenuItem
	''' <summary>
	''' A MenuItem whose Text is a single hyphen is drawn as a separator line and cannot be chosen.
	''' </summary>
	Friend WithEvents SéparateurAfficher As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageEffacés As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichage3D As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageInfoBulle As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTrait As System.Windows.Forms.MenuItem
	''' <summary>
	''' RadioCheck only changes the mark to a dot. MenuItem does not clear Checked on sibling items,
	''' so keeping a single checked item in a group is left to the handlers.
	''' </summary>
	Friend WithEvents MnuTraitsForts As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTraitsPointillés As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTraitsMixtes As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTraitsFins As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlanche As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlancheFormat As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlancheEchelle As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlancheTitre As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlancheOrigine As System.Windows.Forms.MenuItem
	Friend WithEvents MPlancheRotation As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlancheMiroir As System.Windows.Forms.MenuItem
	Friend WithEvents SéparateurDéplacements1 As System.Windows.Forms.MenuItem
	Friend WithEvents SéparateurDéplacements2 As System.Windows.Forms.MenuItem
	Friend WithEvents SéparateurTraits As System.Windows.Forms.MenuItem
	''' <summary>
	''' A MenuItem with entries in its own MenuItems opens them as a submenu when chosen, and its
	''' Popup event runs before they are shown.
	''' </summary>
	Friend WithEvents MnuDéplacement As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDéplacementTranslation As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDéplacementRotation As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDéplacementSymétrie As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDéplacementHomothétie As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDéplacementInverse As System.Windows.Forms.MenuItem
	Friend WithEvents MnuDéplacementCopie As System.Windows.Forms.MenuItem
	''' <summary>
	''' Select is raised when the pointer or the arrow keys move onto an item, before and
	''' independently of any Click.
	''' </summary>
	Friend WithEvents MnuModifier As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifierEditer As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifierSegmenter As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifierLimiter As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifierRaccorder As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTraitCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageCartouche As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSéparateurPlanche As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlanche3D As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCercleTangent As System.Windows.Forms.MenuItem
	Friend WithEvents MenuSélectionner As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuPointsLieu As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAffichageCadrillage As System.Windows.Forms.MenuItem
	''' <summary>
	''' Setting Visible to False hides an item without removing it from its parent's MenuItems, so
	''' it still counts in Index positions.
	''' </summary>
	Friend WithEvents MnuTexteAlignement As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexteAlignGauche As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexteAlignCentré As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexteAlignDroite As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerTousTypes As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerPoints As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerDroites As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerCercles As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerCourbes As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerCotes As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerTextes As System.Windows.Forms.MenuItem
	''' <summary>
	''' Collapse is raised when a ContextMenu closes, whether or not one of its items was chosen.
	''' </summary>
	Friend WithEvents MenuModifDroite As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuModifDroiteOrigine As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifDroiteExtrémité As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifDroiteSens As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifDroiteLongueur As System.Windows.Forms.MenuItem
	Friend WithEvents MenuModifCercle As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuModifCercleCentre As System.Windows.Forms.MenuItem
	Friend WithEvents MnuMidifCercleRayon As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifCercleOrigine As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifCercleExtrémité As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifCercleSens As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifCercleFermé As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifCercleComplément As System.Windows.Forms.MenuItem
	Friend WithEvents MenuModifCourbeJaltaRio As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuModifMiCôChanger As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifMiCôInverser As System.Windows.Forms.MenuItem
	Friend WithEvents MenuModifCourbeBézier As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuModifBézierRemplacer As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifBézierSens As System.Windows.Forms.MenuItem
	Friend WithEvents MnuEditer As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCopier As System.Windows.Forms.MenuItem
	Friend WithEvents MnuColler As System.Windows.Forms.MenuItem
	''' <summary>
	''' With UseMnemonic left at its default of True, an ampersand in a Label's Text is hidden and
	''' underlines the next character. Text assigned here that contains an ampersand therefore
	''' displays differently from the string stored.
	''' </summary>
	Friend WithEvents HV As System.Windows.Forms.Label
	Friend WithEvents MnuHachures As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSortieImprimante As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSortieBitmap As System.Windows.Forms.MenuItem
	Friend WithEvents MenuQuadrillage As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuDésactverQuadrillage As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPasDuQuadrillage As System.Windows.Forms.MenuItem
	''' <summary>
	''' The same instance is reused, so Color keeps the last pick until it is set again before
	''' ShowDialog.
	''' </summary>
	Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
	Friend WithEvents MnuCouleurQuadrillage As System.Windows.Forms.MenuItem
	Friend WithEvents MnuPlancheMarge As System.Windows.Forms.MenuItem
	''' <summary>
	''' Declaring the button does not put it on the bar. It shows only once added to
	''' BarreOutils.Buttons, in that collection's order, and e.Button for it is this same object.
	''' </summary>
	Friend WithEvents BoutonZone As System.Windows.Forms.ToolBarButton
	Friend WithEvents MenuZone As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuZoneCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerZone As System.Windows.Forms.MenuItem
	Friend WithEvents MnuZoneOpaque As System.Windows.Forms.MenuItem
	Friend WithEvents MnuZoneTransparent As System.Windows.Forms.MenuItem
	Friend WithEvents Séparateur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuZoneDessus As System.Windows.Forms.MenuItem
	Friend WithEvents MnuZoneDessous As System.Windows.Forms.MenuItem
	''' <summary>
	''' A button whose Style is DropDownButton can carry a ContextMenu in DropDownMenu, which opens
	''' from the arrow drawn beside the button.
	''' </summary>
	Friend WithEvents BoutonSymbole As System.Windows.Forms.ToolBarButton
	Friend WithEvents MenuSymbole As System.Windows.Forms.ContextMenu
	Friend WithEvents MnuSymboleCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSymboleHorizontal As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSymboleVertical As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSymboleSens As System.Windows.Forms.MenuItem
	Friend WithEvents MnuSélectionnerSymbole As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexteChaine As System.Windows.Forms.MenuItem
	Friend WithEvents SéparSymbole As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexte1 As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexte2 As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexte3 As System.Windows.Forms.MenuItem
	Friend WithEvents MnuTexte4 As System.Windows.Forms.MenuItem
	Friend WithEvents MnuCoteAbsolu As System.Windows.Forms.MenuItem
	''' <summary>
	''' ShowShortcut controls only whether a key combination set through Shortcut is written beside
	''' the item's text, not whether that key works.
	''' </summary>
	Friend WithEvents MnuPointCentreGravité As System.Windows.Forms.MenuItem
	''' <summary>
	''' Value must stay between Minimum and Maximum; setting it outside that range throws
	''' ArgumentOutOfRangeException instead of clamping.
	''' </summary>
	Friend WithEvents Progression As System.Windows.Forms.ProgressBar
	Friend WithEvents MnuCoteFlèches As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifDroiteCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifCercleCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifTalrovelCouleur As System.Windows.Forms.MenuItem
	Friend WithEvents MnuFigure As System.Windows.Forms.MenuItem
	Friend WithEvents MnuAssemblerFigure As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifierFigure As System.Windows.Forms.MenuItem
	Friend WithEvents MnuEclaterFigure As System.Windows.Forms.MenuItem
	Friend WithEvents MnuFusionnerFigures As System.Windows.Forms.MenuItem
	Friend WithEvents MnuFichier As System.Windows.Forms.MenuItem
	Friend WithEvents MnuModifBézierCouleur As System.Windows.Forms.MenuItem
	''' <summary>
	''' Integer fields start at 0 until assigned.
	''' </summary>
	Dim Rep As Integer
	''' <summary>
	''' Dim at class level declares a Private field shared by every part of the partial class
	''' Planche. Any method of the form, in any of its files, reads and writes the same value across
	''' events.
	''' </summary>
	Dim Iédit As Integer
	''' <summary>
	''' As a field rather than a local, its value outlives each handler call, so one event can leave
	''' a value that a later event reads.
	''' </summary>
	Dim Où As Coordonnées
	''' <summary>
	''' Starts at 0 until assigned.
	''' </summary>
	Dim Près As Double
	''' <summary>
	''' Starts as Nothing, not as a string object, so member calls on it before assignment throw
	''' NullReferenceException.
	''' </summary>
	Dim Chaine As String
	''' <summary>
	''' Unlike VB6, this gives all three fields the type Droite, not just D3, so D1 and D2 are not
	''' Object and are checked like any other Droite field.
	''' </summary>
	Dim D1, D2, D3 As Droite
End Class
