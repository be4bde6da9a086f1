<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditeurValeur
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents Cellule As System.Windows.Forms.TextBox
    Friend WithEvents MnuAffichage As System.Windows.Forms.MenuItem
    Friend WithEvents MnuEntier As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu2décimales As System.Windows.Forms.MenuItem
    Friend WithEvents Mnu3décimales As System.Windows.Forms.MenuItem
    Friend WithEvents BoutonAnnuler As System.Windows.Forms.Button
    Friend WithEvents BoutonValider As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Cellule = New System.Windows.Forms.TextBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MnuAffichage = New System.Windows.Forms.MenuItem()
        Me.MnuEntier = New System.Windows.Forms.MenuItem()
        Me.Mnu2décimales = New System.Windows.Forms.MenuItem()
        Me.Mnu3décimales = New System.Windows.Forms.MenuItem()
        Me.BoutonAnnuler = New System.Windows.Forms.Button()
        Me.BoutonValider = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'Cellule
        '
        Me.Cellule.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cellule.Location = New System.Drawing.Point(32, 16)
        Me.Cellule.Name = "Cellule"
        Me.Cellule.Size = New System.Drawing.Size(128, 26)
        Me.Cellule.TabIndex = 1
        Me.Cellule.Text = ""
        Me.Cellule.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuAffichage})
        '
        'MnuAffichage
        '
        Me.MnuAffichage.Index = 0
        Me.MnuAffichage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuEntier, Me.Mnu2décimales, Me.Mnu3décimales})
        Me.MnuAffichage.Text = "Affichage"
        '
        'MnuEntier
        '
        Me.MnuEntier.Index = 0
        Me.MnuEntier.Text = "Entier"
        '
        'Mnu2décimales
        '
        Me.Mnu2décimales.Index = 1
        Me.Mnu2décimales.Text = "2 décimales"
        '
        'Mnu3décimales
        '
        Me.Mnu3décimales.Index = 2
        Me.Mnu3décimales.Text = "3 décimales"
        '
        'BoutonAnnuler
        '
        Me.BoutonAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BoutonAnnuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonAnnuler.Location = New System.Drawing.Point(8, 56)
        Me.BoutonAnnuler.Name = "BoutonAnnuler"
        Me.BoutonAnnuler.Size = New System.Drawing.Size(80, 24)
        Me.BoutonAnnuler.TabIndex = 2
        Me.BoutonAnnuler.Text = "Annuler"
        '
        'BoutonValider
        '
        Me.BoutonValider.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BoutonValider.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonValider.Location = New System.Drawing.Point(104, 56)
        Me.BoutonValider.Name = "BoutonValider"
        Me.BoutonValider.Size = New System.Drawing.Size(80, 23)
        Me.BoutonValider.TabIndex = 3
        Me.BoutonValider.Text = "Valider"
        '
        'EditeurValeur
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(192, 88)
        Me.ControlBox = False
        Me.Controls.Add(Me.BoutonValider)
        Me.Controls.Add(Me.BoutonAnnuler)
        Me.Controls.Add(Me.Cellule)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "EditeurValeur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VALEUR"
        Me.ResumeLayout(False)

    End Sub

End Class
