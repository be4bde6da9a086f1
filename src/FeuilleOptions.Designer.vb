<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FeuilleOptions
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents BoutonAnnuler As System.Windows.Forms.Button
    Friend WithEvents BoutonValider As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurFond As System.Windows.Forms.PictureBox
    Friend WithEvents CarréCouleurRéférentiel As System.Windows.Forms.PictureBox
    Friend WithEvents CarréCouleurLignesRappel As System.Windows.Forms.PictureBox
    Friend WithEvents CarréCouleurPoint As System.Windows.Forms.PictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurCourbeBézier As System.Windows.Forms.PictureBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents CarréCouleurSurface As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurContour As System.Windows.Forms.PictureBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurSurfaceLT As System.Windows.Forms.PictureBox
    Friend WithEvents CarréCouleurCourbeLT As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurContourSurfaceLT As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurDroite As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurCercle As System.Windows.Forms.PictureBox
    Friend WithEvents CarréCouleurPlan As System.Windows.Forms.PictureBox
    Friend WithEvents label24 As System.Windows.Forms.Label
    Friend WithEvents CarréCouleurEffacé As System.Windows.Forms.PictureBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Mètre As System.Windows.Forms.RadioButton
    Friend WithEvents Décimètre As System.Windows.Forms.RadioButton
    Friend WithEvents Centimètre As System.Windows.Forms.RadioButton
    Friend WithEvents Millimètre As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents mmUnité As System.Windows.Forms.TextBox
    Friend WithEvents UnitéAutre As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents BoutonCouleurDéfaut As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Automatique As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.BoutonCouleurDéfaut = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.CarréCouleurPlan = New System.Windows.Forms.PictureBox
        Me.label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.CarréCouleurEffacé = New System.Windows.Forms.PictureBox
        Me.CarréCouleurCercle = New System.Windows.Forms.PictureBox
        Me.CarréCouleurDroite = New System.Windows.Forms.PictureBox
        Me.CarréCouleurContourSurfaceLT = New System.Windows.Forms.PictureBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.CarréCouleurSurfaceLT = New System.Windows.Forms.PictureBox
        Me.CarréCouleurCourbeLT = New System.Windows.Forms.PictureBox
        Me.CarréCouleurContour = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.CarréCouleurSurface = New System.Windows.Forms.PictureBox
        Me.CarréCouleurCourbeBézier = New System.Windows.Forms.PictureBox
        Me.CarréCouleurPoint = New System.Windows.Forms.PictureBox
        Me.CarréCouleurLignesRappel = New System.Windows.Forms.PictureBox
        Me.CarréCouleurRéférentiel = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.CarréCouleurFond = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.mmUnité = New System.Windows.Forms.TextBox
        Me.UnitéAutre = New System.Windows.Forms.RadioButton
        Me.Millimètre = New System.Windows.Forms.RadioButton
        Me.Centimètre = New System.Windows.Forms.RadioButton
        Me.Décimètre = New System.Windows.Forms.RadioButton
        Me.Mètre = New System.Windows.Forms.RadioButton
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Automatique = New System.Windows.Forms.CheckBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.BoutonValider = New System.Windows.Forms.Button
        Me.BoutonAnnuler = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Label26 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(505, 362)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.TextBox6)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TextBox5)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.TextBox4)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(497, 336)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ESPACE"
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(104, 32)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(272, 24)
        Me.Label27.TabIndex = 14
        Me.Label27.Text = "ESPACE DE TRAVAIL"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(24, 72)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(432, 48)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "L' échelle et le cadrage des vues sont calculés en fonction de l' espace de travail qui englobe l' objet à modéliser"
        '
        'TextBox6
        '
        Me.TextBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox6.Location = New System.Drawing.Point(336, 264)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(64, 26)
        Me.TextBox6.TabIndex = 11
        Me.TextBox6.Text = "100"
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(280, 264)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 22)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Z maxi"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox5
        '
        Me.TextBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox5.Location = New System.Drawing.Point(120, 264)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(64, 26)
        Me.TextBox5.TabIndex = 9
        Me.TextBox5.Text = "-100"
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 264)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 22)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Z mini"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox4
        '
        Me.TextBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox4.Location = New System.Drawing.Point(336, 208)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(64, 26)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = "100"
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(280, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 22)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Y maxi"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox3
        '
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.Location = New System.Drawing.Point(120, 208)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(64, 26)
        Me.TextBox3.TabIndex = 5
        Me.TextBox3.Text = "-100"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(64, 208)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 22)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Y mini"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox2
        '
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.Location = New System.Drawing.Point(336, 152)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(64, 26)
        Me.TextBox2.TabIndex = 3
        Me.TextBox2.Text = "100"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(280, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 22)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "X maxi"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(120, 152)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(64, 26)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "-100"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(64, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X mini"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.Label26)
        Me.TabPage4.Controls.Add(Me.BoutonCouleurDéfaut)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.CarréCouleurPlan)
        Me.TabPage4.Controls.Add(Me.label24)
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Label21)
        Me.TabPage4.Controls.Add(Me.CarréCouleurEffacé)
        Me.TabPage4.Controls.Add(Me.CarréCouleurCercle)
        Me.TabPage4.Controls.Add(Me.CarréCouleurDroite)
        Me.TabPage4.Controls.Add(Me.CarréCouleurContourSurfaceLT)
        Me.TabPage4.Controls.Add(Me.Label20)
        Me.TabPage4.Controls.Add(Me.Label18)
        Me.TabPage4.Controls.Add(Me.Label15)
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.CarréCouleurSurfaceLT)
        Me.TabPage4.Controls.Add(Me.CarréCouleurCourbeLT)
        Me.TabPage4.Controls.Add(Me.CarréCouleurContour)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.CarréCouleurSurface)
        Me.TabPage4.Controls.Add(Me.CarréCouleurCourbeBézier)
        Me.TabPage4.Controls.Add(Me.CarréCouleurPoint)
        Me.TabPage4.Controls.Add(Me.CarréCouleurLignesRappel)
        Me.TabPage4.Controls.Add(Me.CarréCouleurRéférentiel)
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.CarréCouleurFond)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(497, 336)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "COULEURS"
        '
        'BoutonCouleurDéfaut
        '
        Me.BoutonCouleurDéfaut.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonCouleurDéfaut.Location = New System.Drawing.Point(312, 296)
        Me.BoutonCouleurDéfaut.Name = "BoutonCouleurDéfaut"
        Me.BoutonCouleurDéfaut.Size = New System.Drawing.Size(168, 24)
        Me.BoutonCouleurDéfaut.TabIndex = 38
        Me.BoutonCouleurDéfaut.Text = "Couleurs par défaut"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(72, 272)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(176, 24)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Plans"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CarréCouleurPlan
        '
        Me.CarréCouleurPlan.BackColor = System.Drawing.Color.White
        Me.CarréCouleurPlan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurPlan.Location = New System.Drawing.Point(32, 272)
        Me.CarréCouleurPlan.Name = "CarréCouleurPlan"
        Me.CarréCouleurPlan.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurPlan.TabIndex = 36
        Me.CarréCouleurPlan.TabStop = False
        '
        'label24
        '
        Me.label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label24.Location = New System.Drawing.Point(304, 240)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(176, 24)
        Me.label24.TabIndex = 33
        Me.label24.Text = "Eléments effacés"
        Me.label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(304, 176)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(176, 24)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Cercles"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(304, 144)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(176, 24)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Droites"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(304, 112)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(176, 24)
        Me.Label21.TabIndex = 30
        Me.Label21.Text = "Contours surfaces"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CarréCouleurEffacé
        '
        Me.CarréCouleurEffacé.BackColor = System.Drawing.Color.White
        Me.CarréCouleurEffacé.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurEffacé.Location = New System.Drawing.Point(272, 240)
        Me.CarréCouleurEffacé.Name = "CarréCouleurEffacé"
        Me.CarréCouleurEffacé.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurEffacé.TabIndex = 27
        Me.CarréCouleurEffacé.TabStop = False
        '
        'CarréCouleurCercle
        '
        Me.CarréCouleurCercle.BackColor = System.Drawing.Color.White
        Me.CarréCouleurCercle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurCercle.Location = New System.Drawing.Point(272, 176)
        Me.CarréCouleurCercle.Name = "CarréCouleurCercle"
        Me.CarréCouleurCercle.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurCercle.TabIndex = 26
        Me.CarréCouleurCercle.TabStop = False
        '
        'CarréCouleurDroite
        '
        Me.CarréCouleurDroite.BackColor = System.Drawing.Color.White
        Me.CarréCouleurDroite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurDroite.Location = New System.Drawing.Point(272, 144)
        Me.CarréCouleurDroite.Name = "CarréCouleurDroite"
        Me.CarréCouleurDroite.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurDroite.TabIndex = 25
        Me.CarréCouleurDroite.TabStop = False
        '
        'CarréCouleurContourSurfaceLT
        '
        Me.CarréCouleurContourSurfaceLT.BackColor = System.Drawing.Color.White
        Me.CarréCouleurContourSurfaceLT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurContourSurfaceLT.Location = New System.Drawing.Point(272, 112)
        Me.CarréCouleurContourSurfaceLT.Name = "CarréCouleurContourSurfaceLT"
        Me.CarréCouleurContourSurfaceLT.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurContourSurfaceLT.TabIndex = 24
        Me.CarréCouleurContourSurfaceLT.TabStop = False
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(304, 80)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(176, 24)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "Surfaces "
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(304, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(176, 24)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Courbes "
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(72, 240)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(176, 24)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Contour de carreaux"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(72, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(176, 24)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Carreaux de Bézier"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CarréCouleurSurfaceLT
        '
        Me.CarréCouleurSurfaceLT.BackColor = System.Drawing.Color.White
        Me.CarréCouleurSurfaceLT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurSurfaceLT.Location = New System.Drawing.Point(272, 80)
        Me.CarréCouleurSurfaceLT.Name = "CarréCouleurSurfaceLT"
        Me.CarréCouleurSurfaceLT.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurSurfaceLT.TabIndex = 17
        Me.CarréCouleurSurfaceLT.TabStop = False
        '
        'CarréCouleurCourbeLT
        '
        Me.CarréCouleurCourbeLT.BackColor = System.Drawing.Color.White
        Me.CarréCouleurCourbeLT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurCourbeLT.Location = New System.Drawing.Point(272, 48)
        Me.CarréCouleurCourbeLT.Name = "CarréCouleurCourbeLT"
        Me.CarréCouleurCourbeLT.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurCourbeLT.TabIndex = 15
        Me.CarréCouleurCourbeLT.TabStop = False
        '
        'CarréCouleurContour
        '
        Me.CarréCouleurContour.BackColor = System.Drawing.Color.White
        Me.CarréCouleurContour.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurContour.Location = New System.Drawing.Point(32, 240)
        Me.CarréCouleurContour.Name = "CarréCouleurContour"
        Me.CarréCouleurContour.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurContour.TabIndex = 13
        Me.CarréCouleurContour.TabStop = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(72, 144)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(176, 24)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Points"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(64, 112)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(184, 24)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Lignes de rappel"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(72, 80)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(176, 24)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Référentiel"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(72, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(176, 24)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Courbes de Bézier"
        '
        'CarréCouleurSurface
        '
        Me.CarréCouleurSurface.BackColor = System.Drawing.Color.White
        Me.CarréCouleurSurface.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurSurface.Location = New System.Drawing.Point(32, 208)
        Me.CarréCouleurSurface.Name = "CarréCouleurSurface"
        Me.CarréCouleurSurface.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurSurface.TabIndex = 7
        Me.CarréCouleurSurface.TabStop = False
        '
        'CarréCouleurCourbeBézier
        '
        Me.CarréCouleurCourbeBézier.BackColor = System.Drawing.Color.White
        Me.CarréCouleurCourbeBézier.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurCourbeBézier.Location = New System.Drawing.Point(32, 176)
        Me.CarréCouleurCourbeBézier.Name = "CarréCouleurCourbeBézier"
        Me.CarréCouleurCourbeBézier.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurCourbeBézier.TabIndex = 5
        Me.CarréCouleurCourbeBézier.TabStop = False
        '
        'CarréCouleurPoint
        '
        Me.CarréCouleurPoint.BackColor = System.Drawing.Color.White
        Me.CarréCouleurPoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurPoint.Location = New System.Drawing.Point(32, 144)
        Me.CarréCouleurPoint.Name = "CarréCouleurPoint"
        Me.CarréCouleurPoint.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurPoint.TabIndex = 4
        Me.CarréCouleurPoint.TabStop = False
        '
        'CarréCouleurLignesRappel
        '
        Me.CarréCouleurLignesRappel.BackColor = System.Drawing.Color.White
        Me.CarréCouleurLignesRappel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurLignesRappel.Location = New System.Drawing.Point(32, 112)
        Me.CarréCouleurLignesRappel.Name = "CarréCouleurLignesRappel"
        Me.CarréCouleurLignesRappel.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurLignesRappel.TabIndex = 3
        Me.CarréCouleurLignesRappel.TabStop = False
        '
        'CarréCouleurRéférentiel
        '
        Me.CarréCouleurRéférentiel.BackColor = System.Drawing.Color.White
        Me.CarréCouleurRéférentiel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurRéférentiel.Location = New System.Drawing.Point(32, 80)
        Me.CarréCouleurRéférentiel.Name = "CarréCouleurRéférentiel"
        Me.CarréCouleurRéférentiel.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurRéférentiel.TabIndex = 2
        Me.CarréCouleurRéférentiel.TabStop = False
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(72, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(176, 24)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Fond"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CarréCouleurFond
        '
        Me.CarréCouleurFond.BackColor = System.Drawing.Color.White
        Me.CarréCouleurFond.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CarréCouleurFond.Location = New System.Drawing.Point(32, 48)
        Me.CarréCouleurFond.Name = "CarréCouleurFond"
        Me.CarréCouleurFond.Size = New System.Drawing.Size(24, 24)
        Me.CarréCouleurFond.TabIndex = 0
        Me.CarréCouleurFond.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label17)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.mmUnité)
        Me.TabPage2.Controls.Add(Me.UnitéAutre)
        Me.TabPage2.Controls.Add(Me.Millimètre)
        Me.TabPage2.Controls.Add(Me.Centimètre)
        Me.TabPage2.Controls.Add(Me.Décimètre)
        Me.TabPage2.Controls.Add(Me.Mètre)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(497, 336)
        Me.TabPage2.TabIndex = 4
        Me.TabPage2.Text = "UNITE"
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(232, 56)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(256, 48)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = " unité de longueur utilisée pour le dialogue et l'affichage des cotes"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(264, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(176, 40)
        Me.Label17.TabIndex = 7
        Me.Label17.Text = "Système d' unité"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(232, 288)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 16)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "mm"
        '
        'mmUnité
        '
        Me.mmUnité.Enabled = False
        Me.mmUnité.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mmUnité.Location = New System.Drawing.Point(144, 280)
        Me.mmUnité.Name = "mmUnité"
        Me.mmUnité.Size = New System.Drawing.Size(80, 26)
        Me.mmUnité.TabIndex = 5
        Me.mmUnité.Text = "25.4"
        Me.mmUnité.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'UnitéAutre
        '
        Me.UnitéAutre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UnitéAutre.Location = New System.Drawing.Point(80, 280)
        Me.UnitéAutre.Name = "UnitéAutre"
        Me.UnitéAutre.Size = New System.Drawing.Size(64, 32)
        Me.UnitéAutre.TabIndex = 4
        Me.UnitéAutre.Text = "Autre"
        '
        'Millimètre
        '
        Me.Millimètre.Checked = True
        Me.Millimètre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Millimètre.Location = New System.Drawing.Point(80, 96)
        Me.Millimètre.Name = "Millimètre"
        Me.Millimètre.Size = New System.Drawing.Size(112, 24)
        Me.Millimètre.TabIndex = 0
        Me.Millimètre.TabStop = True
        Me.Millimètre.Text = "Millimètre"
        '
        'Centimètre
        '
        Me.Centimètre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Centimètre.Location = New System.Drawing.Point(80, 128)
        Me.Centimètre.Name = "Centimètre"
        Me.Centimètre.Size = New System.Drawing.Size(112, 32)
        Me.Centimètre.TabIndex = 1
        Me.Centimètre.Text = "Centimètre"
        '
        'Décimètre
        '
        Me.Décimètre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Décimètre.Location = New System.Drawing.Point(80, 168)
        Me.Décimètre.Name = "Décimètre"
        Me.Décimètre.Size = New System.Drawing.Size(112, 40)
        Me.Décimètre.TabIndex = 2
        Me.Décimètre.Text = "Décimètre"
        '
        'Mètre
        '
        Me.Mètre.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Mètre.Location = New System.Drawing.Point(80, 216)
        Me.Mètre.Name = "Mètre"
        Me.Mètre.Size = New System.Drawing.Size(112, 32)
        Me.Mètre.TabIndex = 3
        Me.Mètre.Text = "Mètre"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Automatique)
        Me.TabPage3.Controls.Add(Me.Label25)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(497, 336)
        Me.TabPage3.TabIndex = 5
        Me.TabPage3.Text = "AUTOMATIQUE"
        '
        'Automatique
        '
        Me.Automatique.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Automatique.Location = New System.Drawing.Point(120, 192)
        Me.Automatique.Name = "Automatique"
        Me.Automatique.Size = New System.Drawing.Size(224, 48)
        Me.Automatique.TabIndex = 1
        Me.Automatique.Text = "Ouverture automatique"
        Me.Automatique.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 112)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(472, 40)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Au démarrage de MiCôSystème, cette option permet d'ouvrir automatiquement le dernier fichier utilisé précédemment ."
        '
        'BoutonValider
        '
        Me.BoutonValider.BackColor = System.Drawing.SystemColors.Control
        Me.BoutonValider.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonValider.Location = New System.Drawing.Point(355, 362)
        Me.BoutonValider.Name = "BoutonValider"
        Me.BoutonValider.Size = New System.Drawing.Size(127, 27)
        Me.BoutonValider.TabIndex = 1
        Me.BoutonValider.Text = "Valider"
        '
        'BoutonAnnuler
        '
        Me.BoutonAnnuler.BackColor = System.Drawing.SystemColors.Control
        Me.BoutonAnnuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonAnnuler.Location = New System.Drawing.Point(210, 363)
        Me.BoutonAnnuler.Name = "BoutonAnnuler"
        Me.BoutonAnnuler.Size = New System.Drawing.Size(130, 25)
        Me.BoutonAnnuler.TabIndex = 2
        Me.BoutonAnnuler.Text = "Annuler"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label26.Location = New System.Drawing.Point(24, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(456, 24)
        Me.Label26.TabIndex = 39
        Me.Label26.Text = "Couleurs des éléments graphiques dans l'espace 3D"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FeuilleOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(505, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BoutonValider)
        Me.Controls.Add(Me.BoutonAnnuler)
        Me.DockPadding.Bottom = 30
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FeuilleOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
