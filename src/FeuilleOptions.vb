''' <summary>
''' Options dialog that edits private working copies of the space bounds, the length unit, the
''' drawing colours and the automatic loading flag, and writes them back to the shared globals only
''' when validated. Load copies the globals into the private fields and the controls. The six text
''' boxes show each bound divided by the unit factor, and typed values are multiplied back, so the
''' fields keep base-unit values while the unit buttons only rescale what is displayed. Colour
''' squares hold each pending colour in their BackColor. Cancel closes without writing anything;
''' Validate rebuilds Espace, stores the unit and colours, saves the automatic flag and returns OK.
''' </summary>
Public Class FeuilleOptions
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' The validate button is wired with AddHandler here rather than with a Handles clause, so
    ''' BoutonValider_Click is attached once for each instance when it is built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        AddHandler BoutonValider.Click, AddressOf BoutonValider_Click
    End Sub

#End Region

    ''' <summary>
    ''' Working bounds kept in base units, where a factor of 1 is the Millimètre button; they are
    ''' seeded here at construction and seeded again in Load.
    ''' </summary>
    Private OptionXmini As Double = Espace.Xmini
    Private OptionXmaxi As Double = Espace.Xmaxi
    Private OptionYmini As Double = Espace.Ymini
    Private OptionYmaxi As Double = Espace.Ymaxi
    Private OptionZmini As Double = Espace.Zmini
    Private OptionZmaxi As Double = Espace.Zmaxi
    ''' <summary>
    ''' Factor between displayed and stored values: 1, 10, 100 or 1000 for the four fixed buttons,
    ''' or whatever Numcara returns for a custom unit.
    ''' </summary>
    Private OptionUnité As Double = Unité
    ''' <summary>
    ''' Set by the default colours button: the tangent and default colours, which have no square,
    ''' go back to red and black only when the dialog is validated.
    ''' </summary>
    Private CouleursDéfaut As Boolean

    ''' <summary>
    ''' Closes without touching Espace, Unité or any colour, so every edit held in the fields and
    ''' squares is dropped; the next Load seeds them again from the globals.
    ''' </summary>
    Private Sub BoutonAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonAnnuler.Click
        Me.Close()
    End Sub

    Private Sub CarréCouleurFond_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurFond.Click
        ' Seeding the dialog makes it open on the square's colour, and because the ShowDialog
        ' result is ignored, a cancelled dialog hands back that seeded colour, so the square keeps
        ' its colour.
        ColorDialog1.Color = CarréCouleurFond.BackColor
        ColorDialog1.ShowDialog(Me)
        ' Only the square changes here; BoutonValider_Click copies this BackColor to the global,
        ' so the square is the only store of the pending choice.
        CarréCouleurFond.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurRéférentiel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurRéférentiel.Click
        ColorDialog1.Color = CarréCouleurRéférentiel.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurRéférentiel.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurLignesRappel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurLignesRappel.Click
        ColorDialog1.Color = CarréCouleurLignesRappel.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurLignesRappel.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurPoint.Click
        ColorDialog1.Color = CarréCouleurPoint.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurPoint.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurCourbeBézier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurCourbeBézier.Click
        ColorDialog1.Color = CarréCouleurCourbeBézier.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurCourbeBézier.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurSurface_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurSurface.Click
        ColorDialog1.Color = CarréCouleurSurface.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurSurface.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurContour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurContour.Click
        ColorDialog1.Color = CarréCouleurContour.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurContour.BackColor = ColorDialog1.Color
    End Sub


    ''' <summary>
    ''' The three LT squares use the same seed, show and read-back steps as the other squares.
    ''' </summary>
    Private Sub CarréCouleurCourbeLT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurCourbeLT.Click
        ColorDialog1.Color = CarréCouleurCourbeLT.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurCourbeLT.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurSurfaceLT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurSurfaceLT.Click
        ColorDialog1.Color = CarréCouleurSurfaceLT.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurSurfaceLT.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurContourSurfaceLT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurContourSurfaceLT.Click
        ColorDialog1.Color = CarréCouleurContourSurfaceLT.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurContourSurfaceLT.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurDroite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurDroite.Click
        ColorDialog1.Color = CarréCouleurDroite.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurDroite.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurCercle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurCercle.Click
        ColorDialog1.Color = CarréCouleurCercle.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurCercle.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurPlan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurPlan.Click
        ColorDialog1.Color = CarréCouleurPlan.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurPlan.BackColor = ColorDialog1.Color
    End Sub

    Private Sub CarréCouleurEffacé_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarréCouleurEffacé.Click
        ColorDialog1.Color = CarréCouleurEffacé.BackColor
        ColorDialog1.ShowDialog(Me)
        CarréCouleurEffacé.BackColor = ColorDialog1.Color
    End Sub

    Private Sub FeuilleOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Help for the whole form opens the keyword index of the compiled help file in ChmPath at
        ' the Options keyword.
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
        HelpProvider1.SetHelpKeyword(Me, "Options")

        ' Reloaded here as well as at construction, so an instance that is shown again starts from
        ' the current globals and not from edits left by an earlier cancel.
        OptionXmini = Espace.Xmini
        OptionXmaxi = Espace.Xmaxi
        OptionYmini = Espace.Ymini
        OptionYmaxi = Espace.Ymaxi
        OptionZmini = Espace.Zmini
        OptionZmaxi = Espace.Zmaxi
        OptionUnité = Unité
        'Onglet ESPACE
        TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
        ' Each box shows a base-unit bound divided by the factor; for example, Xmaxi 1500 with
        ' factor 1000 shows 1.5. These writes from code leave Modified false, so the TextChanged
        ' handlers ignore them.
        TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
        TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
        TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
        TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
        TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
        'Onglet UNITE
        If OptionUnité = 1 Then Millimètre.Checked = True
        ' Checking a button here raises its CheckedChanged handler, which sets OptionUnité to the
        ' same factor and rewrites the six boxes with unchanged values.
        If OptionUnité = 10 Then Centimètre.Checked = True
        If OptionUnité = 100 Then Décimètre.Checked = True
        If OptionUnité = 1000 Then Mètre.Checked = True
        ' Any other value is a custom unit, shown in mmUnité before Autre reads it back.
        If OptionUnité <> 1 And OptionUnité <> 10 And OptionUnité <> 100 And OptionUnité <> 1000 Then
            mmUnité.Text = Caranum(OptionUnité, "0.###")
            UnitéAutre.Checked = True
        End If
        'Onglet COULEURS
        CarréCouleurCourbeBézier.BackColor = CouleurCourbeBézier
        ' The squares receive the current global colours; the colour handlers and the default
        ' button change only these BackColor values.
        CarréCouleurFond.BackColor = CouleurPapier
        CarréCouleurLignesRappel.BackColor = CouleurLigneRappel
        CarréCouleurPoint.BackColor = CouleurPoints
        CarréCouleurRéférentiel.BackColor = CouleurRéférentiels
        CarréCouleurContour.BackColor = CouleurContourCarreau
        CarréCouleurSurface.BackColor = CouleurIsoCarreau
        CarréCouleurCourbeLT.BackColor = CouleurCourbeLT
        CarréCouleurSurfaceLT.BackColor = CouleurIsoSurfaceLT
        CarréCouleurContourSurfaceLT.BackColor = CouleurContourLT
        CarréCouleurDroite.BackColor = CouleurDroites
        CarréCouleurCercle.BackColor = CouleurCercle
        CarréCouleurPlan.BackColor = CouleurPlan
        CarréCouleurEffacé.BackColor = CouleurEffacé
        'Onglet Automatique
        Automatique.Checked = OptionChargementInitialAutomatique

        ' With no child window open every tab stays. Otherwise TabPage4 is kept only when the
        ' active child's full type name is Vallevo.QuatreVues.
        If Fmère.MdiChildren.Length = 0 Then 'Aucune feuille ne doit être chargée
        Else
            If Fmère.ActiveMdiChild.GetType.ToString <> "Vallevo.QuatreVues" Then
                TabControl1.TabPages.Remove(TabPage4)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns typed text into OptionXmini in base units; for example, with factor 10, typing 2.5
    ''' gives 25. Modified is true only after the user types, so the rounded text written by Load
    ''' and by the unit handlers is not read back, which would drop digits beyond three decimals.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Modified = True Then
            Dim str As String
            Dim Décale As Integer
            str = TextBox1.Text
            Décale = InStr(str, ".")
            ' A lone & is ignored and leaves the previous value in place.
            If str = "&" Then Exit Sub
            ' Replaces the first dot with a comma before IsNumeric and CType, which follow the
            ' current culture. For 2.5, Décale is 2, Left gives 2, Right of length 1 gives 5, and
            ' the result is 2,5.
            If Décale > 0 Then str = Strings.Left(str, Décale - 1) & "," & Strings.Right(str, str.Length - Décale)
            ' Text that is not numeric, such as an empty box, leaves OptionXmini at its last
            ' accepted value. Multiplying by OptionUnité converts the displayed number back to
            ' base units.
            If IsNumeric(str) Then OptionXmini = CType(str, Double) * OptionUnité
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as TextBox1_TextChanged, feeding OptionXmaxi.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Modified = True Then
            Dim str As String
            Dim Décale As Integer
            str = TextBox2.Text
            Décale = InStr(str, ".")
            If str = "&" Then Exit Sub
            If Décale > 0 Then str = Strings.Left(str, Décale - 1) & "," & Strings.Right(str, str.Length - Décale)
            If IsNumeric(str) Then OptionXmaxi = CType(str, Double) * OptionUnité
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as TextBox1_TextChanged, feeding OptionYmini.
    ''' </summary>
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        If TextBox3.Modified = True Then
            Dim str As String
            Dim Décale As Integer
            str = TextBox3.Text
            Décale = InStr(str, ".")
            If str = "&" Then Exit Sub
            If Décale > 0 Then str = Strings.Left(str, Décale - 1) & "," & Strings.Right(str, str.Length - Décale)
            If IsNumeric(str) Then OptionYmini = CType(str, Double) * OptionUnité
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as TextBox1_TextChanged, feeding OptionYmaxi.
    ''' </summary>
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox4.Modified = True Then
            Dim str As String
            Dim Décale As Integer
            str = TextBox4.Text
            Décale = InStr(str, ".")
            If str = "&" Then Exit Sub
            If Décale > 0 Then str = Strings.Left(str, Décale - 1) & "," & Strings.Right(str, str.Length - Décale)
            If IsNumeric(str) Then OptionYmaxi = CType(str, Double) * OptionUnité
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as TextBox1_TextChanged, feeding OptionZmini.
    ''' </summary>
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        If TextBox5.Modified = True Then
            Dim str As String
            Dim Décale As Integer
            str = TextBox5.Text
            Décale = InStr(str, ".")
            If str = "&" Then Exit Sub
            If Décale > 0 Then str = Strings.Left(str, Décale - 1) & "," & Strings.Right(str, str.Length - Décale)
            If IsNumeric(str) Then OptionZmini = CType(str, Double) * OptionUnité
        End If
    End Sub

    ''' <summary>
    ''' Same parsing as TextBox1_TextChanged, feeding OptionZmaxi.
    ''' </summary>
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        If TextBox6.Modified = True Then
            Dim str As String
            Dim Décale As Integer
            str = TextBox6.Text
            Décale = InStr(str, ".")
            If str = "&" Then Exit Sub
            If Décale > 0 Then str = Strings.Left(str, Décale - 1) & "," & Strings.Right(str, str.Length - Décale)
            If IsNumeric(str) Then OptionZmaxi = CType(str, Double) * OptionUnité
        End If
    End Sub

    ''' <summary>
    ''' The unit buttons only rescale the display: the Option bounds stay in base units and the
    ''' boxes are rewritten as bound divided by factor, so Xmaxi 1500 shows 1500 under Millimètre
    ''' and 1.5 here.
    ''' </summary>
    Private Sub Mètre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mètre.CheckedChanged
        ' CheckedChanged also fires on the button that loses its check. That button leaves
        ' OptionUnité alone but still rewrites the boxes, and by the time the second of the two
        ' events runs the factor is the new one, so the boxes end on the new factor whichever
        ' event comes first.
        If Mètre.Checked Then OptionUnité = 1000
        TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
        TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
        TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
        TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
        TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
        TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
    End Sub

    ''' <summary>
    ''' Factor 100; same rescaling as Mètre_CheckedChanged.
    ''' </summary>
    Private Sub Décimètre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Décimètre.CheckedChanged
        If Décimètre.Checked Then OptionUnité = 100
        TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
        TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
        TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
        TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
        TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
        TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
    End Sub

    ''' <summary>
    ''' Factor 10; same rescaling as Mètre_CheckedChanged.
    ''' </summary>
    Private Sub Centimètre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Centimètre.CheckedChanged
        If Centimètre.Checked Then OptionUnité = 10
        TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
        TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
        TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
        TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
        TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
        TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
    End Sub

    ''' <summary>
    ''' Factor 1, the base unit, so the boxes show the stored bounds unchanged.
    ''' </summary>
    Private Sub Millimètre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Millimètre.CheckedChanged
        If Millimètre.Checked Then OptionUnité = 1
        TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
        TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
        TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
        TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
        TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
        TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
    End Sub

    Private Sub UnitéAutre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnitéAutre.CheckedChanged
        ' Only the custom unit makes mmUnité editable. Its text, read through Numcara, becomes the
        ' factor, so a custom value of 25 shows Xmaxi 1500 as 60.
        If UnitéAutre.Checked Then
            mmUnité.Enabled = True
            OptionUnité = Numcara(mmUnité.Text)
            TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
            TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
            TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
            TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
            TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
            TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
        Else
            ' Disabling the box when a fixed unit is chosen means the user cannot type in it, so
            ' mmUnité_TextChanged cannot change the factor while a fixed unit is checked.
            mmUnité.Enabled = False
        End If
    End Sub

    Private Sub mmUnité_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mmUnité.TextChanged
        ' Modified filters out the text Load writes into the box, so at load time the factor comes
        ' from mmUnité only when UnitéAutre is checked. Each later keystroke derives the factor
        ' again and rescales the six boxes.
        If mmUnité.Modified Then
            OptionUnité = Numcara(mmUnité.Text)
            TextBox1.Text = Caranum(OptionXmini / OptionUnité, "0.###")
            TextBox2.Text = Caranum(OptionXmaxi / OptionUnité, "0.###")
            TextBox3.Text = Caranum(OptionYmini / OptionUnité, "0.###")
            TextBox4.Text = Caranum(OptionYmaxi / OptionUnité, "0.###")
            TextBox5.Text = Caranum(OptionZmini / OptionUnité, "0.###")
            TextBox6.Text = Caranum(OptionZmaxi / OptionUnité, "0.###")
        End If

    End Sub

    ''' <summary>
    ''' Resets only the squares, as a preview; no global colour changes unless the dialog is then
    ''' validated.
    ''' </summary>
    Private Sub BoutonCouleurDéfaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonCouleurDéfaut.Click
        CarréCouleurRéférentiel.BackColor = Color.Blue
        CarréCouleurLignesRappel.BackColor = Color.FromArgb(200, 200, 255)
        CarréCouleurPoint.BackColor = Color.Gray
        CarréCouleurDroite.BackColor = Color.FromArgb(0, 180, 0)
        CarréCouleurFond.BackColor = Color.White
        CarréCouleurCourbeBézier.BackColor = Color.FromArgb(215, 128, 0)
        CarréCouleurContour.BackColor = Color.FromArgb(215, 128, 0)
        CarréCouleurSurface.BackColor = Color.FromArgb(255, 220, 185)
        CarréCouleurCourbeLT.BackColor = Color.FromArgb(128, 128, 255)
        CarréCouleurSurfaceLT.BackColor = Color.FromArgb(204, 230, 255)
        CarréCouleurContourSurfaceLT.BackColor = Color.FromArgb(128, 128, 192)
        CarréCouleurCercle.BackColor = Color.FromArgb(255, 0, 255)
        CarréCouleurPlan.BackColor = Color.FromArgb(255, 215, 0)
        CarréCouleurEffacé.BackColor = Color.FromArgb(200, 200, 200)
        CouleursDéfaut = True
        Refresh()
    End Sub

    ''' <summary>
    ''' Writes the working copies back: the space, the unit, the colours of the squares and the
    ''' automatic reopening, also kept in the settings that FeuilleMère reads at start.
    ''' </summary>
    Private Sub BoutonValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Onglet ESPACE, the constructor puts each smaller bound in the mini field.
        Espace = New StructureEspace(OptionXmini, OptionXmaxi, OptionYmini, OptionYmaxi, OptionZmini, OptionZmaxi)
        'Onglet UNITE
        Unité = OptionUnité
        'Onglet COULEURS, the reverse of Load.
        CouleurCourbeBézier = CarréCouleurCourbeBézier.BackColor
        CouleurPapier = CarréCouleurFond.BackColor
        CouleurLigneRappel = CarréCouleurLignesRappel.BackColor
        CouleurPoints = CarréCouleurPoint.BackColor
        CouleurRéférentiels = CarréCouleurRéférentiel.BackColor
        CouleurContourCarreau = CarréCouleurContour.BackColor
        CouleurIsoCarreau = CarréCouleurSurface.BackColor
        CouleurCourbeLT = CarréCouleurCourbeLT.BackColor
        CouleurIsoSurfaceLT = CarréCouleurSurfaceLT.BackColor
        CouleurContourLT = CarréCouleurContourSurfaceLT.BackColor
        CouleurDroites = CarréCouleurDroite.BackColor
        CouleurCercle = CarréCouleurCercle.BackColor
        CouleurPlan = CarréCouleurPlan.BackColor
        CouleurEffacé = CarréCouleurEffacé.BackColor
        If CouleursDéfaut Then
            CouleurTangente = Color.Red
            CouleurParDéfaut = Color.Black
        End If
        'Onglet Automatique
        OptionChargementInitialAutomatique = Automatique.Checked
        ' SaveSetting stores the flag in the per-user Visual Basic program settings under the name
        ' in Appli, section Options, key ChargementAutomatique. This method does not persist the
        ' other values it sets.
        SaveSetting(Appli, "Options", "ChargementAutomatique", OptionChargementInitialAutomatique)
        ' OK tells the ShowDialog caller that the globals were updated; closing through Annuler
        ' gives the caller a result other than OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
