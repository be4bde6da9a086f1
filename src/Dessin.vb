Imports System.Math
Imports System.Drawing.Drawing2D

''' <summary>
''' This UserControl maps drawing coordinates to the screen through Matrice, RapportGlobal, H0, V0,
''' dH and dV. It also prints by reusing the same routines in millimetres.
''' </summary>
Public Class Dessin


    'VARIABLES

    Public Matrice(2, 2) As Double 'Matrice appliquée à la visée courante

    ''' <summary>
    ''' Entities whose transformed Z is within 1e-6 of Profondeur count as in the current plane.
    ''' </summary>
    Public Profondeur As Double

    Dim Bouger As Boolean 'Indique que l'on est en phase de déplacement dans la zone de dessin
    Dim Hdown, Vdown As Double 'Valeurs H et V du démarrage du mouvement

    Public ModeCapture As Boolean = False
    Dim Capturer As Boolean = False
    Dim x, y, dx, dy As Integer
    Public EchDessin As Double = 1
    Public EchEcran As Double = 1
    Public FacteurEcran As Double = 1
    Public Zoom As Double = 1
    Public LargeurPapier As Double = 297
    Public HauteurPapier As Double = 210
    Public RapportGlobal As Double = 1
    Public CentrageH, CentrageV As Double 'valeurs H et V pour lesquelles le focal est centré sur l'écran

    Public H0, V0 As Double 'Valeurs à ajouter aux coordonnées locales de l'objet courant pour trouver
    'la position à l'écran
    Public dH, dV As Double 'Valeurs de déplacement 
    Public Bordure As New Collection
    Public Titre As String
    Public VoirBordure As Boolean = True


    Dim Grille As New Collection
    Public EcartementDeGrille As Double = 10
    Public CadrillageActif As Boolean

    ''' <summary>
    ''' Dans and Hors hold indices into ModuleGlobal.Géométrie and are filled by DessineTout.
    ''' </summary>
    Public Dans As New Collection
    Public Hors As New Collection


    'EVENTS

    Public Event Cliqué(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    Public Event Bougée(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal H As Double, ByVal V As Double)
    Public Event Stopée()
    Public Event Zoomée(ByVal Rapport As Double)


    Public Sub New()

        InitializeComponent()
        AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown

    End Sub


    'PROCEDURES PRIVEES

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim VLg, VHt, FinH, FinV, NbCar, NbLignes As Single
        Dim Df As ModuleGéométrie.Droite
        Dim St As Object
        Dim Pn As New Pen(ModuleGlobal.CouleurRéférentiels)
        Dim SB As New SolidBrush(Color.White)
        Dim R As New SizeF(0, 0)
        Dim Cte As Cote
        Dim Txt As Texte
        Dim Znr As Zone
        Dim Sym As Symbole
        Dim FF As New Font("Arial", 8)


        ' H0 and V0 are both 0 until Cadrage or Reformater has positioned the sheet. DessineTout
        ' uses the same test.
        If Me.H0 = 0 And Me.V0 = 0 Then
            'La Picturebox n'est pas encore affichée, la variable H0 serait elle aussi à zéro,
            'alors les gestionnaires sont incapables de définir une matrice de transformation
            Exit Sub
        End If

        If CadrillageActif Then
            ' The grid is built once and cached. Later changes to EcartementDeGrille are ignored
            ' while Grille is not empty.
            If Me.Grille.Count = 0 Then Me.Grillager()


            Dim CrayonGrille As New Pen(CouleurLigneRappel)
            For Each Df In Me.Grille

                DessineSegment(Df, e.Graphics, CrayonGrille)
            Next Df
            CrayonGrille.Dispose()

        End If

        ' The H and V axis markers start at the mapped origin of the current view.
        VLg = Me.H0 + dH
        VHt = Me.V0 - dV
        FinH = VLg + ModuleGéométrie.AxeX.X
        FinV = VHt


        'on ajoute un repère en Bas et à gauche de l'écran,
        'en effet, sur la sortie imprimante, ils seraient reproduits sur la feuille de papier,
        'on marquerait donc le sens de l'axe y.

        R = e.Graphics.MeasureString("H", FF, New SizeF(500, 500), New StringFormat(), NbCar, NbLignes)  ' recherche des dimensions  du mot 
        e.Graphics.DrawLine(Pn, VLg, VHt, FinH, FinV)
        e.Graphics.FillRectangle(SB, FinH - R.Width / 2, FinV - R.Height / 2, R.Width, R.Height)
        e.Graphics.DrawString("H", FF, New SolidBrush(ModuleGlobal.CouleurRéférentiels), FinH - R.Width / 2, FinV - R.Height / 2)

        FinH = VLg
        FinV = VHt - ModuleGéométrie.AxeY.Y
        R = e.Graphics.MeasureString("V", FF, New SizeF(500, 500), New StringFormat(), NbCar, NbLignes)
        e.Graphics.DrawLine(Pn, VLg, VHt, FinH, FinV)
        e.Graphics.FillRectangle(SB, FinH - R.Width / 2, FinV - R.Height / 2, R.Width, R.Height)

        e.Graphics.DrawString("V", FF, New SolidBrush(ModuleGlobal.CouleurRéférentiels), FinH - R.Width / 2, FinV - R.Height / 2)

        DessineTout(e.Graphics)

        'Pour illustrer la figure sélectionnée
        For Each St In ModuleGlobal.EntitésSélectionnées
            ' A Rappel is skipped; the selected entries after it are still highlighted.
            If St.GetType.ToString = "Vallevo.ModuleGéométrie+Rappel" Then Continue For
            ' This writes Visible = True into the selected object itself, so a hidden entity
            ' becomes visible once it is selected.
            St.Visible = True
            Select Case St.GetType.ToString

                Case "Vallevo.ModuleGéométrie+Point3D"

                    Me.DessinePoint(CType(St, Point3D), e.Graphics, True)

                Case "Vallevo.ModuleGéométrie+Droite"

                    Me.DessineDroite(CType(St, Droite), e.Graphics, True)

                Case "Vallevo.ModuleGéométrie+Cercle"

                    Me.DessineCercle3(CType(St, Cercle), e.Graphics, True)

                Case "Vallevo.ModuleGéométrie+Bézier"

                    Me.DessineCourbeBézier(CType(St, Bézier), e.Graphics, True)

                Case "Vallevo.ModuleGéométrie+CourbeLT"

                    Me.dessineCourbeLT(CType(St, CourbeLT), e.Graphics, True)

                Case "Vallevo.ModuleGéométrie+Cote"

                    Cte = CType(St, Cote)

                    ' The red colour is stored in the Cote, not just used for this paint. It stays
                    ' red on later paints until something else resets Couleur.
                    Cte.Couleur = Color.Red
                    If Cte.Tag = Me.Parent.Tag Then Me.DessineCote(Cte, e.Graphics)

                Case "Vallevo.ModuleGéométrie+Texte"

                    Txt = CType(St, Texte)
                    Txt.Couleur = Color.Red
                    If Txt.Tag = Me.Parent.Tag Then Me.DessineTexte(Txt.Chaine, "", Txt.Position, Txt.Police, e.Graphics, Txt.Couleur, Txt.Alignement, False, False)

                Case "Vallevo.ModuleGéométrie+Zone"

                    Znr = CType(St, Zone)
                    If Znr.Tag = Me.Parent.Tag Then Me.DessineZone2D(Znr, e.Graphics, ModuleGlobal.IZoneCliquée, True)

                Case "Vallevo.ModuleGéométrie+Symbole"

                    Sym = CType(St, Symbole)
                    Me.DessineSymbole(Sym, e.Graphics, True)

            End Select
        Next St


    End Sub

    'METHODES PUBLIQUES

    Public Overrides Sub Refresh()

        ' This routes the control's Refresh to the box so the paint handler runs immediately.
        Me.PictureBox1.Refresh()

    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        Dim Blc As Coordonnées, R As Rectangle, G As Graphics, Pn As Pen, X1, Y1 As Double
        If Bouger Then
            'd'abord on teste le moyen de déplacer la figure à l'écran

            dH = dH + (e.X - Hdown)
            Hdown = e.X
            dV = dV - (e.Y - Vdown)
            Vdown = e.Y
            Me.Refresh()

        ElseIf ModeCapture And Capturer Then
            'Pour pouvoir capter une partie d'image
            'on trace d'abord le rectangle

            Pn = New Pen(Color.Blue)
            G = Me.PictureBox1.CreateGraphics

            ' The rectangle is normalised so dx and dy are never negative whichever way the mouse
            ' is dragged. MouseUp reuses x, y, dx and dy for the capture.
            If e.X > Hdown Then
                x = Hdown
                dx = e.X - Hdown
            Else
                x = e.X
                dx = Hdown - e.X
            End If
            If e.Y > Vdown Then
                y = Vdown
                dy = e.Y - Vdown
            Else
                y = e.Y
                dy = Vdown - e.Y
            End If
            R = New Rectangle(x, y, dx, dy)
            ' The repaint wipes the previous rubber band first. The new one is drawn on a
            ' temporary Graphics, so no paint keeps it.
            PictureBox1.Refresh()
            G.DrawRectangle(Pn, R)
            G.Dispose()
        Else

            ' This is the inverse of the screen mapping H = X·RapportGlobal + H0 + dH and V = V0 −
            ' (Y·RapportGlobal + dV). For example, H0=100, dH=20, RapportGlobal=2 and e.X=150 give
            ' X1=15. With V0=300, dV=10 and e.Y=90, Y1=100.
            X1 = (e.X - (Me.H0 + dH)) / Me.RapportGlobal
            Y1 = (Me.V0 - (e.Y + dV)) / Me.RapportGlobal

            If CadrillageActif Then
                ' Math.Round uses round-half-to-even, so a position exactly between two grid lines
                ' goes to the even multiple. EcartementDeGrille must be non-zero while
                ' CadrillageActif is set.
                X1 = Me.EcartementDeGrille * Round(X1 / Me.EcartementDeGrille)
                Y1 = Me.EcartementDeGrille * Round(Y1 / Me.EcartementDeGrille)

            End If

            Blc = New ModuleGéométrie.Coordonnées(X1, Y1, Profondeur)

            'coordonnées semi-globales de la position indiquée
            Blc = ModuleGéométrie.Replace(Blc, Matrice, Nothing)
            ' The event carries both coordinates after Replace with Matrice and the local H and V
            ' before it.
            RaiseEvent Bougée(Blc.X, Blc.Y, Blc.Z, X1, Y1)

        End If

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Blc As Coordonnées, X1, Y1 As Double

        'On mémorise le point de départ du mouvement (déplacement ou capture)
        Hdown = e.X
        Vdown = e.Y

        If ModeCapture Then
            'Le rectangle de capture part de ce point, MouseMove le trace et MouseUp l'enregistre
            Capturer = True
            Exit Sub
        End If

        If e.Button = Windows.Forms.MouseButtons.Middle Then
            'Le bouton du milieu déplace le dessin dans la fenêtre, le bouton droit reste au menu contextuel
            Bouger = True
            Exit Sub
        End If

        If Not e.Button = Windows.Forms.MouseButtons.Left Then Exit Sub

        ' The same inverse mapping and grid snap as MouseMove, so the clicked point is the one
        ' shown while moving.
        X1 = (e.X - (Me.H0 + dH)) / Me.RapportGlobal
        Y1 = (Me.V0 - (e.Y + dV)) / Me.RapportGlobal

        If CadrillageActif Then
            X1 = Me.EcartementDeGrille * Round(X1 / Me.EcartementDeGrille)
            Y1 = Me.EcartementDeGrille * Round(Y1 / Me.EcartementDeGrille)
        End If

        'Position écran du clic pour repérer la zone cliquée, par le dessin qui suit, avant que le clic soit transmis
        ModuleGlobal.ColonneClick = e.X
        ModuleGlobal.LigneClick = e.Y
        PictureBox1.Refresh()

        Blc = New ModuleGéométrie.Coordonnées(X1, Y1, Profondeur)

        'coordonnées semi-globales du point cliqué
        Blc = ModuleGéométrie.Replace(Blc, Matrice, Nothing)
        ModuleGlobal.Pclick = Blc
        RaiseEvent Cliqué(Blc.X, Blc.Y, Blc.Z, X1, Y1)

    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel


        Dim Rapport As Double

        ' A standard notch of 120 gives a factor of 1.12, and −120 gives 0.88. A Delta of −1000 or
        ' less would make the factor zero or negative.
        Rapport = (1000 + e.Delta) / 1000

        dH = dH * Rapport

        dV = dV * Rapport


        ' This scales about the picture box centre so the point under the centre stays fixed. For
        ' example, width 400, H0=300 and Rapport 1.12 give 200 + 100·1.12 = 312.
        H0 = Me.PictureBox1.Width / 2 + (H0 - Me.PictureBox1.Width / 2) * Rapport
        V0 = Me.PictureBox1.Height / 2 + (V0 - Me.PictureBox1.Height / 2) * Rapport
        Zoom = Zoom * Rapport
        ' Zooming out past 1 is refused. The view snaps back to the centred, unpanned sheet
        ' position set by Cadrage or Reformater.
        If Zoom < 1 Then
            Zoom = 1
            dH = 0
            dV = 0
            H0 = Me.CentrageH * EchEcran
            V0 = Me.CentrageV * EchEcran
        End If
        ' RapportGlobal converts drawing units into pixels. EchDessin gives sheet millimetres,
        ' EchEcran gives pixels per millimetre, and Zoom is the wheel factor.
        Me.RapportGlobal = EchDessin * EchEcran * Zoom
        RaiseEvent Zoomée(Me.RapportGlobal)

        Me.Refresh()


    End Sub

    Private Function DessineDroite(ByVal Drt As ModuleGéométrie.Droite, ByVal Graphique As Graphics, ByVal _
        Sélection As Boolean) As Boolean

        Dim Pn As New Pen(Drt.Couleur), Rc As Double
        Dim FH1, FV1, FH2, FV2, W0, W1, S(), VSp() As Single, I As Integer
        Dim S0, S1 As ModuleGéométrie.Point3D

        S0 = New Point3D(0, 0, 0)
        S1 = New Point3D(0, 0, 0)


        'bloc servant à ajuster proprement la largeur de trait

        If Graphique.PageUnit = GraphicsUnit.Millimeter Then
            ' When printing, the width stays in fractional millimetres. On screen it is rounded to
            ' whole pixels. Largeur·0.1 is then scaled by Zoom and EchEcran.
            Pn.Width = Drt.Largeur * 0.1 * Zoom * EchEcran
        Else
            Pn.Width = Round(Drt.Largeur * 0.1 * Zoom * EchEcran)
        End If

        If Drt.Style Is Nothing Then
            Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Else
            ReDim S(UBound(Drt.Style))

            For I = 0 To UBound(Drt.Style)
                If Graphique.PageUnit = GraphicsUnit.Millimeter Then
                    ' GDI+ dash lengths are multiples of the pen width, so dividing by the width
                    ' keeps the dashes at their nominal length.
                    S(I) = Drt.Style(I) / Pn.Width
                Else

                    S(I) = EchEcran * Drt.Style(I) * Zoom
                    ' For pens 1 pixel wide or less, the scaled lengths are used without dividing.
                    If Pn.Width > 1 Then S(I) = S(I) / Pn.Width
                End If
            Next I
            Pn.DashPattern = S
        End If

        'La distance réelle à l'écran est simplement obtenue en multipliant ces
        'coordonnées 3D par un facteur d'échelle.

        S0.Coor = ModuleGéométrie.Déplace(Drt.Pt0, Matrice, Nothing)
        S1.Coor = ModuleGéométrie.Déplace(Drt.Pt1, Matrice, Nothing)

        '12-01-2007 on affine le test pour tracer ou non!!!

        If Abs(S0.Z - Me.Profondeur) > 0.000001 Or Abs(S1.Z - Me.Profondeur) > 0.000001 Then


            DessineDroite = False
            ' Off-plane lines are never printed. On screen they appear dashed in CouleurEffacé
            ' only when Voir3D is set.
            If Graphique.PageUnit = GraphicsUnit.Millimeter Or Not ModuleGlobal.Voir3D Then
                'a l'impression on ne trace rien
                Exit Function
            End If
            Pn.Color = ModuleGlobal.CouleurEffacé
            Pn.Width = Zoom
            VSp = {EchEcran * ModuleGlobal.StylePointillé(0), EchEcran * ModuleGlobal.StylePointillé(1)}
            Pn.DashPattern = VSp


        Else
            DessineDroite = True
        End If

        ' Hidden lines are never printed. On screen they appear in CouleurEffacé only when
        ' VoirEffacés is set.
        If Not Drt.Visible Then

            DessineDroite = False
            If Graphique.PageUnit = GraphicsUnit.Millimeter Then
                'a l'impression on ne trace rien
                Exit Function
            ElseIf ModuleGlobal.VoirEffacés Then
                Pn.Color = ModuleGlobal.CouleurEffacé
            Else
                Exit Function
            End If

        End If

        ' The mode tests compare exact strings with ModuleGlobal.Mode. A greyed line still draws,
        ' but returns False so DessineTout files it under Hors, not Dans.
        If ModuleGlobal.Mode = "Assembler une figure" And Drt.Lien > 0 Then
            DessineDroite = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Eclater une figure" And Drt.Lien = 0 Then
            DessineDroite = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Figure à Modifier" And Drt.Lien = 0 Then
            DessineDroite = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Ajouter/Supprimer" And Not Drt.Lien = ModuleGlobal.FigureCourante And Drt.Lien > 0 Then
            DessineDroite = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Figure à fusionner" And Drt.Lien = 0 Then
            DessineDroite = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Fusionner figures" And (Drt.Lien = 0 Or Drt.Lien = ModuleGlobal.FigureCourante) Then
            DessineDroite = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        ' The selection colour overrides greying but leaves the return value as computed.
        If Sélection Then Pn.Color = Color.Red


        ' u0 and u1 limit the drawn part along Pt0→Pt1. u = 0 is S0 and u = 1 is S1, and values
        ' outside [0,1] extend past the ends.
        FH1 = (Drt.u0 * (S1.X - S0.X) + S0.X) * Me.RapportGlobal + Me.H0 + Me.dH
        FH2 = (Drt.u1 * (S1.X - S0.X) + S0.X) * Me.RapportGlobal + Me.H0 + Me.dH

        FV1 = Me.V0 - ((Drt.u0 * (S1.Y - S0.Y) + S0.Y) * Me.RapportGlobal + Me.dV)
        FV2 = Me.V0 - ((Drt.u1 * (S1.Y - S0.Y) + S0.Y) * Me.RapportGlobal + Me.dV)


        Graphique.DrawLine(Pn, FH1, FV1, FH2, FV2)

        If Sélection Then

            ' A width of 0 always draws the thinnest line the device can show, whatever the zoom.
            Pn.Width = 0

            Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Graphique.DrawEllipse(Pn, New RectangleF(FH1 - 3, FV1 - 3, 6, 6))

            ' The arrow head sits at the u1 end. It reaches back 3.46·TailleDesPoints along the
            ' line and spreads TailleDesPoints to each side, measured in screen units.
            Rc = Sqrt((FH2 - FH1) ^ 2 + (FV2 - FV1) ^ 2)
            W0 = FH2 - (3.46 * TailleDesPoints / Rc * (FH2 - FH1) + TailleDesPoints / Rc * (FV2 - FV1))
            W1 = FV2 - 3.46 * TailleDesPoints / Rc * (FV2 - FV1) + TailleDesPoints / Rc * (FH2 - FH1)
            Graphique.DrawLine(Pn, FH2, FV2, W0, W1)
            W0 = FH2 - 3.46 * TailleDesPoints / Rc * (FH2 - FH1) + TailleDesPoints / Rc * (FV2 - FV1)
            W1 = FV2 - (3.46 * TailleDesPoints / Rc * (FV2 - FV1) + TailleDesPoints / Rc * (FH2 - FH1))
            Graphique.DrawLine(Pn, FH2, FV2, W0, W1)

        End If


        Pn.Dispose()

    End Function

    Private Function DessinePoint(ByVal Pt As ModuleGéométrie.Point3D, ByVal Graphique As Graphics, ByVal Sélection As Boolean) As Boolean

        Dim Pn As New Pen(Pt.Couleur), Blc As Coordonnées

        ' From here on, any failing line is skipped and the function carries on. If a failure
        ' happens before DessinePoint is assigned, the result is False.
        Blc = ModuleGéométrie.Déplace(Pt.Coor, Matrice, Nothing)

        'la sous programme est trop complexe dans la structure, tente de corriger le soucis du point à l'infini
        'qui génère une erreurr! le pd du pointer est parti d'un .5 en position 0+0*1e-13
        'donc convertit en mm donneun point à l'infini, ce erreur plénière sera générale...
        On Error Resume Next

        If Abs(Blc.Z - Me.Profondeur) > 0.000001 Then

            DessinePoint = False
            If Graphique.PageUnit = GraphicsUnit.Millimeter Or Not ModuleGlobal.Voir3D Then
                'a l'impression on ne trace rien
                Exit Function
            End If
            Pn.Color = ModuleGlobal.CouleurEffacé

        Else

            DessinePoint = True

        End If

        If Not Pt.Visible Then

            DessinePoint = False
            If Graphique.PageUnit = GraphicsUnit.Millimeter Then
                'a l'impression on ne trace rien
                Exit Function
            ElseIf ModuleGlobal.VoirEffacés Then
                Pn.Color = ModuleGlobal.CouleurEffacé
            Else
                Exit Function
            End If

        End If

        If ModuleGlobal.Mode = "Assembler une figure" And Pt.Lien > 0 Then
            DessinePoint = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Eclater une figure" And Pt.Lien = 0 Then
            DessinePoint = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Figure à Modifier" And Pt.Lien = 0 Then
            DessinePoint = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Ajouter/Supprimer" And Not Pt.Lien = ModuleGlobal.FigureCourante And Pt.Lien > 0 Then
            DessinePoint = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Figure à fusionner" And Pt.Lien = 0 Then
            DessinePoint = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Fusionner figures" And (Pt.Lien = 0 Or Pt.Lien = ModuleGlobal.FigureCourante) Then
            DessinePoint = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If


        If Sélection Then
            Pn.Color = Color.Red
        End If

        Pn.Width = 0.1 * Zoom * EchEcran
        Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

        Dim FH1, FH2, FV1, FV2 As Single

        ' The point is drawn as a cross whose arms span TailleDesPoints·Zoom·EchEcran, centred on
        ' the mapped position.
        FH1 = Me.H0 + dH + Blc.X * Me.RapportGlobal - TailleDesPoints * Zoom * EchEcran / 2
        FV1 = Me.V0 - (dV + Blc.Y * Me.RapportGlobal)
        FH2 = Me.H0 + dH + Blc.X * Me.RapportGlobal + TailleDesPoints * Zoom * EchEcran / 2
        FV2 = FV1

        Graphique.DrawLine(Pn, FH1, FV1, FH2, FV2)

        FH1 = Me.H0 + dH + Blc.X * Me.RapportGlobal
        FV1 = Me.V0 - (dV + Blc.Y * Me.RapportGlobal + TailleDesPoints * Zoom * EchEcran / 2)
        FH2 = FH1
        FV2 = Me.V0 - (dV + Blc.Y * Me.RapportGlobal - TailleDesPoints * Zoom * EchEcran / 2)

        Graphique.DrawLine(Pn, FH1, FV1, FH2, FV2)

        Pn.Dispose()


    End Function


    Private Function DessineCercle3(ByVal Crc As ModuleGéométrie.Cercle, ByVal Graphique As Graphics, ByVal _
        Sélection As Boolean) As Boolean

        Dim Pn As New Pen(Crc.Couleur), Tracer As Boolean
        Dim N As Integer
        Dim Blc, Nrm As ModuleGéométrie.Coordonnées, Pts() As PointF

        'Un cercle sans rayon n'a pas de points à tracer
        If Crc.Points Is Nothing Then Exit Function
        N = Crc.Points.Count
        If N < 2 Then Exit Function

        RègleTrait(Pn, Crc.Largeur, Crc.Style, Graphique)

        ' The circle lies in the sheet when its centre is at Profondeur and its normal, row 2 of
        ' its Matrice, is seen along the depth axis: the same test as ListeEffacés.
        Blc = ModuleGéométrie.Déplace(Crc.Centre.Coor, Matrice, Nothing)
        Nrm = ModuleGéométrie.Déplace(New ModuleGéométrie.Coordonnées(Crc.Matrice(2, 0), Crc.Matrice(2, 1), Crc.Matrice(2, 2)), Matrice, Nothing)

        DessineCercle3 = ÉtatDuTracé(Pn, Abs(Blc.Z - Me.Profondeur) > 0.000001 Or Abs(Nrm.X) > 0.000001 Or Abs(Nrm.Y) > 0.000001, _
            Crc.Visible, Crc.Lien, Graphique, Sélection, Tracer)
        If Not Tracer Then Exit Function

        'Le cercle est tracé par ses points d'affichage ramenés dans la visée courante
        Pts = PointsÉcran(Crc.Points)

        Graphique.DrawLines(Pn, Pts)

        If Sélection Then

            Pn.Width = 0
            Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Graphique.DrawEllipse(Pn, New RectangleF(Pts(0).X - 3, Pts(0).Y - 3, 6, 6))

            ' The arrow head at Alpha1 follows the last chord, as DessineDroite does at u1.
            DessinePointe(Pn, Graphique, Pts(N - 2), Pts(N - 1))

        End If

        Pn.Dispose()

    End Function

    Private Function DessineCourbeBézier(ByVal Bz As ModuleGéométrie.Bézier, ByVal Graphique As Graphics, ByVal _
        Sélection As Boolean) As Boolean

        Dim Pn As New Pen(Bz.Couleur), Tracer As Boolean
        Dim S() As Single, I, N As Integer
        Dim Blc As ModuleGéométrie.Coordonnées, Pts() As PointF

        'Une courbe non validée n'a pas de lieu à tracer
        If Bz.Lieu Is Nothing Then Exit Function
        N = Bz.Lieu.Count
        If N < 2 Then Exit Function

        RègleTrait(Pn, Bz.Largeur, Bz.Style, Graphique)

        ' The curve lies in the sheet when every control point is at Profondeur, as ListeEffacés
        ' tests it.
        DessineCourbeBézier = ÉtatDuTracé(Pn, Not DansLaFeuille(Bz.Réseau), Bz.Visible, Bz.Lien, Graphique, Sélection, Tracer)
        If Not Tracer Then Exit Function

        'La courbe est tracée par les points de son lieu ramenés dans la visée courante
        Pts = PointsÉcran(Bz.Lieu)

        Graphique.DrawLines(Pn, Pts)

        If Sélection Then

            Pn.Width = 0
            Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Graphique.DrawEllipse(Pn, New RectangleF(Pts(0).X - 3, Pts(0).Y - 3, 6, 6))

            DessinePointe(Pn, Graphique, Pts(N - 2), Pts(N - 1))

            'Le polygone de contrôle (Réseau) est ajouté en trait mixte
            ' A style array still at its zero default cannot make a dash pattern; the polygon is then
            ' drawn solid.
            On Error Resume Next
            If Not Bz.StyleRéseau Is Nothing Then
                ReDim S(UBound(Bz.StyleRéseau))
                For I = 0 To UBound(Bz.StyleRéseau)
                    S(I) = EchEcran * Bz.StyleRéseau(I) * Zoom
                Next I
                Pn.DashPattern = S
            End If

            If Bz.Réseau.Count > 1 Then
                ReDim Pts(Bz.Réseau.Count - 1)
                For I = 1 To Bz.Réseau.Count
                    Blc = ModuleGéométrie.Déplace(Bz.Réseau(I), Matrice, Nothing)
                    Pts(I - 1) = New PointF(Blc.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Blc.Y * Me.RapportGlobal + Me.dV))
                    Graphique.DrawRectangle(Pn, Pts(I - 1).X - 2, Pts(I - 1).Y - 2, 4, 4)
                Next I
                Graphique.DrawLines(Pn, Pts)
            End If

        End If

        Pn.Dispose()

    End Function

    Private Function dessineCourbeLT(ByVal Crb As ModuleGéométrie.CourbeLT, ByVal Graphique As Graphics, ByVal _
        Sélection As Boolean) As Boolean

        Dim Pn As New Pen(Crb.Couleur), Tracer As Boolean
        Dim FH1, FV1 As Single, I, N As Integer
        Dim Blc, T As ModuleGéométrie.Coordonnées, Pts() As PointF
        Dim Tg As ModuleGéométrie.Droite

        'Une courbe non validée n'a pas de points à tracer
        If Crb.Points Is Nothing Then Exit Function
        N = Crb.Points.Count
        If N < 2 Then Exit Function

        RègleTrait(Pn, Crb.Largeur, Crb.Style, Graphique)

        ' The curve lies in the sheet when every point of its Lieu is at Profondeur, as
        ' ListeEffacés tests it.
        dessineCourbeLT = ÉtatDuTracé(Pn, Not DansLaFeuille(Crb.Lieu), Crb.Visible, Crb.Lien, Graphique, Sélection, Tracer)
        If Not Tracer Then Exit Function

        'La courbe est tracée par ses points d'affichage ramenés dans la visée courante
        Pts = PointsÉcran(Crb.Points)

        Graphique.DrawLines(Pn, Pts)

        If Sélection Then

            Pn.Width = 0
            Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

            DessinePointe(Pn, Graphique, Pts(N - 2), Pts(N - 1))

            'Les points de passage sont marqués d'un rond
            For I = 1 To Crb.Lieu.Count
                Blc = ModuleGéométrie.Déplace(Crb.Lieu(I), Matrice, Nothing)
                FH1 = Blc.X * Me.RapportGlobal + Me.H0 + Me.dH
                FV1 = Me.V0 - (Blc.Y * Me.RapportGlobal + Me.dV)
                Graphique.DrawEllipse(Pn, New RectangleF(FH1 - 3, FV1 - 3, 6, 6))
            Next I

            ' Each interval I shows its start tangent at Lieu(I) and its end tangent at Lieu(I + 1),
            ' as the handles Lieu(I) + Tangentes0(I)/2 and Lieu(I + 1) − Tangentes1(I)/2 that the
            ' curve editor drags.
            If Not Crb.Tangentes0 Is Nothing Then
                For I = 1 To Crb.Tangentes0.Count
                    T = Crb.Lieu(I)
                    Tg = New ModuleGéométrie.Droite(0, 1)
                    Tg.Pt0 = T
                    Tg.Pt1 = New ModuleGéométrie.Coordonnées(T.X + Crb.Tangentes0(I).X / 2, T.Y + Crb.Tangentes0(I).Y / 2, T.Z + Crb.Tangentes0(I).Z / 2)
                    DessineTangente(Tg, ModuleGlobal.CouleurTangente, Graphique)
                Next I
            End If

            If Not Crb.Tangentes1 Is Nothing Then
                For I = 1 To Crb.Tangentes1.Count
                    T = Crb.Lieu(I + 1)
                    Tg = New ModuleGéométrie.Droite(0, 1)
                    Tg.Pt0 = T
                    Tg.Pt1 = New ModuleGéométrie.Coordonnées(T.X - Crb.Tangentes1(I).X / 2, T.Y - Crb.Tangentes1(I).Y / 2, T.Z - Crb.Tangentes1(I).Z / 2)
                    DessineTangente(Tg, ModuleGlobal.CouleurTangente, Graphique)
                Next I
            End If

        End If

        Pn.Dispose()

    End Function

    ''' <summary>
    ''' The pen width and dashes of an element drawn by its points (DessineCercle3,
    ''' DessineCourbeBézier, dessineCourbeLT), from its Largeur and Style, as DessineDroite sets a
    ''' line's.
    ''' </summary>
    Private Sub RègleTrait(ByVal Pn As Pen, ByVal Largeur As Single, ByVal Style() As Single, ByVal Graphique As Graphics)

        Dim S() As Single, I As Integer

        'bloc servant à ajuster proprement la largeur de trait

        If Graphique.PageUnit = GraphicsUnit.Millimeter Then
            Pn.Width = Largeur * 0.1 * Zoom * EchEcran
        Else
            Pn.Width = Round(Largeur * 0.1 * Zoom * EchEcran)
        End If

        If Style Is Nothing Then
            Pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Else
            ReDim S(UBound(Style))

            For I = 0 To UBound(Style)
                If Graphique.PageUnit = GraphicsUnit.Millimeter Then
                    S(I) = Style(I) / Pn.Width
                Else

                    S(I) = EchEcran * Style(I) * Zoom
                    If Pn.Width > 1 Then S(I) = S(I) / Pn.Width
                End If
            Next I
            Pn.DashPattern = S
        End If

    End Sub

    ''' <summary>
    ''' The pen colour of an element drawn by its points, as DessineDroite sets a line's: out of the
    ''' sheet (HorsFeuille) dashed in CouleurEffacé, hidden in CouleurEffacé, greyed by the figure
    ''' modes, red when selected. Tracer is False when there is nothing to draw (out of the sheet
    ''' without Voir3D, hidden without VoirEffacés, either when printing). The result is what the
    ''' drawing function returns: True only for an element in the sheet, visible and not greyed.
    ''' </summary>
    Private Function ÉtatDuTracé(ByVal Pn As Pen, ByVal HorsFeuille As Boolean, ByVal Visible As Boolean, ByVal Lien As Long, _
        ByVal Graphique As Graphics, ByVal Sélection As Boolean, ByRef Tracer As Boolean) As Boolean

        Dim VSp() As Single

        Tracer = False

        If HorsFeuille Then

            ÉtatDuTracé = False
            If Graphique.PageUnit = GraphicsUnit.Millimeter Or Not ModuleGlobal.Voir3D Then
                'a l'impression on ne trace rien
                Exit Function
            End If
            Pn.Color = ModuleGlobal.CouleurEffacé
            Pn.Width = Zoom
            VSp = {EchEcran * ModuleGlobal.StylePointillé(0), EchEcran * ModuleGlobal.StylePointillé(1)}
            Pn.DashPattern = VSp

        Else
            ÉtatDuTracé = True
        End If

        If Not Visible Then

            ÉtatDuTracé = False
            If Graphique.PageUnit = GraphicsUnit.Millimeter Then
                'a l'impression on ne trace rien
                Exit Function
            ElseIf ModuleGlobal.VoirEffacés Then
                Pn.Color = ModuleGlobal.CouleurEffacé
            Else
                Exit Function
            End If

        End If

        If ModuleGlobal.Mode = "Assembler une figure" And Lien > 0 Then
            ÉtatDuTracé = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Eclater une figure" And Lien = 0 Then
            ÉtatDuTracé = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Figure à Modifier" And Lien = 0 Then
            ÉtatDuTracé = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Ajouter/Supprimer" And Not Lien = ModuleGlobal.FigureCourante And Lien > 0 Then
            ÉtatDuTracé = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Figure à fusionner" And Lien = 0 Then
            ÉtatDuTracé = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If ModuleGlobal.Mode = "Fusionner figures" And (Lien = 0 Or Lien = ModuleGlobal.FigureCourante) Then
            ÉtatDuTracé = False
            Pn.Color = ModuleGlobal.CouleurEffacé
        End If

        If Sélection Then Pn.Color = Color.Red

        Tracer = True

    End Function

    ''' <summary>
    ''' True when every point of Points, brought into the current view, is at Profondeur: the test
    ''' ListeEffacés makes for a curve.
    ''' </summary>
    Private Function DansLaFeuille(ByVal Points As Collection) As Boolean

        Dim Blc As ModuleGéométrie.Coordonnées, I As Integer

        DansLaFeuille = True
        For I = 1 To Points.Count
            Blc = ModuleGéométrie.Déplace(Points(I), Matrice, Nothing)
            If Abs(Blc.Z - Me.Profondeur) > 0.000001 Then DansLaFeuille = False
        Next I

    End Function

    ''' <summary>
    ''' The points of a collection of Coordonnées brought into the current view, in screen units.
    ''' </summary>
    Private Function PointsÉcran(ByVal Points As Collection) As PointF()

        Dim Blc As ModuleGéométrie.Coordonnées, I As Integer, Pts(Points.Count - 1) As PointF

        For I = 1 To Points.Count
            Blc = ModuleGéométrie.Déplace(Points(I), Matrice, Nothing)
            Pts(I - 1) = New PointF(Blc.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Blc.Y * Me.RapportGlobal + Me.dV))
        Next I
        Return Pts

    End Function

    ''' <summary>
    ''' The arrow head DessineDroite draws at u1, here at Bout, following the chord from Avant: it
    ''' reaches back 3.46·TailleDesPoints along it and spreads TailleDesPoints to each side.
    ''' </summary>
    Private Sub DessinePointe(ByVal Pn As Pen, ByVal Graphique As Graphics, ByVal Avant As PointF, ByVal Bout As PointF)

        Dim FH1, FV1, FH2, FV2, W0, W1 As Single, Rc As Double

        FH1 = Avant.X
        FV1 = Avant.Y
        FH2 = Bout.X
        FV2 = Bout.Y
        Rc = Sqrt((FH2 - FH1) ^ 2 + (FV2 - FV1) ^ 2)
        W0 = FH2 - (3.46 * TailleDesPoints / Rc * (FH2 - FH1) + TailleDesPoints / Rc * (FV2 - FV1))
        W1 = FV2 - 3.46 * TailleDesPoints / Rc * (FV2 - FV1) + TailleDesPoints / Rc * (FH2 - FH1)
        Graphique.DrawLine(Pn, FH2, FV2, W0, W1)
        W0 = FH2 - 3.46 * TailleDesPoints / Rc * (FH2 - FH1) + TailleDesPoints / Rc * (FV2 - FV1)
        W1 = FV2 - (3.46 * TailleDesPoints / Rc * (FV2 - FV1) + TailleDesPoints / Rc * (FH2 - FH1))
        Graphique.DrawLine(Pn, FH2, FV2, W0, W1)

    End Sub

    Private Sub DessineTangente(ByVal Drt As ModuleGéométrie.Droite, ByVal Couleur As Color, ByVal Graphique As Graphics)

        Dim Pn As New Pen(Couleur), W0, W1, Rc As Single
        Dim S0, S1 As New ModuleGéométrie.Point3D(0, 0, 0)

        Pn.DashStyle = Drawing2D.DashStyle.Solid

        S0.Coor = ModuleGéométrie.Déplace(Drt.Pt0, Matrice, Nothing)
        S1.Coor = ModuleGéométrie.Déplace(Drt.Pt1, Matrice, Nothing)

        'La distance réelle à l'écran est simplement obtenue en multipliant ces
        'coordonnées 3D par un facteur d'échelle.

        Dim FH1, FH2, FV1, FV2 As Single

        FH1 = (Drt.u0 * (S1.X - S0.X) + S0.X) * Me.RapportGlobal + Me.H0 + Me.dH
        FH2 = (Drt.u1 * (S1.X - S0.X) + S0.X) * Me.RapportGlobal + Me.H0 + Me.dH

        FV1 = Me.V0 - ((Drt.u0 * (S1.Y - S0.Y) + S0.Y) * Me.RapportGlobal + Me.dV)
        FV2 = Me.V0 - ((Drt.u1 * (S1.Y - S0.Y) + S0.Y) * Me.RapportGlobal + Me.dV)

        Pn.Width = 0

        Graphique.DrawLine(Pn, FH1, FV1, FH2, FV2)
        Pn.Width = 0
        Pn.Color = Couleur

        ' W0 and W1 become a 12-unit vector pointing from the end back toward the start. The two
        ' head strokes are offset sideways by a third of it.
        W0 = FH1 - FH2
        W1 = FV1 - FV2

        Rc = Sqrt(W0 ^ 2 + W1 ^ 2)
        W0 = W0 * 12 / Rc
        W1 = W1 * 12 / Rc


        FH1 = FH2 + W0 - W1 / 3
        FV1 = FV2 + W1 + W0 / 3

        Graphique.DrawLine(Pn, FH1, FV1, FH2, FV2)


        FH1 = FH2 + W0 + W1 / 3
        FV1 = FV2 + W1 - W0 / 3

        Graphique.DrawLine(Pn, FH1, FV1, FH2, FV2)

        Pn.Dispose()


    End Sub

    Private Sub DessineZoneOld(ByVal Zn As ModuleGéométrie.Zone, ByVal Graphique As Graphics, ByVal Indice As Integer, _
    Optional ByVal Sélection As Boolean = False)

        Dim Drt As Droite, Cir As Cercle, j As Integer

        Dim MonGraphicsPath As System.Drawing.Drawing2D.GraphicsPath
        Dim Tmp As String, Ptét As ModuleGéométrie.Point3D, Bz As ModuleGéométrie.Bézier, Crb As ModuleGéométrie.CourbeLT, l As Integer
        Dim X As PointF, Y As PointF
        Dim Icl As Object


        'La zone est définie par seulement trois couleurs, on y ajoute une transparence.
        If Zn.Couleur.Equals(Color.Empty) _
      Then Zn.Couleur = ModuleGlobal.CouleurParDéfaut
        Dim Brosse As New SolidBrush(Zn.Couleur)
        Brosse.Color = Drawing.Color.FromArgb(Zn.Transparence, Brosse.Color.R, Brosse.Color.G, Brosse.Color.B)

        'l'accumulation des éléments sera obtenue avec la class GraphicsPath

        MonGraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()

        Ptét = New ModuleGéométrie.Point3D(0, 0, 0) 'pour repéer le dernier point, en cas d'obstacle.
        For Each Icl In Zn.Contour
            Tmp = Icl.GetType.ToString
            Select Case Tmp

                Case "Vallevo.ModuleGéométrie+Droite"
                    Drt = CType(Monter(Icl, Matrice, Nothing), ModuleGéométrie.Droite)

                    If (ModuleGéométrie.DistPP(Ptét.Coor, Drt.Origine.Coor) < ModuleGéométrie.DistPP(Ptét.Coor, Drt.Extrémité.Coor)) Then

                        X = New PointF(Drt.Pt0.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Drt.Pt0.Y * Me.RapportGlobal + Me.dV))
                        Y = New PointF(Drt.Pt1.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Drt.Pt1.Y * Me.RapportGlobal + Me.dV))
                        Ptét = New ModuleGéométrie.Point3D(Drt.Pt1)

                    Else

                        Y = New PointF(Drt.Pt0.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Drt.Pt0.Y * Me.RapportGlobal + Me.dV))
                        X = New PointF(Drt.Pt1.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Drt.Pt1.Y * Me.RapportGlobal + Me.dV))
                        Ptét = New ModuleGéométrie.Point3D(Drt.Pt1)

                    End If

                    MonGraphicsPath.AddLine(X, Y)
                Case "Vallevo.ModuleGéométrie+Cercle"

                    Cir = CType(Monter(Icl, Matrice, Nothing), ModuleGéométrie.Cercle)

                    ' The element is walked forward when its first point is closer to the previous
                    ' end point than its last point is. Because Ptét starts at the origin, the
                    ' first element's direction depends on which of its ends is nearer (0,0,0).
                    If (ModuleGéométrie.DistPP(Ptét.Coor, Cir.Points.Item(1)) < ModuleGéométrie.DistPP(Ptét.Coor, Cir.Points.Item(Cir.Points.Count))) Then
                        'le premier segment du cercle est trop proche du dernier point du dernier élément,
                        'on trace le cercle dans l'autres sens
                        For j = 1 To Cir.Points.Count - 1

                            X = New System.Drawing.PointF((Cir.Points.Item(j).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Cir.Points.Item(j).Y * Me.RapportGlobal + Me.dV)))
                            Y = New System.Drawing.PointF((Cir.Points.Item(j + 1).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Cir.Points.Item(j + 1).Y * Me.RapportGlobal + Me.dV)))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j

                        Ptét = New ModuleGéométrie.Point3D(Cir.Points.Item(Cir.Points.Count))

                    Else

                        For j = Cir.Points.Count To 2 Step -1


                            X = New System.Drawing.PointF((Cir.Points.Item(j).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Cir.Points.Item(j).Y * Me.RapportGlobal + Me.dV)))
                            Y = New System.Drawing.PointF((Cir.Points.Item(j - 1).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Cir.Points.Item(j - 1).Y * Me.RapportGlobal + Me.dV)))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j
                        Ptét = New ModuleGéométrie.Point3D(Cir.Points.Item(Cir.Points.Count))
                    End If

                Case "Vallevo.ModuleGéométrie+Bézier"

                    Bz = CType(Monter(Icl, Matrice, Nothing), ModuleGéométrie.Bézier)


                    If (ModuleGéométrie.DistPP(Ptét.Coor, Bz.Lieu.Item(1)) < ModuleGéométrie.DistPP(Ptét.Coor, Bz.Lieu.Item(Bz.Lieu.Count))) Then
                        'le premier segment du cercle est trop proche du dernier point du dernier élément,
                        'on trace le cercle dans l'autres sens
                        For j = 1 To Bz.Lieu.Count - 1


                            X = New System.Drawing.PointF((Bz.Lieu.Item(j).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Bz.Lieu.Item(j).Y * Me.RapportGlobal + Me.dV)))
                            Y = New System.Drawing.PointF((Bz.Lieu.Item(j + 1).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Bz.Lieu.Item(j + 1).Y * Me.RapportGlobal + Me.dV)))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j

                        Ptét = New ModuleGéométrie.Point3D(Bz.Lieu.Item(Bz.Lieu.Count))

                    Else

                        For j = Bz.Lieu.Count To 2 Step -1


                            X = New System.Drawing.PointF((Bz.Lieu.Item(j).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Bz.Lieu.Item(j).Y * Me.RapportGlobal + Me.dV)))
                            Y = New System.Drawing.PointF((Bz.Lieu.Item(j - 1).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Bz.Lieu.Item(j - 1).Y * Me.RapportGlobal + Me.dV)))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j
                        Ptét = New ModuleGéométrie.Point3D(Bz.Lieu.Item(Bz.Lieu.Count))
                    End If
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    Crb = CType(ModuleGéométrie.Monter(Icl, Matrice, Nothing), CourbeLT)
                    If (ModuleGéométrie.DistPP(Ptét.Coor, Crb.Points.Item(1)) < ModuleGéométrie.DistPP(Ptét.Coor, Crb.Points.Item(Crb.Points.Count))) Then
                        'le premier segment du cercle est trop proche du dernier point du dernier élément,
                        'on trace le cercle dans l'autres sens
                        For l = 1 To Crb.Points.Count - 1

                            X = New System.Drawing.PointF((Crb.Points.Item(l).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Crb.Points.Item(l).Y * Me.RapportGlobal + Me.dV)))
                            Y = New System.Drawing.PointF((Crb.Points.Item(l + 1).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Crb.Points.Item(l + 1).Y * Me.RapportGlobal + Me.dV)))
                            MonGraphicsPath.AddLine(X, Y)

                        Next l

                        Ptét = New ModuleGéométrie.Point3D(Crb.Points.Item(Crb.Points.Count))

                    Else

                        For l = Crb.Points.Count To 2 Step -1

                            X = New System.Drawing.PointF((Crb.Points.Item(l).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Crb.Points.Item(l).Y * Me.RapportGlobal + Me.dV)))
                            Y = New System.Drawing.PointF((Crb.Points.Item(l - 1).X * Me.RapportGlobal + Me.H0 + Me.dH), _
                            (Me.V0 - (Crb.Points.Item(l - 1).Y * Me.RapportGlobal + Me.dV)))
                            MonGraphicsPath.AddLine(X, Y)

                        Next l

                        Ptét = New ModuleGéométrie.Point3D(Crb.Points.Item(Crb.Points.Count))

                    End If
            End Select

        Next Icl

        ' Zones are tested in drawing order, so the last zone containing the click point wins
        ' IZoneCliquée.
        If MonGraphicsPath.IsVisible(ModuleGlobal.ColonneClick, ModuleGlobal.LigneClick) Then
            ModuleGlobal.IZoneCliquée = Indice

        End If

        If Sélection Then

            Dim Mon_PEN As New Pen(Color.Red)
            Mon_PEN.Width = 2
            Graphique.DrawPath(Mon_PEN, MonGraphicsPath)

        Else

            Graphique.FillPath(Brosse, MonGraphicsPath)

        End If

    End Sub
    'Remplace l'ancienne sub...
    Private Sub DessineZone2D(ByVal Zn As ModuleGéométrie.Zone, ByVal Graphique As Graphics, Optional ByVal Indice As Integer = 0, _
    Optional ByVal Sélection As Boolean = False)

        'l'accumulation des éléments sera obtenue avec la class GraphicsPath


        If Zn.Contour Is Nothing Then Exit Sub
        ' Contour holds 1-based points. With a single point no line is added, and the path stays
        ' empty.
        If Zn.Contour.Count = 0 Then Exit Sub
        'La zone est définie par seulement trois couleurs, on y ajoute une transparence.
        If Zn.Couleur.Equals(Color.Empty) _
        Then Zn.Couleur = ModuleGlobal.CouleurParDéfaut
        Dim Brosse As New SolidBrush(Zn.Couleur)
        ' Transparence becomes the alpha channel, where 255 is opaque and 0 is invisible. Values
        ' outside 0–255 make FromArgb throw.
        Brosse.Color = Drawing.Color.FromArgb(Zn.Transparence, Brosse.Color.R, Brosse.Color.G, Brosse.Color.B)
        Dim MonGraphicsPath As System.Drawing.Drawing2D.GraphicsPath
        Dim Ptét As ModuleGéométrie.Point3D = New ModuleGéométrie.Point3D(0, 0, 0)
        Dim X As PointF
        Dim Y As PointF

        MonGraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()

        For j As Integer = 1 To Zn.Contour.Count - 1
            X = New System.Drawing.PointF(((Zn.Contour.Item(j).X * Me.RapportGlobal) + Me.H0 + Me.dH), _
            (Me.V0 - ((Zn.Contour.Item(j).Y * Me.RapportGlobal) + Me.dV)))
            Y = New System.Drawing.PointF(((Zn.Contour.Item(j + 1).X * Me.RapportGlobal) + Me.H0 + Me.dH), _
            (Me.V0 - ((Zn.Contour.Item(j + 1).Y * Me.RapportGlobal) + Me.dV)))
            MonGraphicsPath.AddLine(X, Y)
        Next j

        If MonGraphicsPath.IsVisible(ColonneClick, LigneClick) Then   'essais, problème de z-order?
            ModuleGlobal.IZoneCliquée = Indice

        End If

        If Sélection Then

            Dim Mon_PEN As New Pen(Color.Red)
            Mon_PEN.Width = 2
            Graphique.DrawPath(Mon_PEN, MonGraphicsPath)
            Mon_PEN.Dispose()

        Else

            ' FillPath fills the open chain as if it were closed back to its first point.
            Graphique.FillPath(Brosse, MonGraphicsPath)

        End If
        Brosse.Dispose() : MonGraphicsPath.Dispose()

    End Sub

    Private Sub DessineZone2DOld(ByVal Zn As ModuleGéométrie.Zone, ByVal Graphique As Graphics)

        Dim Drt As Droite, Cir As Cercle
        Dim MonGraphicsPath As System.Drawing.Drawing2D.GraphicsPath
        Dim Tmp As String, Ptét As ModuleGéométrie.Point3D, Bz As ModuleGéométrie.Bézier, Crb As ModuleGéométrie.CourbeLT
        Dim j, l As Integer
        Dim X As PointF
        Dim Y As PointF
        Dim Icl As Object

        'La zone est définie par seulement trois couleurs, on y ajoute une transparence.
        If Zn.Couleur.Equals(Color.Empty) _
          Then Zn.Couleur = Color.Black
        Dim Brosse As New SolidBrush(Zn.Couleur)
        Brosse.Color = Drawing.Color.FromArgb(Zn.Transparence, Brosse.Color.R, Brosse.Color.G, Brosse.Color.B)

        'l'accumulation des éléments sera obtenue avec la class GraphicsPath


        MonGraphicsPath = New System.Drawing.Drawing2D.GraphicsPath()

        Ptét = New Point3D(0, 0, 0) 'pour repéer le dernier point, en cas d'obstacle.
        For Each Icl In Zn.Contour
            Tmp = Icl.GetType.ToString
            Select Case Tmp

                Case "Vallevo.ModuleGéométrie+Droite"
                    Drt = CType(Icl, ModuleGéométrie.Droite)
                    If (ModuleGéométrie.DistPP(Ptét.Coor, Drt.Origine.Coor) < ModuleGéométrie.DistPP(Ptét.Coor, Drt.Extrémité.Coor)) Then

                        X = New PointF(Me.H0 + dH + (Drt.Pt0.X * Me.RapportGlobal), Me.V0 - (Drt.Pt0.Y * Me.RapportGlobal) - dV)
                        Y = New PointF(Me.H0 + dH + (Drt.Pt1.X * Me.RapportGlobal), Me.V0 - (Drt.Pt1.Y * Me.RapportGlobal) - dV)
                        Ptét = New Point3D(Drt.Pt1)
                    Else

                        Y = New PointF(Me.H0 + dH + (Drt.Pt0.X * Me.RapportGlobal), Me.V0 - (Drt.Pt0.Y * Me.RapportGlobal) - dV)
                        X = New PointF(Me.H0 + dH + (Drt.Pt1.X * Me.RapportGlobal), Me.V0 - (Drt.Pt1.Y * Me.RapportGlobal) - dV)
                        Ptét = New Point3D(Drt.Pt1)
                    End If

                    MonGraphicsPath.AddLine(X, Y)
                Case "Vallevo.ModuleGéométrie+Cercle"
                    Cir = CType(Icl, ModuleGéométrie.Cercle)
                    If (ModuleGéométrie.DistPP(Ptét.Coor, Cir.Points.Item(1)) < ModuleGéométrie.DistPP(Ptét.Coor, Cir.Points.Item(Cir.Points.Count))) Then
                        'le premier segment du cercle est trop proche du dernier point du dernier élément,
                        'on trace le cercle dans l'autres sens
                        For j = 1 To Cir.Points.Count - 1


                            X = New PointF((Me.H0 + dH) + (Cir.Points.Item(j).X * Me.RapportGlobal), _
                            (Me.V0 - (Cir.Points.Item(j).Y * Me.RapportGlobal)) - dV)
                            Y = New PointF((Me.H0 + dH) + (Cir.Points.Item(j + 1).X * Me.RapportGlobal), _
                            (Me.V0 - (Cir.Points.Item(j + 1).Y * Me.RapportGlobal) - dV))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j

                        Ptét = New Point3D(Cir.Points.Item(Cir.Points.Count))

                    Else

                        For j = Cir.Points.Count To 2 Step -1


                            X = New PointF((Me.H0 + dH) + (Cir.Points.Item(j).X * Me.RapportGlobal), _
                            (Me.V0 - (Cir.Points.Item(j).Y * Me.RapportGlobal) - dV))
                            Y = New PointF((Me.H0 + dH) + (Cir.Points.Item(j - 1).X * Me.RapportGlobal), _
                            (Me.V0 - (Cir.Points.Item(j - 1).Y * Me.RapportGlobal) - dV))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j
                        Ptét = New Point3D(Cir.Points.Item(Cir.Points.Count))
                    End If

                Case "Vallevo.ModuleGéométrie+Bézier"
                    Bz = CType(Icl, ModuleGéométrie.Bézier)
                    If (ModuleGéométrie.DistPP(Ptét.Coor, Bz.Lieu.Item(1)) < ModuleGéométrie.DistPP(Ptét.Coor, Bz.Lieu.Item(Bz.Lieu.Count))) Then
                        'le premier segment du cercle est trop proche du dernier point du dernier élément,
                        'on trace le cercle dans l'autres sens
                        For j = 1 To Bz.Lieu.Count - 1


                            X = New PointF((Me.H0 + dH) + (Bz.Lieu.Item(j).X * Me.RapportGlobal), _
                            (Me.V0 - (Bz.Lieu.Item(j).Y * Me.RapportGlobal)) - dV)
                            Y = New PointF((Me.H0 + dH) + (Bz.Lieu.Item(j + 1).X * Me.RapportGlobal), _
                            (Me.V0 - (Bz.Lieu.Item(j + 1).Y * Me.RapportGlobal) - dV))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j

                        Ptét = New Point3D(Bz.Lieu.Item(Bz.Lieu.Count))

                    Else

                        For j = Bz.Lieu.Count To 2 Step -1


                            X = New PointF((Me.H0 + dH) + (Bz.Lieu.Item(j).X * Me.RapportGlobal), _
                            (Me.V0 - (Bz.Lieu.Item(j).Y * Me.RapportGlobal) - dV))
                            Y = New PointF((Me.H0 + dH) + (Bz.Lieu.Item(j - 1).X * Me.RapportGlobal), _
                            (Me.V0 - (Bz.Lieu.Item(j - 1).Y * Me.RapportGlobal) - dV))
                            MonGraphicsPath.AddLine(X, Y)

                        Next j
                        Ptét = New Point3D(Bz.Lieu.Item(Bz.Lieu.Count))
                    End If
                Case "Vallevo.ModuleGéométrie+CourbeLT"
                    Crb = CType(Icl, ModuleGéométrie.CourbeLT)
                    If (ModuleGéométrie.DistPP(Ptét.Coor, Crb.Points.Item(1)) < ModuleGéométrie.DistPP(Ptét.Coor, Crb.Points.Item(Crb.Points.Count))) Then
                        'le premier segment du cercle est trop proche du dernier point du dernier élément,
                        'on trace le cercle dans l'autres sens
                        For l = 1 To Crb.Points.Count - 1


                            X = New PointF((Me.H0 + dH) + (Crb.Points.Item(l).X * Me.RapportGlobal), _
                            (Me.V0 - (Crb.Points.Item(l).Y * Me.RapportGlobal)) - dV)
                            Y = New PointF((Me.H0 + dH) + (Crb.Points.Item(l + 1).X * Me.RapportGlobal), _
                            (Me.V0 - (Crb.Points.Item(l + 1).Y * Me.RapportGlobal) - dV))
                            MonGraphicsPath.AddLine(X, Y)

                        Next l

                        Ptét = New Point3D(Crb.Points.Item(Crb.Points.Count))

                    Else

                        For l = Crb.Points.Count To 2 Step -1


                            X = New PointF((Me.H0 + dH) + (Crb.Points.Item(l).X * Me.RapportGlobal), _
                            (Me.V0 - ((Crb.Points.Item(l).Y * Me.RapportGlobal)) - dV))
                            Y = New PointF((Me.H0 + dH) + (Crb.Points.Item(l - 1).X * Me.RapportGlobal), _
                            (Me.V0 - ((Crb.Points.Item(l - 1).Y * Me.RapportGlobal)) - dV))
                            MonGraphicsPath.AddLine(X, Y)

                        Next l
                        Ptét = New Point3D(Crb.Points.Item(Crb.Points.Count))
                    End If
            End Select

        Next Icl

        Graphique.FillPath(Brosse, MonGraphicsPath)


    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp

        Dim Sv As System.Windows.Forms.SaveFileDialog, Im As Bitmap, Pt As Point


        'quel que soit le bouton lâché on arrete le mouvement. 
        If ModeCapture And Capturer Then
            ' Repainting before the capture removes the blue rubber band so it does not appear in
            ' the saved image.
            PictureBox1.Refresh()

            ' x and y are picture box coordinates. The box fills the control from (0,0), so
            ' converting through the control gives the matching screen point.
            Pt = Me.PointToScreen(New Point(x, y))
            Im = ScreenShoter.ShotScreenPart(dx, dy, Pt.X, Pt.Y)

            'on récupère l'image de la zone de dessin et on propose de l'enregistrer

            If Not Im Is Nothing Then
                Sv = New System.Windows.Forms.SaveFileDialog
                Sv.Filter = "Fichier image (Bitmap) (*.bmp)|*.bmp"


                If Sv.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Im.Save(Sv.FileName)
                End If
                Im.Dispose()
                Sv.Dispose()
                Me.Capture = False
                PictureBox1.Refresh()
            End If

        End If

        ' Releasing any button ends both panning and capture. ModeCapture must be set again before
        ' each capture.
        Bouger = False
        ModeCapture = False
        Capturer = False
        RaiseEvent Stopée()


    End Sub

    ''' <summary>
    ''' Wheel messages go to the focused control, so the box takes focus as soon as the pointer
    ''' enters. Without this, MouseWheel would not fire.
    ''' </summary>
    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter

        Me.PictureBox1.Focus()

    End Sub

    ''' <summary>
    ''' Cadrage picks a standard drawing scale from the extents, fits the sheet in the box, resets
    ''' Zoom to 1, centres Focal and rebuilds the frame.
    ''' </summary>
    Sub Cadrage(ByVal Hmin As Double, ByVal Hmax As Double, ByVal Vmin As Double, ByVal Vmax As Double)
        On Error Resume Next
        ' Recalcule L'échelle lorsque la grandeur caractéristique de la figure
        ' (diagonale de la boîte mini) est connue.

        Dim Fc, FcH, FcV As Double, Blc As Coordonnées

        'On base le focal sur la partie droite et haute du parrallélogramme.

        If Hmax - Hmin = 0 Then

        Else
            FcH = LargeurPapier / (Hmax - Hmin)
        End If

        ' When an extent is zero, its factor stays 0. Fc then becomes 0 and matches no step below,
        ' so EchDessin is left unchanged.
        If Vmax - Vmin = 0 Then

        Else

            FcV = HauteurPapier / (Vmax - Vmin)

        End If

        If FcH < FcV Then
            Fc = FcH
        Else
            Fc = FcV
        End If


        ' The ladder sets EchDessin to the largest of the steps 0.0001 … 10 that does not exceed
        ' Fc. For example, Fc = 0.037 gives 0.02, and any Fc from 0.99 up to 2 gives 1. If Fc is
        ' below 0.0001, EchDessin keeps its previous value.
        If Fc >= 0.0001 Then EchDessin = 0.0001
        If Fc >= 0.0002 Then EchDessin = 0.0002
        If Fc >= 0.0005 Then EchDessin = 0.0005
        If Fc >= 0.001 Then EchDessin = 0.001
        If Fc >= 0.002 Then EchDessin = 0.002
        If Fc >= 0.005 Then EchDessin = 0.005
        If Fc >= 0.01 Then EchDessin = 0.01
        If Fc >= 0.02 Then EchDessin = 0.02
        If Fc >= 0.05 Then EchDessin = 0.05
        If Fc >= 0.1 Then EchDessin = 0.1
        If Fc >= 0.2 Then EchDessin = 0.2
        If Fc >= 0.5 Then EchDessin = 0.5
        If Fc >= 0.99 Then EchDessin = 1
        If Fc >= 2 Then EchDessin = 2
        If Fc >= 5 Then EchDessin = 5
        If Fc >= 10 Then EchDessin = 10

        ' EchEcran is pixels per sheet millimetre. The smaller ratio is kept so the whole sheet
        ' fits. For example, 891×630 pixels for 297×210 mm gives 3.
        FcH = PictureBox1.Width / LargeurPapier
        FcV = PictureBox1.Height / HauteurPapier

        If FcV > FcH Then
            EchEcran = FcH
        Else
            EchEcran = FcV
        End If

        ' The control is resized to the sheet's proportions, so one of the two dimensions shrinks.
        Me.Width = EchEcran * LargeurPapier
        Me.Height = EchEcran * HauteurPapier
        Zoom = 1
        RapportGlobal = EchDessin * EchEcran
        'Cette procédure ramène les coordonnées dans la fenêtre "viewport"


        Blc = ModuleGéométrie.Déplace(ModuleGlobal.Focal.Coor, Matrice, Nothing)

        ' This puts ModuleGlobal.Focal at the sheet centre, in millimetres. V adds Blc.Y because
        ' screen V grows downward.
        CentrageH = LargeurPapier / 2 - Blc.X * EchDessin
        CentrageV = HauteurPapier / 2 + Blc.Y * EchDessin

        H0 = CentrageH * EchEcran
        V0 = CentrageV * EchEcran


        Dim R As Graphics

        R = Me.PictureBox1.CreateGraphics
        ' This is millimetres per pixel. At 96 dpi it gives 0.2646, and DessineTexte uses it to
        ' scale font sizes.
        FacteurEcran = 25.4 / R.DpiX
        R.Dispose()
        Encadrement()

    End Sub

    ''' <summary>
    ''' AdaptEcran refits the sheet after a resize. Unlike Cadrage, it keeps EchDessin, H0 and V0 as
    ''' they are.
    ''' </summary>
    Sub AdaptEcran()
        On Error Resume Next

        Dim FcH, FcV As Double

        FcH = PictureBox1.Width / LargeurPapier
        FcV = PictureBox1.Height / HauteurPapier

        If FcV > FcH Then
            EchEcran = FcH
        Else
            EchEcran = FcV
        End If

        Me.Width = EchEcran * LargeurPapier
        Me.Height = EchEcran * HauteurPapier
        Zoom = 1
        RapportGlobal = EchDessin * EchEcran

        Dim R As Graphics

        R = Me.PictureBox1.CreateGraphics
        FacteurEcran = 25.4 / R.DpiX
        R.Dispose()

    End Sub

    ''' <summary>
    ''' The coordinates are used as already in view space. There is no Matrice step and no
    ''' visibility test.
    ''' </summary>
    Private Sub DessineSegment(ByVal Drt As ModuleGéométrie.Droite, ByVal Graphique As Graphics, ByVal Stylo As Pen)

        Dim FH1, FV1, FH2, FV2 As Single

        FH1 = (Drt.u0 * (Drt.Pt1.X - Drt.Pt0.X) + Drt.Pt0.X) * Me.RapportGlobal + Me.H0 + Me.dH
        FH2 = (Drt.u1 * (Drt.Pt1.X - Drt.Pt0.X) + Drt.Pt0.X) * Me.RapportGlobal + Me.H0 + Me.dH

        FV1 = Me.V0 - ((Drt.u0 * (Drt.Pt1.Y - Drt.Pt0.Y) + Drt.Pt0.Y) * Me.RapportGlobal + Me.dV)
        FV2 = Me.V0 - ((Drt.u1 * (Drt.Pt1.Y - Drt.Pt0.Y) + Drt.Pt0.Y) * Me.RapportGlobal + Me.dV)

        Graphique.DrawLine(Stylo, FH1, FV1, FH2, FV2)

    End Sub

    Private Sub DessineArc(ByVal Arc As ModuleGéométrie.Cercle, ByVal Graphique As Graphics, ByVal Stylo As Pen)

        Dim FH1, FV1, W0 As Single

        FH1 = (Arc.Centre.X - Arc.Rayon) * Me.RapportGlobal + Me.H0 + Me.dH 'Position de l'angle supérieur gauche
        FV1 = Me.V0 - ((Arc.Centre.Y + Arc.Rayon) * Me.RapportGlobal + Me.dV)
        W0 = Arc.Rayon * 2 * Me.RapportGlobal
        ' An arc is skipped when the pen is wider than its diameter. Angles are in radians,
        ' negated because screen Y points down, and the sweep runs from Alpha0 to Alpha1.
        If Stylo.Width < W0 Then Graphique.DrawArc(Stylo, FH1, FV1, W0, W0, CSng(-Arc.Alpha0 * 180 / PI), CSng(-(Arc.Alpha1 - Arc.Alpha0) * 180 / PI))
        'les angles sont inversés sur l'écran par rapport au programme

    End Sub


    Private Sub DessineTexte(ByVal Texte1 As String, ByVal Texte2 As String, ByVal Position As Coordonnées, ByVal Police As Font, ByVal _
    Graphique As Graphics, ByVal Couleur As Color, Optional ByVal Alignement As Byte = 0, Optional ByVal Vertical As Boolean = False, Optional ByVal _
    Encadré As Boolean = False)

        Dim R As SizeF, SB As SolidBrush, FH, FV As Single, ChFt As Font, NbCar, NbLignes As Integer
        Dim StrF As StringFormat, Stylo As Pen, Txt As String = Texte1 & Texte2
        R = New SizeF(0, 0)
        SB = New SolidBrush(Color.White)
        ' The font is created before error trapping starts, so a computed size of zero or less
        ' raises to the caller.
        ChFt = New Font(Police.FontFamily, Police.Size * Zoom * EchEcran * FacteurEcran)
        On Error Resume Next
        If Couleur.Equals(Color.Empty) Then Couleur = ModuleGlobal.CouleurParDéfaut
        StrF = New StringFormat()
        If Vertical Then

            StrF = New StringFormat(StringFormatFlags.DirectionVertical)

        End If

        R = Graphique.MeasureString(Txt, ChFt, New SizeF(5000, 5000), StrF, NbCar, NbLignes) 'recherche des dimensions  du mot 
        FH = Position.X * Me.RapportGlobal + Me.H0 + Me.dH
        FV = Me.V0 - (Position.Y * Me.RapportGlobal + Me.dV)

        ' 0 centres the text on Position. 1 starts at Position, centred across. 2 ends at Position
        ' horizontally, or at its bottom when vertical. Any other value puts the top-left corner
        ' at Position.
        Select Case Alignement

            Case 0
                FH = FH - R.Width / 2
                FV = FV - R.Height / 2

            Case 1
                If Vertical Then
                    FH = FH - R.Width / 2

                Else
                    FV = FV - R.Height / 2
                End If

            Case 2
                If Vertical Then
                    FH = FH - R.Width / 2
                    FV = FV - R.Height
                Else
                    FH = FH - R.Width
                    FV = FV - R.Height / 2
                End If

        End Select

        ' The white rectangle masks whatever lies under the text.
        Graphique.FillRectangle(SB, FH, FV, R.Width, R.Height)

        If Encadré Then

            Stylo = New Pen(Couleur)
            Stylo.Width = 0.2 * Zoom * EchEcran
            Graphique.DrawRectangle(Stylo, FH, FV, R.Width, R.Height)
            Stylo.Dispose()

        End If

        ' The white brush of the mask writes the text in its colour.
        SB.Color = Couleur
        Graphique.DrawString(Txt, ChFt, SB, FH, FV, StrF)
        SB.Dispose() : ChFt.Dispose() : StrF.Dispose()

    End Sub

    Private Sub DessineFlèche(ByVal Support As Object, ByVal Graphique As Graphics, ByVal Couleur As Color, ByVal Tdf As Byte, Optional ByVal Nombre As Byte = 2)

        Dim ObjPen As New Pen(Couleur)

        On Error Resume Next
        ObjPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        ObjPen.Width = 0.4 * Zoom * EchEcran

        If Support.GetType.ToString.Equals("Vallevo.ModuleGéométrie+Droite") Then
            Dim SDrt, Drt As ModuleGéométrie.Droite, V As ModuleGéométrie.Vecteur
            SDrt = CType(Support, ModuleGéométrie.Droite)

            'On construit le support de la flèche afin de lui donner, par commodité,
            'une longueur unité

            Drt = New ModuleGéométrie.Droite(0, 1)

            'On construit un vecteur dont la longueur constitue la base de la flèche:
            'On le rend égal à la demi-taille de la flèche

            V = New ModuleGéométrie.Vecteur(SDrt.Pt0, SDrt.Pt1)
            ' Tdf is in sheet millimetres. Dividing by EchDessin turns it into drawing units.
            V.Longueur = Tdf / EchDessin

            'On tient compte du signe de la taille de la flèche (côté), et du fait
            'que le vecteur "v" se trouve à l'extérieur de "SDrt"
            If SDrt.u1 > 1 And Nombre = 2 Or SDrt.u0 < 0 Then

                V.Longueur = -Tdf / EchDessin

            End If

            Drt.Pt0 = SDrt.Pt0

            'Et on dessine la flèche:
            Drt.Pt1.X = Drt.Pt0.X + V.X - V.Y / 4
            Drt.Pt1.Y = Drt.Pt0.Y + V.Y + V.X / 4
            DessineSegment(Drt, Graphique, ObjPen)

            Drt.Pt1.X = Drt.Pt0.X + V.X + V.Y / 4
            Drt.Pt1.Y = Drt.Pt0.Y + V.Y - V.X / 4

            DessineSegment(Drt, Graphique, ObjPen)

            If Nombre = 2 Then

                V = New ModuleGéométrie.Vecteur(SDrt.Pt1, SDrt.Pt0)
                V.Longueur = Tdf / EchDessin
                If SDrt.u1 > 1 Or SDrt.u0 < 0 Then

                    V.Longueur = -Tdf / EchDessin

                End If


                Drt.Pt0 = SDrt.Pt1
                Drt.Pt1.X = Drt.Pt0.X + V.X - V.Y / 4
                Drt.Pt1.Y = Drt.Pt0.Y + V.Y + V.X / 4
                DessineSegment(Drt, Graphique, ObjPen)

                Drt.Pt1.X = Drt.Pt0.X + V.X + V.Y / 4
                Drt.Pt1.Y = Drt.Pt0.Y + V.Y - V.X / 4

                DessineSegment(Drt, Graphique, ObjPen)
            End If

        ElseIf Support.GetType.ToString.Equals("Vallevo.ModuleGéométrie+Cercle") Then

            Dim C As ModuleGéométrie.Cercle, L As Droite, A, AlphaComp As Double, V As Vecteur


            'Là aussi, on construit un cercle unitaire...
            'le dessin de la flèche est basé sur le cercle!
            'on construit ce cercle qui ne sert qu'à dessiner la flèche.

            C = CType(Support, Cercle)
            L = New Droite(0, 1)

            A = ModuleGéométrie.DistPP(C.PointAlpha(C.Alpha0), C.PointAlpha(C.Alpha1))
            AlphaComp = C.Alpha1 - C.Alpha0

            L.u0 = 0
            L.u1 = 1
            L.Pt0 = C.PointAlpha(C.Alpha0)


            V = New Vecteur(C.Centre.Coor, L.Pt0)
            ' When the chord is longer than 4·Tdf in drawing units, or the arc exceeds a half
            ' turn, the heads sit inside the arc. Otherwise they are flipped outside.
            If A > 4 * Tdf / EchDessin Or AlphaComp > PI Then

                V.Longueur = Tdf / EchDessin

            Else

                V.Longueur = -Tdf / EchDessin

            End If

            ' V points radially, and the strokes are built on its perpendicular, which follows the
            ' tangent at the arc end.
            L.Pt1.X = L.Pt0.X - (V.Y - V.X / 4)
            L.Pt1.Y = L.Pt0.Y + V.X + V.Y / 4


            DessineSegment(L, Graphique, ObjPen)

            L.Pt1.X = L.Pt0.X - (V.Y + V.X / 4)
            L.Pt1.Y = L.Pt0.Y + V.X - V.Y / 4

            DessineSegment(L, Graphique, ObjPen)

            L.Pt0 = C.PointAlpha(C.Alpha1)
            V = New Vecteur(C.Centre.Coor, L.Pt0)

            If A > 4 * Tdf / EchDessin Or AlphaComp > PI Then

                V.Longueur = -Tdf / EchDessin

            Else

                V.Longueur = Tdf / EchDessin

            End If

            L.Pt1.X = L.Pt0.X - (V.Y - V.X / 4)
            L.Pt1.Y = L.Pt0.Y + V.X + V.Y / 4

            DessineSegment(L, Graphique, ObjPen)

            L.Pt1.X = L.Pt0.X - (V.Y + V.X / 4)
            L.Pt1.Y = L.Pt0.Y + V.X - V.Y / 4

            DessineSegment(L, Graphique, ObjPen)

        End If

    End Sub

    Private Sub DessineRéférence(ByVal Support As Droite, ByVal Graphique As Graphics, ByVal Couleur As Color, ByVal Tdf As Byte)

        Dim VI As New Collection, V As Vecteur, ZN As Zone

        ' This builds a filled, opaque triangle. Its apex is half of V ahead of Pt0, and its base
        ' is V wide, centred on Pt0.
        V = New Vecteur(Support.Pt0, Support.Pt1)
        V.Longueur = Tdf / EchDessin


        VI.Add(New Coordonnées(Support.Pt0.X + V.X / 2, Support.Pt0.Y + V.Y / 2, Support.Pt0.Z))
        VI.Add(New Coordonnées(Support.Pt0.X - V.Y / 2, Support.Pt0.Y + V.X / 2, Support.Pt0.Z))
        VI.Add(New Coordonnées(Support.Pt0.X + V.Y / 2, Support.Pt0.Y - V.X / 2, Support.Pt0.Z))

        ZN = New Zone(VI, Couleur, True, 255, "")
        DessineZone2D(ZN, Graphique, 0, False)

    End Sub

    Private Sub DessineCote(ByVal Cte As ModuleGéométrie.Cote, ByVal Graphique As Graphics)

        Dim Stylo As Pen, Couleur As Color, Tdf As Byte, Txt, Fmt As String, Police As Font
        Dim Ligne, Rappel As ModuleGéométrie.Droite, Arc As ModuleGéométrie.Cercle
        Dim A, B, Pc, FA, FB As ModuleGéométrie.Coordonnées, V As ModuleGéométrie.Vecteur
        Dim L, Dépassement, D, Nx, Ny, Alpha As Double

        'Toute la cote est en coordonnées de planche, comme un texte: pas de passage par Matrice.

        Couleur = Cte.Couleur
        If Couleur.Equals(Color.Empty) Then Couleur = ModuleGlobal.CouleurParDéfaut
        Stylo = New Pen(Couleur)
        Stylo.Width = 0.1 * Zoom * EchEcran
        Tdf = Cte.TailleDesFlèches
        If Tdf = 0 Then Tdf = ModuleGlobal.TailleDesFlèches

        ' The extension lines run 2 mm of sheet past the dimension line.
        Dépassement = 2 / EchDessin

        A = Cte.PointA.Coor
        B = Cte.PointB.Coor
        Pc = Cte.PointCote.Coor

        Select Case Cte.Type

            Case 3
                'Cote sur cercle: le diamètre qui passe par le point de cote, flèches sur le cercle
                Arc = Cte.Cercle
                V = New ModuleGéométrie.Vecteur(Arc.Centre.Coor, Pc)
                If V.Longueur = 0 Then V = New ModuleGéométrie.Vecteur(1, 0, 0)
                V.Longueur = Arc.Rayon
                Ligne = New ModuleGéométrie.Droite(0, 1)
                Ligne.Pt0 = New ModuleGéométrie.Coordonnées(Arc.Vecteur.X - V.X, Arc.Vecteur.Y - V.Y, Arc.Vecteur.Z)
                Ligne.Pt1 = New ModuleGéométrie.Coordonnées(Arc.Vecteur.X + V.X, Arc.Vecteur.Y + V.Y, Arc.Vecteur.Z)
                DessineSegment(Ligne, Graphique, Stylo)
                DessineFlèche(Ligne, Graphique, Couleur, Tdf, 2)

                ' A dimension point outside the circle is joined to it by a leader.
                If ModuleGéométrie.DistPP(Arc.Centre.Coor, Pc) > Arc.Rayon Then
                    Rappel = New ModuleGéométrie.Droite(0, 1)
                    Rappel.Pt0 = Ligne.Pt1
                    Rappel.Pt1 = Pc
                    DessineSegment(Rappel, Graphique, Stylo)
                End If

            Case 32, 33
                'Cote d'angle: l'arc de cote entre les deux droites DroiteA et DroiteB
                Arc = Cte.Cercle
                If Cte.Type = 33 Then
                    ' The complement (Valeur = 360 − Valeur) is the rest of the turn, from Alpha1
                    ' round to Alpha0.
                    Alpha = Arc.Alpha0
                    Arc.Alpha0 = Arc.Alpha1
                    If Arc.Alpha1 >= Alpha Then Arc.Alpha1 = Alpha + 2 * PI Else Arc.Alpha1 = Alpha - 2 * PI
                End If
                DessineSegment(Cte.DroiteA, Graphique, Stylo)
                DessineSegment(Cte.DroiteB, Graphique, Stylo)
                DessineArc(Arc, Graphique, Stylo)
                DessineFlèche(Arc, Graphique, Couleur, Tdf, 2)

            Case Else
                'Cotes linéaires: 11 horizontale, 12 verticale, 1 (ou 0) oblique parallèle à AB.
                ' FA and FB are the feet of the extension lines on the dimension line through
                ' PointCote.
                Select Case Cte.Type
                    Case 11
                        FA = New ModuleGéométrie.Coordonnées(A.X, Pc.Y, A.Z)
                        FB = New ModuleGéométrie.Coordonnées(B.X, Pc.Y, B.Z)
                    Case 12
                        FA = New ModuleGéométrie.Coordonnées(Pc.X, A.Y, A.Z)
                        FB = New ModuleGéométrie.Coordonnées(Pc.X, B.Y, B.Z)
                    Case Else
                        FA = A
                        FB = B
                        L = ModuleGéométrie.DistPP(A, B)
                        If L > 0 Then
                            ' (Nx, Ny) is the unit normal of AB; D is how far PointCote lies off AB.
                            Nx = -(B.Y - A.Y) / L
                            Ny = (B.X - A.X) / L
                            D = (Pc.X - A.X) * Nx + (Pc.Y - A.Y) * Ny
                            FA = New ModuleGéométrie.Coordonnées(A.X + D * Nx, A.Y + D * Ny, A.Z)
                            FB = New ModuleGéométrie.Coordonnées(B.X + D * Nx, B.Y + D * Ny, B.Z)
                        End If
                End Select

                'Lignes d'attache, du point coté jusqu'un peu au delà de la ligne de cote
                DessineAttache(A, FA, Dépassement, Graphique, Stylo)
                DessineAttache(B, FB, Dépassement, Graphique, Stylo)

                'Ligne de cote et ses flèches
                Ligne = New ModuleGéométrie.Droite(0, 1)
                Ligne.Pt0 = FA
                Ligne.Pt1 = FB
                L = ModuleGéométrie.DistPP(FA, FB)
                If L > 0 Then
                    ' When the two arrows do not fit between the extension lines, the line runs
                    ' on outside them and DessineFlèche turns the arrows round (u0 < 0, u1 > 1).
                    If L * EchDessin < 3 * Tdf Then
                        Ligne.u0 = -2 * Tdf / EchDessin / L
                        Ligne.u1 = 1 + 2 * Tdf / EchDessin / L
                    End If
                    DessineSegment(Ligne, Graphique, Stylo)
                    DessineFlèche(Ligne, Graphique, Couleur, Tdf, 2)
                End If

        End Select

        'Le texte: celui imposé (sans la marque "absolu"), sinon la valeur formatée
        Txt = Cte.Text
        If InStr(Txt, "absolu") > 0 Then Txt = Microsoft.VisualBasic.Left(Txt, InStr(Txt, "absolu") - 1)
        If Txt = "" Then
            Fmt = Cte.Format
            If Fmt = "" Then Fmt = ModuleGlobal.FormatCote
            If Cte.Type = 32 Or Cte.Type = 33 Then
                ' Angles are kept in degrees (MnuCoteComplément takes 360 − Valeur), so Unité does not apply.
                Txt = Microsoft.VisualBasic.Format(Cte.Valeur, Fmt) & "°"
            Else
                Txt = Microsoft.VisualBasic.Format(Cte.Valeur / ModuleGlobal.Unité, Fmt)
            End If
        End If
        Police = Cte.Police
        If Police Is Nothing Then Police = ModuleGlobal.Police
        DessineTexte(Txt, "", Cte.PointTexte.Coor, Police, Graphique, Couleur, 0, False, False)

        Stylo.Dispose()

    End Sub

    ''' <summary>
    ''' An extension line of a dimension, from the dimensioned point Coté to its foot Pied on the
    ''' dimension line and Dépassement beyond; none when the two are one.
    ''' </summary>
    Private Sub DessineAttache(ByVal Coté As ModuleGéométrie.Coordonnées, ByVal Pied As ModuleGéométrie.Coordonnées, _
        ByVal Dépassement As Double, ByVal Graphique As Graphics, ByVal Stylo As Pen)

        Dim Rappel As ModuleGéométrie.Droite, L As Double

        L = ModuleGéométrie.DistPP(Coté, Pied)
        If L > 0 Then
            Rappel = New ModuleGéométrie.Droite(0, 1)
            Rappel.Pt0 = Coté
            Rappel.Pt1 = Pied
            Rappel.u1 = 1 + Dépassement / L
            DessineSegment(Rappel, Graphique, Stylo)
        End If

    End Sub

    Private Sub DessineSymbole(ByVal Smb As ModuleGéométrie.Symbole, ByVal Graphique As Graphics, ByVal Sélection As Boolean)

        Dim Couleur As Color, Stylo As Pen, El, P As Object, Ech, Co, Si As Double, I As Integer
        Dim Drt As ModuleGéométrie.Droite, Arc As ModuleGéométrie.Cercle, Zn As ModuleGéométrie.Zone
        Dim Txt As ModuleGéométrie.Texte, Cont, Lien As Collection, Lieu As Collection, Pts() As PointF
        Dim Blc As ModuleGéométrie.Coordonnées

        If Smb.Géométrie Is Nothing Then Exit Sub

        Couleur = Smb.Couleur
        If Couleur.Equals(Color.Empty) Then Couleur = ModuleGlobal.CouleurParDéfaut
        If Sélection Then Couleur = Color.Red

        ' The symbol is drawn in sheet millimetres, like the texts it carries, so its size does not
        ' follow the drawing scale. Each local point (x, y) is turned by Orientation and moved to
        ' Position, in sheet coordinates.
        Ech = 1 / EchDessin
        Co = Cos(Smb.Orientation)
        Si = Sin(Smb.Orientation)
        Dim Placer As Func(Of Object, ModuleGéométrie.Coordonnées) = Function(C As Object) New ModuleGéométrie.Coordonnées( _
            Smb.Position.X + (C.X * Co - C.Y * Si) * Ech, Smb.Position.Y + (C.X * Si + C.Y * Co) * Ech, Smb.Position.Z)

        For Each El In Smb.Géométrie
            Select Case El.GetType.ToString

                Case "Vallevo.ModuleGéométrie+Droite"
                    Drt = CType(El, ModuleGéométrie.Droite)
                    Drt.Pt0 = Placer(Drt.Pt0)
                    Drt.Pt1 = Placer(Drt.Pt1)
                    Stylo = New Pen(Couleur, Drt.Largeur * 0.1 * Zoom * EchEcran)
                    DessineSegment(Drt, Graphique, Stylo)
                    Stylo.Dispose()

                Case "Vallevo.ModuleGéométrie+Cercle"
                    Arc = CType(El, ModuleGéométrie.Cercle)
                    Blc = Placer(Arc.Vecteur)
                    Arc.Vecteur = New ModuleGéométrie.Vecteur(Blc.X, Blc.Y, Blc.Z)
                    Arc.Rayon = Arc.Rayon * Ech
                    Arc.Alpha0 = Arc.Alpha0 + Smb.Orientation
                    Arc.Alpha1 = Arc.Alpha1 + Smb.Orientation
                    Stylo = New Pen(Couleur, Arc.Largeur * 0.1 * Zoom * EchEcran)
                    DessineArc(Arc, Graphique, Stylo)
                    Stylo.Dispose()

                Case "Vallevo.ModuleGéométrie+CourbeLT", "Vallevo.ModuleGéométrie+Bézier"
                    'Les courbes sont tracées par leurs points d'affichage
                    If El.GetType.ToString = "Vallevo.ModuleGéométrie+Bézier" Then Lieu = El.Lieu Else Lieu = El.Points
                    If Not Lieu Is Nothing Then
                        If Lieu.Count > 1 Then
                            ReDim Pts(Lieu.Count - 1)
                            For I = 1 To Lieu.Count
                                Blc = Placer(Lieu(I))
                                Pts(I - 1) = New PointF(Blc.X * Me.RapportGlobal + Me.H0 + Me.dH, Me.V0 - (Blc.Y * Me.RapportGlobal + Me.dV))
                            Next I
                            Stylo = New Pen(Couleur, El.Largeur * 0.1 * Zoom * EchEcran)
                            Graphique.DrawLines(Stylo, Pts)
                            Stylo.Dispose()
                        End If
                    End If

                Case "Vallevo.ModuleGéométrie+Zone"
                    Zn = CType(El, ModuleGéométrie.Zone)
                    If Not Zn.Contour Is Nothing Then
                        Cont = New Collection
                        For Each P In Zn.Contour
                            Cont.Add(Placer(P))
                        Next P
                        Zn.Contour = Cont
                        ' A symbol colour (chosen, or the grey of a hidden symbol) also fills its zones.
                        If Not Smb.Couleur.Equals(Color.Empty) Then Zn.Couleur = Smb.Couleur
                        DessineZone2D(Zn, Graphique, 0, Sélection)
                    End If

            End Select
        Next El

        'Les écritures du symbole (nomenclature), placées avec lui
        If Not Smb.Ecritures Is Nothing Then
            For Each Txt In Smb.Ecritures
                If Sélection Or Not Smb.Couleur.Equals(Color.Empty) Then Txt.Couleur = Couleur
                If Txt.Police Is Nothing Then Txt.Police = ModuleGlobal.Police
                DessineTexte(Txt.Chaine, "", Placer(Txt.Position), Txt.Police, Graphique, Txt.Couleur, Txt.Alignement, False, False)
            Next Txt
        End If

        ' Links: item 1 says whether the link is set, item 3 is its line in sheet coordinates (see
        ' Transformer). The referent link also gets the reference triangle at its start.
        For I = 1 To 2
            If I = 1 Then Lien = Smb.LienPrincipal Else Lien = Smb.LienRéférent
            If Not Lien Is Nothing Then
                If Lien.Count > 2 Then
                    If Lien(1) Then
                        Drt = Lien(3)
                        Stylo = New Pen(Couleur, 0.1 * Zoom * EchEcran)
                        DessineSegment(Drt, Graphique, Stylo)
                        Stylo.Dispose()
                        If I = 2 Then DessineRéférence(Drt, Graphique, Couleur, ModuleGlobal.TailleDesFlèches)
                    End If
                End If
            End If
        Next I

    End Sub

    Public Sub Reformater(ByVal Largeur As Integer, ByVal Hauteur As Integer)


        Dim DecalH, DecalV, Fh, Fv As Double

        ' DecalH is H0 as a fraction of the sheet width on screen. For example, H0 = 445.5 with
        ' EchEcran 3 and width 297 gives 0.5, so the drawing keeps the same relative place on the
        ' new sheet.
        DecalH = Me.H0 / (Me.EchEcran * Me.LargeurPapier)
        DecalV = Me.V0 / (Me.EchEcran * Me.HauteurPapier)


        Me.LargeurPapier = Largeur
        Me.HauteurPapier = Hauteur

        Fh = PictureBox1.Width / LargeurPapier
        Fv = PictureBox1.Height / HauteurPapier

        If Fv > Fh Then
            Me.EchEcran = Fh
        Else
            EchEcran = Fv
        End If

        Me.Width = Me.EchEcran * LargeurPapier
        Me.Height = Me.EchEcran * HauteurPapier
        Me.Zoom = 1
        Me.RapportGlobal = Me.EchDessin * Me.EchEcran

        'Maintenant on repositionne le dessin, proportionnellement à la position précédente.

        Me.H0 = DecalH * Me.EchEcran * LargeurPapier
        Me.V0 = DecalV * Me.EchEcran * HauteurPapier

        ' Centrage is derived back from H0 and V0 in sheet millimetres, so a later zoom-out reset
        ' returns to this position.
        Me.CentrageH = H0 / EchEcran
        Me.CentrageV = V0 / EchEcran

        Encadrement()

    End Sub

    ''' <summary>
    ''' Encadrement rebuilds the 13 items of Bordure in drawing units from the paper size, the
    ''' centring and the scale: 1–4 the frame at Marge, 5–11 the title strip and the projection
    ''' symbol, 12–13 the two circles of that symbol. It also empties Grille so the grid follows.
    ''' </summary>
    Public Sub Encadrement()

        Dim Crc As ModuleGéométrie.Cercle, M, Lg, Ht As Double

        ' A sheet point given in millimetres from the left and from the bottom edge of the paper
        ' becomes H = (mm − CentrageH)/EchDessin and V = (CentrageV − HauteurPapier + mm)/EchDessin,
        ' the bounds used by the line tools (Planche.11).
        Dim Trait As Func(Of Double, Double, Double, Double, ModuleGéométrie.Droite) = _
            Function(H1 As Double, V1 As Double, H2 As Double, V2 As Double)
                Dim Drt As New ModuleGéométrie.Droite(0, 1)
                Drt.Pt0 = New ModuleGéométrie.Coordonnées((H1 - CentrageH) / EchDessin, (CentrageV - HauteurPapier + V1) / EchDessin, Profondeur)
                Drt.Pt1 = New ModuleGéométrie.Coordonnées((H2 - CentrageH) / EchDessin, (CentrageV - HauteurPapier + V2) / EchDessin, Profondeur)
                Return Drt
            End Function

        M = ModuleGlobal.Marge
        Lg = LargeurPapier
        Ht = HauteurPapier

        Bordure = New Collection
        Grille = New Collection

        'Le cadre
        Bordure.Add(Trait(M, M, Lg - M, M))
        Bordure.Add(Trait(Lg - M, M, Lg - M, Ht - M))
        Bordure.Add(Trait(Lg - M, Ht - M, M, Ht - M))
        Bordure.Add(Trait(M, Ht - M, M, M))

        'Le cartouche: une bande de 10 mm en bas du cadre, séparée en cases pour le symbole de
        'projection, l'échelle et le titre (les textes sont placés par DessineTout)
        Bordure.Add(Trait(M, M + 10, Lg - M, M + 10))
        Bordure.Add(Trait(M + 22, M, M + 22, M + 10))
        Bordure.Add(Trait(M + 70, M, M + 70, M + 10))

        'Le symbole de projection: le tronc de cône vu de face...
        Bordure.Add(Trait(M + 3, M + 3, M + 10, M + 1.5))
        Bordure.Add(Trait(M + 10, M + 1.5, M + 10, M + 8.5))
        Bordure.Add(Trait(M + 10, M + 8.5, M + 3, M + 7))
        Bordure.Add(Trait(M + 3, M + 7, M + 3, M + 3))

        '...et vu de côté: deux cercles, dans le plan de la planche pour DessineArc
        Crc = New ModuleGéométrie.Cercle(0, 2 * PI)
        Crc.Rayon = 3.5 / EchDessin
        Crc.Vecteur = New ModuleGéométrie.Vecteur((M + 16.5 - CentrageH) / EchDessin, (CentrageV - Ht + M + 5) / EchDessin, Profondeur)
        Bordure.Add(Crc)
        Crc = New ModuleGéométrie.Cercle(0, 2 * PI)
        Crc.Rayon = 2 / EchDessin
        Crc.Vecteur = New ModuleGéométrie.Vecteur((M + 16.5 - CentrageH) / EchDessin, (CentrageV - Ht + M + 5) / EchDessin, Profondeur)
        Bordure.Add(Crc)

    End Sub

    ''' <summary>
    ''' Grillager fills Grille with the lines at every multiple of EcartementDeGrille inside the
    ''' frame, the same multiples the click and move snap rounds to.
    ''' </summary>
    Public Sub Grillager()

        Dim Hmin, Hmax, Vmin, Vmax As Double, K As Long, Drt As ModuleGéométrie.Droite

        ' A cancelled spacing input leaves 0, which would divide the snap by 0. The grid then goes
        ' back to 10 mm of paper.
        If EcartementDeGrille <= 0 Then EcartementDeGrille = 10 / EchDessin

        Grille = New Collection

        Hmin = (ModuleGlobal.Marge - CentrageH) / EchDessin
        Hmax = (LargeurPapier - ModuleGlobal.Marge - CentrageH) / EchDessin
        Vmin = (CentrageV - HauteurPapier + ModuleGlobal.Marge) / EchDessin
        Vmax = (CentrageV - ModuleGlobal.Marge) / EchDessin

        'Les verticales
        For K = Ceiling(Hmin / EcartementDeGrille) To Floor(Hmax / EcartementDeGrille)
            Drt = New ModuleGéométrie.Droite(0, 1)
            Drt.Pt0 = New ModuleGéométrie.Coordonnées(K * EcartementDeGrille, Vmin, Profondeur)
            Drt.Pt1 = New ModuleGéométrie.Coordonnées(K * EcartementDeGrille, Vmax, Profondeur)
            Grille.Add(Drt)
        Next K

        'Les horizontales
        For K = Ceiling(Vmin / EcartementDeGrille) To Floor(Vmax / EcartementDeGrille)
            Drt = New ModuleGéométrie.Droite(0, 1)
            Drt.Pt0 = New ModuleGéométrie.Coordonnées(Hmin, K * EcartementDeGrille, Profondeur)
            Drt.Pt1 = New ModuleGéométrie.Coordonnées(Hmax, K * EcartementDeGrille, Profondeur)
            Grille.Add(Drt)
        Next K

    End Sub

    ''' <summary>
    ''' Imprimer changes the view scale and offsets while printing and rebuilds them afterwards. Pan
    ''' and zoom are lost.
    ''' </summary>
    Public Sub Imprimer()

        Me.PrintDocument1.OriginAtMargins = False
        Me.PrintDialog1.Document = Me.PrintDocument1

        Dim G As Graphics, Abs0, Ord0 As Double, DecalH, DecalV As Integer

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' PaperSize is in hundredths of an inch, rounded here to whole millimetres as the sheet
            ' sizes are. For example, A4's 827 becomes 210 mm.
            LargeurImprimante = Round(Me.PrintDocument1.DefaultPageSettings.PaperSize.Width * 25.4 / 100)
            HauteurImprimante = Round(Me.PrintDocument1.DefaultPageSettings.PaperSize.Height * 25.4 / 100)

            Me.PrintDocument1.OriginAtMargins = False

            ' With PageUnit in millimetres, EchEcran = 1 and Zoom = 1, the mapping gives sheet
            ' millimetres directly.
            RapportGlobal = EchDessin
            Abs0 = Me.CentrageH + 0.2 - ModuleGlobal.Marge
            Ord0 = Me.CentrageV + 0.2 - ModuleGlobal.Marge

            dH = 0
            dV = 0
            Me.Zoom = 1
            Me.EchEcran = 1
            Me.FacteurEcran = 1

            ' The sizes are compared for exact equality. If no case matches, Landscape keeps its
            ' current value.
            If Me.LargeurPapier = HauteurImprimante And Me.HauteurPapier = LargeurImprimante Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = True

            ElseIf Me.LargeurPapier = LargeurImprimante And Me.HauteurPapier = HauteurImprimante Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = False

            ElseIf Me.LargeurPapier = (2 * LargeurImprimante) And Me.HauteurPapier = HauteurImprimante Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = False


            ElseIf Me.LargeurPapier = HauteurImprimante And Me.HauteurPapier = (2 * LargeurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = True

            ElseIf Me.LargeurPapier = (2 * HauteurImprimante) And Me.HauteurPapier = (2 * LargeurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = True

            ElseIf Me.LargeurPapier = (2 * LargeurImprimante) And Me.HauteurPapier = (2 * HauteurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = False

            ElseIf Me.LargeurPapier = (4 * LargeurImprimante) And Me.HauteurPapier = (2 * HauteurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = False


            ElseIf Me.LargeurPapier = (2 * HauteurImprimante) And Me.HauteurPapier = (4 * LargeurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = True

            ElseIf Me.LargeurPapier = (4 * HauteurImprimante) And Me.HauteurPapier = (4 * LargeurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = True

            ElseIf Me.LargeurPapier = (4 * LargeurImprimante) And Me.HauteurPapier = (4 * HauteurImprimante) Then

                Me.PrintDocument1.DefaultPageSettings.Landscape = False

            End If


            If Me.PrintDocument1.DefaultPageSettings.Landscape Then

                ' Each page shifts the origin by the page size minus Marge, so neighbouring tiles
                ' overlap by Marge. A new tile starts only while at least half a page of sheet
                ' remains. For example, 594 mm on 297 mm pages with Marge 10 prints offsets 0 and
                ' 287.
                For DecalV = 0 To Round(Me.HauteurPapier - (LargeurImprimante / 2)) Step Round(LargeurImprimante - ModuleGlobal.Marge)

                    For DecalH = 0 To Round(Me.LargeurPapier - (HauteurImprimante / 2)) Step Round(HauteurImprimante - ModuleGlobal.Marge)

                        H0 = Abs0 - DecalH
                        V0 = Ord0 - DecalV
                        PrintDocument1.Print()

                    Next DecalH

                Next DecalV

            Else

                For DecalV = 0 To Round(Me.HauteurPapier - (HauteurImprimante / 2)) Step Round(HauteurImprimante - ModuleGlobal.Marge)

                    For DecalH = 0 To Round(Me.LargeurPapier - (LargeurImprimante / 2)) Step Round(LargeurImprimante - ModuleGlobal.Marge)

                        H0 = Abs0 - DecalH
                        V0 = Ord0 - DecalV
                        PrintDocument1.Print()

                    Next DecalH

                Next DecalV

            End If

            'Après impression on repositionne le dessin dans la zone d'écran

            EchEcran = PictureBox1.Height / HauteurPapier
            H0 = CentrageH * EchEcran
            V0 = CentrageV * EchEcran
            G = PictureBox1.CreateGraphics
            FacteurEcran = 25.4 / G.DpiX
            G.Dispose()
            RapportGlobal = EchDessin * EchEcran

        End If


    End Sub

    Private Sub DessineTout(ByVal Graphique As Graphics)

        Dim R As SizeF, SB As SolidBrush, _
        Cte As Cote, Txt, NSlg As ModuleGéométrie.Texte, Fnt, FntChp As Font
        Dim Vbrd As Integer, Stylo As New Pen(Color.Black), Znr As Zone, Slg As ModuleGéométrie.Symbole, Ict As Integer

        R = New SizeF(0, 0)
        SB = New SolidBrush(Color.White)
        'Avant de vouloir tout effacer, testons si cette procédure a été activée avant
        'd'avoir affiché la scruture
        If H0 = 0 And V0 = 0 Then
            Exit Sub
        End If

        ' These zero guards stop the divisions by EchDessin below, and stop fonts from collapsing
        ' to size zero.
        If FacteurEcran = 0 Then FacteurEcran = 1
        If Me.EchDessin = 0 Then Me.EchDessin = 1

        ' From here on, a failing entity is skipped and the loop continues with the next one.
        On Error Resume Next

        If VoirBordure Then


            Stylo.Width = 0.1 * Zoom * EchEcran

            If Bordure.Count = 0 Then

                Encadrement()

            End If

            ' Bordure must hold 13 items. Items 1–4 are drawn always, while items 5–11 and the
            ' arcs 12–13 appear only with a title.
            For Vbrd = 1 To 4
                DessineSegment(Bordure(Vbrd), Graphique, Stylo)
            Next Vbrd

            'Les éléments suivant sont générés mais ne sont affichés que s'il y a un titre à la figure

            If Not Me.Titre = "" Then
                For Vbrd = 5 To 11

                    DessineSegment(Bordure(Vbrd), Graphique, Stylo)

                Next Vbrd

                DessineArc(Bordure(12), Graphique, Stylo)
                DessineArc(Bordure(13), Graphique, Stylo)
                NSlg = New ModuleGéométrie.Texte

                ' For example, EchDessin 0.02 is shown as "1/50", and values above 1 are shown as
                ' they are.
                If Me.EchDessin <= 1 Then NSlg.Chaine = "1/" & (Abs(1 / Me.EchDessin)) Else NSlg.Chaine = Me.EchDessin
                ' Sheet millimetres are mapped back to drawing units, which places the scale text
                ' 23 + Marge from the left edge and 4 + Marge above the bottom edge.
                NSlg.Position.X = (23 + ModuleGlobal.Marge - CentrageH) / EchDessin
                NSlg.Position.Y = (4 + ModuleGlobal.Marge + CentrageV - HauteurPapier) / EchDessin

                FntChp = New Font("Arial", 14)

                DessineTexte("ECHELLE ", NSlg.Chaine, NSlg.Position, FntChp, Graphique, Color.Black, 1, False, False)
                FntChp.Dispose()

                NSlg.Position.X = (Me.LargeurPapier - (5 + ModuleGlobal.Marge) - Me.CentrageH) / Me.EchDessin
                NSlg.Position.Y = (5 + ModuleGlobal.Marge + CentrageV - HauteurPapier) / EchDessin

                Fnt = New Font("Arial", 20)
                DessineTexte(Me.Titre, "", NSlg.Position, Fnt, Graphique, Color.Black, 2, False, False)
                Fnt.Dispose()

            End If
        End If

        ' Dans and Hors are rebuilt on every paint. Dans gets the indices drawn in plane and
        ' undimmed, and Hors gets visible entities that were greyed or out of plane.
        Dans = New Collection
        Hors = New Collection

        ' IZoneCliquée is reset so only zones hit during this paint can set it.
        ModuleGlobal.IZoneCliquée = 0
        For Ict = 1 To ModuleGlobal.Géométrie.Count

            If ModuleGlobal.Géométrie.Item(Ict).Visible Or ModuleGlobal.VoirEffacés Then
                Select Case ModuleGlobal.Géométrie.Item(Ict).GetType.ToString

                    Case "Vallevo.ModuleGéométrie+Point3D"

                        If DessinePoint(ModuleGlobal.Géométrie.Item(Ict), Graphique, False) Then

                            Dans.Add(Ict)

                        Else
                            If ModuleGlobal.Géométrie.Item(Ict).Visible Then
                                Hors.Add(Ict)
                            End If
                        End If

                    Case "Vallevo.ModuleGéométrie+Droite"

                        If DessineDroite(ModuleGlobal.Géométrie.Item(Ict), Graphique, False) Then

                            Dans.Add(Ict)

                        Else

                            If ModuleGlobal.Géométrie.Item(Ict).Visible Then
                                Hors.Add(Ict)
                            End If
                        End If

                    Case "Vallevo.ModuleGéométrie+Cercle"

                        If DessineCercle3(ModuleGlobal.Géométrie.Item(Ict), Graphique, False) Then

                            Dans.Add(Ict)

                        Else

                            If ModuleGlobal.Géométrie.Item(Ict).Visible Then
                                Hors.Add(Ict)
                            End If
                        End If


                    Case "Vallevo.ModuleGéométrie+Bézier"

                        If DessineCourbeBézier(ModuleGlobal.Géométrie.Item(Ict), Graphique, False) Then

                            Dans.Add(Ict)

                        Else

                            If ModuleGlobal.Géométrie.Item(Ict).Visible Then
                                Hors.Add(Ict)
                            End If
                        End If

                    Case "Vallevo.ModuleGéométrie+CourbeLT"

                        If dessineCourbeLT(ModuleGlobal.Géométrie.Item(Ict), Graphique, False) Then

                            Dans.Add(Ict)

                        Else
                            If ModuleGlobal.Géométrie.Item(Ict).Visible Then
                                Hors.Add(Ict)
                            End If
                        End If

                    Case "Vallevo.ModuleGéométrie+Cote"

                        Cte = CType(ModuleGlobal.Géométrie.Item(Ict), ModuleGéométrie.Cote)
                        ' Annotations are drawn only when their Tag equals the parent's Tag. A
                        ' missing Parent fails silently under the error trap.
                        If Cte.Tag = Me.Parent.Tag Then


                            If Cte.Visible Then

                                Dans.Add(Ict)
                                DessineCote(Cte, Graphique)

                            Else

                                If Not Graphique.PageUnit = GraphicsUnit.Millimeter Then

                                    ' A hidden annotation is recoloured in the object itself, and
                                    ' the colour persists after it becomes visible again.
                                    Cte.Couleur = ModuleGlobal.CouleurEffacé
                                    DessineCote(Cte, Graphique)

                                End If

                            End If

                        End If

                    Case "Vallevo.ModuleGéométrie+Texte"

                        Txt = CType(ModuleGlobal.Géométrie.Item(Ict), ModuleGéométrie.Texte)

                        If Txt.Tag = Me.Parent.Tag Then


                            If Txt.Visible Then

                                Dans.Add(Ict)
                                DessineTexte(Txt.Chaine, "", Txt.Position, Txt.Police, Graphique, Txt.Couleur, Txt.Alignement, False, False)

                            Else

                                If Not Graphique.PageUnit = GraphicsUnit.Millimeter Then

                                    Txt.Couleur = ModuleGlobal.CouleurEffacé
                                    DessineTexte(Txt.Chaine, "", Txt.Position, Txt.Police, Graphique, Txt.Couleur, Txt.Alignement, False, False)

                                End If

                            End If

                        End If

                    Case "Vallevo.ModuleGéométrie+Zone"

                        Znr = CType(ModuleGlobal.Géométrie.Item(Ict), ModuleGéométrie.Zone)

                        If Znr.Tag = Me.Parent.Tag Then

                            If Znr.Visible Then

                                Dans.Add(Ict)
                                DessineZone2D(Znr, Graphique, Ict, False)

                            Else

                                If Not Graphique.PageUnit = GraphicsUnit.Millimeter Then

                                    Znr.Couleur = ModuleGlobal.CouleurEffacé
                                    DessineZone2D(Znr, Graphique, Ict, False)

                                End If

                            End If

                        End If

                    Case "Vallevo.ModuleGéométrie+Symbole"

                        Slg = CType(ModuleGlobal.Géométrie.Item(Ict), ModuleGéométrie.Symbole)
                        If Slg.Tag = Me.Parent.Tag Then

                            If Slg.Visible Then
                                Dans.Add(Ict)
                                DessineSymbole(Slg, Graphique, False)

                            Else

                                If Not Graphique.PageUnit = GraphicsUnit.Millimeter Then

                                    Slg.Couleur = ModuleGlobal.CouleurEffacé
                                    DessineSymbole(Slg, Graphique, False)

                                End If
                            End If
                        End If

                End Select

            End If

        Next Ict

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Every Dessine routine tests the millimetre PageUnit to recognise printing, where hidden
        ' and off-plane items are omitted.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        DessineTout(e.Graphics)

    End Sub

    Private Sub Dessin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
