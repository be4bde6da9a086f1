' Handles a click in one of the views for whichever drawing tool is active. It records which
' Géométrie items are visible and which are hidden as two lists of indexes. It stores the clicked
' point and the clicked view's matrix in shared fields, then runs the handler that matches the
' Mode string. Afterwards it rebuilds both lists from Géométrie, so they reflect any change the
' command made for the next click.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class QuatreVues
	Inherits System.Windows.Forms.Form
	
#Region "Déclaration des variables"
	
	''' <summary>
	''' Holds the 1-based Géométrie indexes that were visible at the last rebuild, while Effacés
	''' holds the rest. Together they cover every index from 1 to Count exactly once, so an empty
	''' Géométrie leaves both empty.
	''' </summary>
	Private Dans As New Collection
	Private Effacés As New Collection
#End Region
	
#Region "Traitement des évènements de la VueCourante."
	
	''' <summary>
	''' X, Y and Z are the clicked coordinates in the view Vue. For example, with three items where
	''' only item 2 is hidden, Dans becomes {1, 3} and Effacés becomes {2} before the command runs.
	''' </summary>
	Private Sub VueCliquée(ByVal Vue As Vue, ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
		
		' The wait cursor stays on while the command runs and is set back to the default as the
		' last step of this method.
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
		
		' The lists are replaced with new collections rather than appended to, so they hold only
		' the visibility state just before this click.
		Dans = New Collection
		Effacés = New Collection
        ' The loop starts at 1 because Géométrie is read with 1-based Item indexes, and each index
        ' goes into exactly one of the two lists.
        For I As Integer = 1 To Géométrie.Count
            If Géométrie.Item(I).Visible Then
				Dans.Add(I)
			Else
				Effacés.Add(I)
			End If
		Next 
		
        ' Mode must equal one of these strings exactly, including case and accents; any other
        ' value runs no command but still rebuilds the lists. Only the modes passed Vue and X, Y,
        ' Z get the clicked point.
        ' The clicked point, for the picks (Repère) of every tool, seen through the clicked view.
        Où = New Coordonnées(X, Y, Z) : Pclick = Où : MatriceVisée = Vue.Matrice
        ' Each Case runs a single handler and then leaves the Select; no Case falls through to the
        ' next one.
        Select Case Mode
            Case "Point pointage"
                PointPointage(Vue, X, Y, Z)
            Case "Point Milieu"
                PointMilieu()
            Case "Point Centre"
                PointCentre()
            Case "Point Extrémité"
                PointExtrémité()
            Case "Point projeté"
                ProjectionElément()
            Case "Point Intersection"
                PointIntersection()
            Case "Point/Plan"
                PointSurPlan()
            Case "Point/Elément"
                SurElément()
            Case "Droite 2 points"
                Droite2Points(Vue, X, Y, Z)
            Case "Droite parallèle"
                DroiteParallèle(Vue, X, Y, Z)
            Case "Droite perpendiculaire"
                DroitePerpendiculaire(Vue, X, Y, Z)
            Case "Droite Tangente"
                DroiteTangente()
            Case "Droite intersection"
                DroiteIntersection()
            Case "Cercle Axe+Point"
                CercleAxePoint(Vue, X, Y, Z)
            Case "Cercle 3 Points"
                Cercle3Points(Vue, X, Y, Z)
            Case "Cercle concentrique"
                CercleConcentrique()
            Case "Courbe de Bézier"
                CourbeBézier(Vue, X, Y, Z)
            ' The mode label and the handler name differ here, as they do for "Surface JaltaRio",
            ' "Remplacer Point Courbe MiCôSurf" and "MiCôPlan". Use both names when tracing a
            ' tool.
            Case "Courbe JaltaRio"
                CourbeDalrator(Vue, X, Y, Z)
            Case "Courbe intersection"
                CourbesIntersection()
            Case "Courbe hélice"
                CourbeHélice(Vue, X, Y, Z)
            Case "contour surface"
                ContourSurface()
            Case "génératrices surface"
                Génératrices()
            Case "Carreau de Bézier"
                SurfaceBézier()
            Case "Surface JaltaRio"
                SurfaceDalrator()
            Case "Tuyau"
                Tuyau()
            Case "Révolution"
                Révolution()
            Case "Moulure"
                Moulure()
            Case "Plan (Point & droite)"
                PlanPointDroite(Vue, X, Y, Z)
            Case "Plan 3 points"
                Plan3Points(Vue, X, Y, Z)
            Case "Plan de cercle"
                PlanCercle()
            Case "Plan parallèle"
                PlanParallèle(Vue, X, Y, Z)
            Case "Plan perpendiculaire"
                PlanPerpendiculaire()
            Case "MiCôPlan"
                PlancheDessin(Vue, X, Y, Z)
            ' These commands run with Dans and Effacés as they were built just before the Select,
            ' not with any state the command itself produces.
            Case "Effacer"
                Effacer()
            Case "Rappeler"
                Rappeler()
            Case "Supprimer"
                Supprimer()
            Case "Recadrer"
                SélectionnerCadre()
            Case "Perspective"
                PerspectivePlan()
            Case "Déplacer"
                Déplacer()
            Case "Déplacement Translation"
                DéplacementTranslation(Vue, X, Y, Z)
            Case "Déplacement Rotation"
                DéplacementRotation()
            Case "Déplacement Symétrie"
                DéplacementSymétrie()
            Case "Déplacement Balancement"
                DéplacementBalancement()
            Case "Déplacement Homothétie"
                DéplacementHomothétie(Vue, X, Y, Z)
            Case "Editer"
                Editer()
            Case "Editer Courbe JaltaRio"
                EditerCourbeDalrator()
            Case "Remplacer Point Courbe MiCôSurf"
                RemplacerPointCourbeTalroVel(Vue, X, Y, Z)
            Case "Editer Courbe Bézier"
                EditerCourbeBézier()
            Case "Remplacer Point Courbe Bézier"
                RemplacerPointCourbeBézier(Vue, X, Y, Z)
            Case "Editer Cercle"
                EditerCercle()
            Case "Editer centre"
                EditerCentre(Vue, X, Y, Z)
            Case "Editer Origine Cercle"
                EditerOrigineCercle()
            Case "Editer Extrémité Cercle"
                EditerExtrémitéCercle()
            Case "Editer Droite"
                EditerDroite()
            Case "Editer Origine Droite"
                EditerOrigineDroite(Vue, X, Y, Z)
            Case "Editer Extrémité Droite"
                EditerExtrémitéDroite(Vue, X, Y, Z)
            Case "Copier"
                Copier()
            Case "Commande"
                Commande()
            Case "Iso U"
                CourbeIsoU()
            Case "Iso V"
                CourbeIsoV()
        End Select		
		' The lists are built a second time because the command may have added, hidden or removed
		' items, and Dans and Effacés must match Géométrie before the next click.
		Dans = New Collection
		Effacés = New Collection
        For I As Integer = 1 To Géométrie.Count
            If Géométrie.Item(I).Visible Then
				Dans.Add(I)
			Else
				Effacés.Add(I)
			End If
		Next 
		' The cursor is restored only once the command has finished and both lists have been
		' rebuilt.
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
	End Sub
#End Region
	
End Class
