' Picks and positions points for drawing, builds JaltaRio and Bézier curves and parallel copies of
' picked elements, frames a new sheet on the paper, and edits the pending dimension Cote1 and text
' Texte1 from their menus. Defpoint is the common step: it snaps a click to a picked entity or to
' the intersection of two, lets Shift open a numeric editor, and returns the point through its
' ByRef arguments as X, Y, Z and as H, V, its image through Dessin1.Matrice. The curve builders
' call it and add the point only when it returns True. Form-level state is shared throughout: Rep
' and Sauf for picking, Où and Près for the click and its tolerance, Mode for the current tool,
' and the pending Cote1 and Texte1, which each menu handler edits and then passes to RangerEdité
' and Voir.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class Planche
	Inherits System.Windows.Forms.Form
	
	'------------- VARIABLES LOCALES ------------
	
	
	

	Public Function Defpoint(ByRef X As Double, ByRef Y As Double, ByRef Z As Double, ByRef H As Double, ByRef V As Double) As Boolean
		' Returns True once X, Y, Z, H and V hold the new point; a cancelled numeric editor
		' returns False and leaves all five arguments as the caller passed them.
		Dim Constructions As String
		Dim P As Integer
		Dim Q As Point3D
		Dim Message As String = "Position "
		Dim E As EditeurLongueur
		Dim W As Coordonnées
		Dim Ed As EditeurLongueur
		Dim K As Coordonnées
		Dim Lh As Coordonnées
		Dim Ef As EditeurHV
		' Constructions lists the kinds Repère may match and comes back holding the kind found, or
		' "Rien", which the Select Case below reads; Choix is used the same way for the second
		' search.
		Constructions = "Point Origine Extrémité Centre Droite Courbe de Bézier Courbe JaltaRio Cercle"
		' Choix leaves out "Point", so the second search looks only for an element to intersect
		' with the first.
		Dim Choix As String = " Origine Extrémité Centre Droite Courbe de Bézier Courbe JaltaRio Cercle"
		Dim Modif As Boolean = False
		
		Rep = Repère(Constructions, Où, Près, Sauf, Dans)
		
		' Sauf keeps the first entity out of the second search, so an element is never intersected
		' with itself.
		Sauf.Add(Rep)

		Select Case Constructions
			Case "Point"
				Q = CType(Géométrie(Rep), Point3D)
				Message = "Position du point"
			Case "Extrémité", "Origine", "Centre"
				' Ends and centres take Où as it stands after the pick; only the message differs
				' between the three.
				Q = New Point3D(Où)
				If Constructions = "Extrémité" Then Message = "Position de l' extrémité"
				If Constructions = "Origine" Then Message = "Position de l' origine"
				If Constructions = "Centre" Then Message = "Position du centre"
				
			' Any other kind found (line, circle, curve) first takes the click itself, then a
			' second entity is sought to intersect with.
			Case Is <> "Rien"
				If Constructions = "Droite" Then Message = "Position du point sur la droite"

				If Constructions = "Cercle" Then Message = "Position sur le cercle"
				If Constructions = "Courbe de Bézier" Then Message = "Position du point"
				If Constructions = "Courbe JaltaRio" Then Message = "Position du point"
				Q = New Point3D(Où)
				P = Repère(Choix, Où, Près, Sauf, Dans)
				Sauf = New Collection
				If Choix <> "Rien" Then
					Q = New Point3D(Intersection(Géométrie(Rep), Géométrie(P), Dessin1, Où))
					' The intersection counts only within Près of the click: with Près 3, an
					' intersection 5 units away is dropped and the click is kept.
					If DistPP(Où, Q.Coor) > Près Then
						Q = New Point3D(Où)
					Else
						Message = "Position de l'intersection"
						' Emptying Constructions keeps the Shift step below from editing along the
						' line or circle, so an intersection goes to the H/V editor under its own
						' title.
						Constructions = ""
					End If
				End If
				
			' Nothing picked ("Rien"): the point stays at the X, Y, Z the caller passed in.
			Case Else
				Q = New Point3D(X, Y, Z)
				
		End Select

		' Shift is cleared at once so only this one point gets a numeric editor.
		If Shift = True Then
			Shift = False
			If Constructions = "Droite" Then
				' On a picked line or circle the position is edited along that element; Cancel
				' jumps to the end.
				If EditerPositionNumériqueSurDroite(CType(Géométrie(Rep), Droite), Q.Coor, Me) = System.Windows.Forms.DialogResult.Cancel Then GoTo FINDEFPOINT
			ElseIf Constructions = "Cercle" Then
				If EditerPositionNumériqueSurCercle(CType(Géométrie(Rep), Cercle), Q.Coor, Me) = System.Windows.Forms.DialogResult.Cancel Then GoTo FINDEFPOINT
			ElseIf Mode = "Droite verticale" Then
				' Vertical-line mode asks only for H; V keeps its current value.
				E = New EditeurLongueur
				E.Aide("Droite verticale")
				E.Text = "Position droite verticale"
				E.Nombre = H
				If E.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
					H = E.Nombre
					' The edited H, V at depth Dessin1.Profondeur are turned by Replace with
					' Dessin1.Matrice into the coordinates later stored in X, Y, Z.
					W = New Coordonnées(H, V, Dessin1.Profondeur)
					W = Replace(W, Dessin1.Matrice, New Vecteur)
					Q = New Point3D(W)
					E.Dispose()
				Else
					E.Dispose()
					GoTo FINDEFPOINT
				End If
			ElseIf Mode = "Droite horizontale" Then
				' Horizontal-line mode mirrors the vertical case, asking only for V.
				Ed = New EditeurLongueur
				Ed.Aide("Droite horizontale")
				Ed.Text = "Position droite horizontale"
				Ed.Nombre = V
				If Ed.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
					V = Ed.Nombre
					Lh = New Coordonnées(H, V, Dessin1.Profondeur)
					Lh = Replace(Lh, Dessin1.Matrice, New Vecteur)
					Q = New Point3D(Lh)
					Ed.Dispose()
				Else
					Ed.Dispose()
					GoTo FINDEFPOINT
				End If
			Else
				Ef = New EditeurHV
				Ef.Aide("Coordonnées horizontale et verticale")
				Ef.Text = Message
				Ef.PositionHorizontale = H
				Ef.PositionVerticale = V
				' Scale, matrix and depth let EditeurHV work in the same view frame as H and V.
				Ef.Echelle = Dessin1.EchDessin
				Ef.Matrice = Dessin1.Matrice
				Ef.Profondeur = Dessin1.Profondeur
				If Ef.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
					H = Ef.PositionHorizontale
					V = Ef.PositionVerticale
					K = New Coordonnées(H, V, Dessin1.Profondeur)
					K = Replace(K, Dessin1.Matrice, New Vecteur)
					Ef.Text = "POSITION"
					Q = New Point3D(K)
					Ef.Dispose()
				Else
					Ef.Dispose()
					GoTo FINDEFPOINT
				End If
			End If
		End If
		' X, Y, Z get the point first; Monter then gives its H, V in the view frame, so the caller
		' holds both forms of the same point.
		X = Q.X : Y = Q.Y : Z = Q.Z
		
		Q = CType(Monter(Q, Dessin1.Matrice, New Vecteur), Point3D)
		H = Q.X : V = Q.Y
		
		Sauf = New Collection
		Modif = True
		
' Cancel lands here with Modif still False; Sauf is cleared too, so the next pick can find the
' same entity.
FINDEFPOINT: 
		Sauf = New Collection
		Return Modif
	End Function
	
	''' <summary>
	''' Parameters are ByVal, so Defpoint's changes stay local; each accepted point becomes a
	''' passing point of CourbeLT1. Tangenter and Valider run on every point, but the curve is shown
	''' only from the third point on (Count &gt; 2); before that only the new point is shown.
	''' </summary>
	Private Sub CourbeMiCôLieu(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
		If Defpoint(X, Y, Z, H, V) = False Then Exit Sub
		CourbeLT1.Lieu.Add(New Coordonnées(X, Y, Z))
		If CourbeLT1.Lieu.Count > 2 Then
			EntitésSélectionnées = New Collection
			CourbeLT1.Tangenter()
			CourbeLT1.Valider()
			Voir(CourbeLT1)
		Else
			CourbeLT1.Tangenter()
			CourbeLT1.Valider()
			Voir(New Point3D(X, Y, Z))
		End If
	End Sub

	''' <summary>
	''' Each accepted point joins Bézier1's control net; from the second point on (Count &gt; 1) the
	''' curve is validated and shown, while the first point is shown alone.
	''' </summary>
	Private Sub CourbeBézierRéseau(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
		If Defpoint(X, Y, Z, H, V) = False Then Exit Sub
		Bézier1.Réseau.Add(New Coordonnées(X, Y, Z))
		If Bézier1.Réseau.Count > 1 Then
			EntitésSélectionnées = New Collection
			Bézier1.Valider()
			Voir(Bézier1)
		Else
			Voir(New Point3D(X, Y, Z))
		End If
	End Sub
	''' <summary>
	''' The curve (or line, or circle) is picked first and waits in CourbeLT1, Bézier1, Droite1 or
	''' Cercle1, Visible as the drawn element it copies (they are not Visible after MenuInitialise).
	''' The next click tells the side; the editor offers its distance, and the copy is drawn at the
	''' distance given, on that side.
	''' </summary>
	Private Sub CourbeParallèle(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
		Dim Msg As String = "Courbe JaltaRio Courbe de Bézier Droite Cercle"
		Dim Elément As Object
		Dim LungEd As EditeurLongueur
		Dim Distance As Double
		' CourbeLT1 is tested first, so if several holders are Visible the JaltaRio curve wins,
		' then Bézier, line, circle.
		If CourbeLT1.Visible Then
			Elément = CourbeLT1
		ElseIf Bézier1.Visible Then
			Elément = Bézier1
		ElseIf Droite1.Visible Then
			Elément = Droite1
		ElseIf Cercle1.Visible Then
			Elément = Cercle1
		Else
			' No element waiting: this click only picks one and returns; Nothing is passed for
			' Sauf, and the kind found decides which holder receives it.
			Rep = Repère(Msg, Où, Près, Nothing, Dans)
			Select Case Msg
				Case "Courbe JaltaRio"
					CourbeLT1 = Géométrie(Rep)
					Voir(CourbeLT1)
				Case "Courbe de Bézier"
					Bézier1 = Géométrie(Rep)
					Voir(Bézier1)
				Case "Droite"
					Droite1 = Géométrie(Rep)
					Voir(Droite1)
				Case "Cercle"
					Cercle1 = Géométrie(Rep)
					Voir(Cercle1)
			End Select
			Exit Sub
		End If
		LungEd = New EditeurLongueur
		LungEd.Text = "DISTANCE"
		LungEd.Aide("Courbe parallèle (2D)")
		' The editor starts at the click's distance from the element, so clicking at the wanted
		' offset needs only OK.
		LungEd.Nombre = DistPtElément(Où, Elément)
		If LungEd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			Distance = LungEd.Nombre
		End If
		LungEd.Dispose()
		' Cancel or a zero distance gives no copy; the element keeps waiting for another side.
		If Distance <= 0 Then Exit Sub
		' A Bézier curve gives a CourbeLT; each kind keeps its own kind otherwise.
		Elément = Elément.Parallèle(Distance, Où, Dessin1)
		Elément.Couleur = CouleurParDéfaut
		Elément.Largeur = 1
		Elément.Visible = True
		Géométrie.Add(Elément)
		' Once the copy is in Géométrie, all four holders are replaced by fresh instances.
		CourbeLT1 = New CourbeLT(New Collection)
		Bézier1 = New Bézier(0, 1)
		Droite1 = New Droite
		Cercle1 = New Cercle
		PetitPoucet()
		Me.Refresh()
	End Sub
	Private Sub MnuCourbeBézier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCourbeBézier.Click
		Mode = "Courbe de Bézier"
		AfficheInfoBulle("Courbe de Bézier : Lieu des points du réseau")
		Me.HelpProvider1.SetHelpKeyword(Me, "Courbe de Bézier (2D)")
	End Sub
	Private Sub MnuCourbeJaltaRio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCourbeJaltaRio.Click
		Mode = "Courbe JaltaRio"
		AfficheInfoBulle("Courbe : Lieu des points de passage")
		Me.HelpProvider1.SetHelpKeyword(Me, "Courbe MiCôSystème (2D)")
	End Sub
	Public Sub Formatage()
		Dim E, Ep As Coordonnées
		Dim Somm As Collection = New Collection
		' The eight corners of Espace's bounding box are projected below to find the drawing's
		' extent on screen; Focal is set to the box centre.
		Somm.Add(New Coordonnées(Espace.Xmini, Espace.Ymini, Espace.Zmini))
		Somm.Add(New Coordonnées(Espace.Xmini, Espace.Ymini, Espace.Zmaxi))
		Somm.Add(New Coordonnées(Espace.Xmini, Espace.Ymaxi, Espace.Zmini))
		Somm.Add(New Coordonnées(Espace.Xmini, Espace.Ymaxi, Espace.Zmaxi))
		Somm.Add(New Coordonnées(Espace.Xmaxi, Espace.Ymini, Espace.Zmini))
		Somm.Add(New Coordonnées(Espace.Xmaxi, Espace.Ymini, Espace.Zmaxi))
		Somm.Add(New Coordonnées(Espace.Xmaxi, Espace.Ymaxi, Espace.Zmini))
		Somm.Add(New Coordonnées(Espace.Xmaxi, Espace.Ymaxi, Espace.Zmaxi))
		Focal.X = (Espace.Xmaxi + Espace.Xmini) / 2
		Focal.Y = (Espace.Ymaxi + Espace.Ymini) / 2
		Focal.Z = (Espace.Zmaxi + Espace.Zmini) / 2
		' Extremes start at ±1,000,000 so the first projected corner replaces them.
		Dim Xmaxi As Double = -1000000
		Dim Xmini As Double = 1000000
		Dim Ymaxi As Double = -1000000
		Dim Ymini As Double = 1000000
		For Each E In Somm
			Ep = Déplace(E, Dessin1.Matrice, New Vecteur)
			If Ep.X > Xmaxi Then Xmaxi = Ep.X
			If Ep.X < Xmini Then Xmini = Ep.X
			If Ep.Y > Ymaxi Then Ymaxi = Ep.Y
			If Ep.Y < Ymini Then Ymini = Ep.Y
		Next
		' A drawing wider than tall turns the paper landscape by swapping the printer's page
		' sides. PaperSize is in hundredths of an inch, so ×25.4/100 gives millimetres: an A4 size
		' of 827 × 1169 becomes 296.9 mm wide and 210.1 mm high. Only sizes still at zero are
		' filled in.
		If Xmaxi - Xmini >= Ymaxi - Ymini Then
			If Dessin1.LargeurPapier = 0 Then Dessin1.LargeurPapier = Dessin1.PrintDocument1.DefaultPageSettings.PaperSize.Height * 25.4 / 100
			If Dessin1.HauteurPapier = 0 Then Dessin1.HauteurPapier = Dessin1.PrintDocument1.DefaultPageSettings.PaperSize.Width * 25.4 / 100
		Else
			If Dessin1.LargeurPapier = 0 Then Dessin1.LargeurPapier = Dessin1.PrintDocument1.DefaultPageSettings.PaperSize.Width * 25.4 / 100
			If Dessin1.HauteurPapier = 0 Then Dessin1.HauteurPapier = Dessin1.PrintDocument1.DefaultPageSettings.PaperSize.Height * 25.4 / 100
		End If
		
		' Landscape paper docks the toolbar on top and gives Dessin1 the height below it;
		' otherwise the toolbar docks on the left.
		If Dessin1.LargeurPapier > Dessin1.HauteurPapier Then
			BarreOutils.Dock = System.Windows.Forms.DockStyle.Top
			Dessin1.Top = BarreOutils.Height
			Dessin1.Height = Me.ClientSize.Height - BarreOutils.Height
			Dessin1.Left = 0
			Dessin1.Width = Me.ClientSize.Width
		Else
			BarreOutils.Dock = System.Windows.Forms.DockStyle.Left
			Dessin1.Top = 0
			Dessin1.Height = Me.ClientSize.Height
			Dessin1.Left = BarreOutils.Width
			Dessin1.Width = Me.ClientSize.Width
		End If
		
		' Each call numbers a new sheet; the number goes in Tag and in the title shown by the form
		' and by Dessin1.
		NuméroPlanche = CShort(NuméroPlanche + 1)
		Me.Tag = NuméroPlanche
		Me.Text = "TITRE Planche N°" & Me.Tag
		Dessin1.Titre = Me.Text
		
		Dessin1.Cadrage(Xmini, Xmaxi, Ymini, Ymaxi)
		
		
		' Près, the pick tolerance, scales with the drawing ratio (PréciRep 6 and RapportGlobal 2
		' give 3); a zero ratio falls back to 3 instead of dividing by zero.
		If Dessin1.RapportGlobal = 0 Then
			Près = 3
		Else
			Près = PréciRep / Dessin1.RapportGlobal
		End If
	End Sub
	''' <summary>
	''' Redoes Formatage's toolbar and Dessin1 layout without touching paper size or sheet number,
	''' lets Dessin1 adapt, then recomputes Près for the new ratio.
	''' </summary>
	Public Sub AdaptEcran()
		
		If Dessin1.LargeurPapier > Dessin1.HauteurPapier Then
			BarreOutils.Dock = System.Windows.Forms.DockStyle.Top
			Dessin1.Top = BarreOutils.Height
			Dessin1.Height = Me.ClientSize.Height - BarreOutils.Height
			Dessin1.Left = 0
			Dessin1.Width = Me.ClientSize.Width
		Else
			BarreOutils.Dock = System.Windows.Forms.DockStyle.Left
			Dessin1.Top = 0
			Dessin1.Height = Me.ClientSize.Height
			Dessin1.Left = BarreOutils.Width
			Dessin1.Width = Me.ClientSize.Width
		End If
		
		Dessin1.AdaptEcran()
		Près = PréciRep / Dessin1.RapportGlobal
	End Sub
	''' <summary>
	''' The form's Refresh also repaints the drawing: the box inside Dessin1, where everything is drawn,
	''' is not reached by the form's own invalidation.
	''' </summary>
	Public Overrides Sub Refresh()
		MyBase.Refresh()
		Dessin1.Refresh()
	End Sub
	Private Sub MnuCoteVerticale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteVerticale.Click
		' Vertical dimension: type 12, value the absolute Y difference; horizontal uses 11 and X,
		' oblique 1 and the true distance.
		OrientationCote = 12
		Cote1.Type = 12
		Cote1.Valeur = Math.Abs(Cote1.PointB.Y - Cote1.PointA.Y)
		If EntitésSélectionnées.Count > 0 Then
			' If the last selected entity is a Cote, found by comparing its full type name, it is
			' dropped from the selection before the edited dimension is stored.
			If EntitésSélectionnées(EntitésSélectionnées.Count).GetType.ToString = "Vallevo.ModuleGéométrie+Cote" Then EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
		End If
		
		RangerEdité(Cote1)
		Voir(Cote1)
		
	End Sub
	Private Sub MnuCoteHorizontale_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteHorizontale.Click
		OrientationCote = 11
		Cote1.Type = 11
		Cote1.Valeur = Math.Abs(Cote1.PointB.X - Cote1.PointA.X)
		If EntitésSélectionnées.Count > 0 Then
			If EntitésSélectionnées(EntitésSélectionnées.Count).GetType.ToString = "Vallevo.ModuleGéométrie+Cote" Then EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
		End If
		RangerEdité(Cote1)
		Voir(Cote1)
		
	End Sub
	Private Sub MnuCoteOblique_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteOblique.Click
		OrientationCote = 1
		Cote1.Type = 1
		Cote1.Valeur = DistPP(Cote1.PointA.Coor, Cote1.PointB.Coor)
		If EntitésSélectionnées.Count > 0 Then
			If EntitésSélectionnées(EntitésSélectionnées.Count).GetType.ToString = "Vallevo.ModuleGéométrie+Cote" Then EntitésSélectionnées.Remove(EntitésSélectionnées.Count)
		End If
		RangerEdité(Cote1)
		Voir(Cote1)
	End Sub
	Private Sub MnuCotePolice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCotePolice.Click
		
		AfficheInfoBulle("Editer une cote: Police de caractères")
		Me.HelpProvider1.SetHelpKeyword(Me, "Police de caractères (Editer une cote)")
		' Font is set before the dialog and read back whatever the result, so Cancel leaves Police
		' unchanged but the dimension is still stored and redrawn.
		FontDialog1.Font = Police
		FontDialog1.ShowDialog()
		Police = FontDialog1.Font
		Cote1.Police = Police
		EntitésSélectionnées = New Collection
		RangerEdité(Cote1)
		Voir(Cote1)
		
	End Sub
	Private Sub MnuCoteDécimales_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteDécimales.Click
		AfficheInfoBulle("Editer une cote: Nombre de décimales")
		Me.HelpProvider1.SetHelpKeyword(Me, "Nombre de décimales (Editer une cote)")
		Dim EdNombre As EditeurNombre = New EditeurNombre
		Dim Nbre As Integer
		Dim i As Integer
		' FormatCote is "0." followed by one "#" per decimal, so its length minus 2 is the count:
		' "0.##" gives 2.
		EdNombre.Compteur.Value = CDec(FormatCote.Length - 2)
		EdNombre.Text = "COTATION"
		EdNombre.Texte.Text = "Nombre de décimales par défaut"
		If EdNombre.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			Nbre = CInt(EdNombre.Compteur.Value)
			FormatCote = "0."
			' Rebuilds the format: 3 decimals give "0.###", 0 gives "0.".
			For i = 1 To Nbre
				FormatCote = FormatCote & "#"
			Next
			' Clearing Text, as MnuCoteTexte does for numeric text, lets the new format apply to
			' the value.
			Cote1.Text = ""
			Cote1.Format = FormatCote
			EntitésSélectionnées = New Collection
			RangerEdité(Cote1)
			Voir(Cote1)
		End If
		EdNombre.Dispose()
	End Sub
	Private Sub MnuCoteFlèches_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteFlèches.Click
		AfficheInfoBulle("Editer une cote: Taille des flèches")
		Me.HelpProvider1.SetHelpKeyword(Me, "Taille des flèches")
		Dim EdValeur As EditeurValeur = New EditeurValeur
		EdValeur.Nombre = TailleDesFlèches
		EdValeur.Text = "FLECHES"
		EdValeur.Cellule.Text = Format(TailleDesFlèches, "0")
		If EdValeur.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
			' CByte rounds the entry and throws OverflowException outside 0–255.
			TailleDesFlèches = CByte(EdValeur.Nombre)
			Cote1.TailleDesFlèches = TailleDesFlèches
			EntitésSélectionnées = New Collection
			RangerEdité(Cote1)
			Voir(Cote1)
		End If
		EdValeur.Dispose()
	End Sub
	Private Sub MnuCoteTexte_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteTexte.Click
		Dim ET As EditeurTexteCote
		AfficheInfoBulle("Texte de la cote")
		If Mode = "Cote" Then Me.HelpProvider1.SetHelpKeyword(Me, "Texte de cote")
		If Mode = "Editer cote" Then Me.HelpProvider1.SetHelpKeyword(Me, "Texte d' une cote (Modifier)")
		ET = New EditeurTexteCote
		If Mode = "Cote" Then ET.HelpProvider1.SetHelpKeyword(ET, "Texte de cote")
		If Mode = "Editer cote" Then ET.HelpProvider1.SetHelpKeyword(ET, "Texte d' une cote (Modifier)")
		' A text containing "absolu" is split: only the part before it goes to the box, e.g. "12
		' absolu" shows "12 ", and the check box is ticked.
		If InStr(Cote1.Text, "absolu") > 0 Then
			ET.TextBox1.Text = VB.Left(Cote1.Text, InStr(Cote1.Text, "absolu") - 1)
			ET.Absolu.Checked = True
		Else
			ET.TextBox1.Text = Cote1.Text
			ET.Absolu.Checked = False
		End If
		
		If ET.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Cote1.Text = ET.TextBox1.Text
		' With Cancel the old Text is kept and still goes through the clean-up below.
		If Cote1.Text Is Nothing Then ET.Dispose() : Exit Sub
		' Double quotes become two single quotes, and points become commas so "12.5" reads as
		' "12,5".
		Cote1.Text = Cote1.Text.Replace("""", "''")
		Cote1.Text = Cote1.Text.Replace(".", ",")
		If IsNumeric(Cote1.Text) Then
			' Numeric text is taken as a value instead: "12,5" sets Valeur to Numcara's result
			' times Unité and clears Text.
			Cote1.Valeur = Numcara(Cote1.Text) * Unité
			Cote1.Text = ""
		End If
		EntitésSélectionnées = New Collection
		RangerEdité(Cote1)
		Voir(Cote1)
		ET.Dispose()
	End Sub
	Private Sub MenuCotes_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuCotes.Popup
		' The current orientation's entry is disabled; an OrientationCote other than 1, 11 or 12
		' leaves all three as they were.
		Select Case OrientationCote
			Case 1
				MnuCoteOblique.Enabled = False
				MnuCoteHorizontale.Enabled = True
				MnuCoteVerticale.Enabled = True
			Case 11
				MnuCoteOblique.Enabled = True
				MnuCoteHorizontale.Enabled = False
				MnuCoteVerticale.Enabled = True
			Case 12
				MnuCoteOblique.Enabled = True
				MnuCoteHorizontale.Enabled = True
				MnuCoteVerticale.Enabled = False
		End Select
		' Only angle dimensions of type 32 or 33 show the complement entry.
		If Cote1.Type = 32 Or Cote1.Type = 33 Then
			MnuCoteComplément.Visible = True
		Else
			MnuCoteComplément.Visible = False
		End If
		If InStr(Cote1.Text, "absolu") > 0 Then MnuCoteAbsolu.Checked = True Else MnuCoteAbsolu.Checked = False
	End Sub
	Private Sub MnuCoteComplément_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuCoteComplément.Click
		' Swaps 32 and 33 and takes the complement to a full turn: 120 becomes 240, and a second
		' click restores 120.
		If Cote1.Type = 32 Then Cote1.Type = 33 Else If Cote1.Type = 33 Then Cote1.Type = 32
		Cote1.Valeur = 360 - Cote1.Valeur
		EntitésSélectionnées = New Collection
		RangerEdité(Cote1)
		Voir(Cote1)
	End Sub
	Private Sub MnuTextePolice_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTextePolice.Click
		
		AfficheInfoBulle("Editer un texte: Police de caractères")
		Me.HelpProvider1.SetHelpKeyword(Me, "Police de caractères (Editer un texte)")
		FontDialog1.Font = Police
		FontDialog1.ShowDialog()
		Police = FontDialog1.Font
		Texte1.Police = Police
		EntitésSélectionnées = New Collection
		RangerEdité(Texte1)
		Voir(Texte1)
		
	End Sub
	Private Sub MenuTexte_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuTexte.Popup
		' The entry names the action a click will do, not the current state.
		If Majuscule = True Then MnuTexteMajuscules.Text = "Accepter les minuscules" Else MnuTexteMajuscules.Text = "Imposer les MAJUSCULES"
	End Sub
	Private Sub MnuTexteMajuscules_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTexteMajuscules.Click
		AfficheInfoBulle("Editer un texte: Minuscule/Majuscule")
		Me.HelpProvider1.SetHelpKeyword(Me, "Minuscules (Editer un texte)")
		Majuscule = Not Majuscule
		If Majuscule = True Then
			' Chaine itself is not changed here, so switching back restores the case as typed.
			Texte1.Chaine = UCase(Chaine)
		Else
			Texte1.Chaine = Chaine
		End If
		EntitésSélectionnées = New Collection
		RangerEdité(Texte1)
		Voir(Texte1)
	End Sub
End Class
