<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditeurPoint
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents BoutonAnnuler As System.Windows.Forms.Button
    Friend WithEvents BoutonValider As System.Windows.Forms.Button
    Friend WithEvents MnuEntier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuDécimales As System.Windows.Forms.MenuItem
    Friend WithEvents CaseX As System.Windows.Forms.TextBox
    Friend WithEvents CaseY As System.Windows.Forms.TextBox
    Friend WithEvents CaseZ As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MnuEdition As System.Windows.Forms.MenuItem
    Friend WithEvents MnuCopier As System.Windows.Forms.MenuItem
    Friend WithEvents MnuColler As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditeurPoint))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CaseX = New System.Windows.Forms.TextBox
        Me.CaseY = New System.Windows.Forms.TextBox
        Me.CaseZ = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BoutonAnnuler = New System.Windows.Forms.Button
        Me.BoutonValider = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MnuEdition = New System.Windows.Forms.MenuItem
        Me.MnuCopier = New System.Windows.Forms.MenuItem
        Me.MnuColler = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MnuEntier = New System.Windows.Forms.MenuItem
        Me.MnuDécimales = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Location = New System.Drawing.Point(32, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label2.Location = New System.Drawing.Point(32, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 24)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Y"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Label3.Location = New System.Drawing.Point(32, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 24)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Z"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CaseX
        '
        Me.CaseX.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaseX.Location = New System.Drawing.Point(72, 8)
        Me.CaseX.Name = "CaseX"
        Me.CaseX.Size = New System.Drawing.Size(120, 26)
        Me.CaseX.TabIndex = 3
        Me.CaseX.Text = "0,00"
        Me.CaseX.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CaseY
        '
        Me.CaseY.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaseY.Location = New System.Drawing.Point(72, 40)
        Me.CaseY.Name = "CaseY"
        Me.CaseY.Size = New System.Drawing.Size(120, 26)
        Me.CaseY.TabIndex = 4
        Me.CaseY.Text = "0,00"
        Me.CaseY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CaseZ
        '
        Me.CaseZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaseZ.Location = New System.Drawing.Point(72, 72)
        Me.CaseZ.Name = "CaseZ"
        Me.CaseZ.Size = New System.Drawing.Size(120, 26)
        Me.CaseZ.TabIndex = 5
        Me.CaseZ.Text = "-1234,56"
        Me.CaseZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoutonAnnuler
        '
        Me.BoutonAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BoutonAnnuler.Location = New System.Drawing.Point(56, 112)
        Me.BoutonAnnuler.Name = "BoutonAnnuler"
        Me.BoutonAnnuler.Size = New System.Drawing.Size(72, 23)
        Me.BoutonAnnuler.TabIndex = 6
        Me.BoutonAnnuler.Text = "Annuler"
        '
        'BoutonValider
        '
        Me.BoutonValider.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BoutonValider.Location = New System.Drawing.Point(136, 112)
        Me.BoutonValider.Name = "BoutonValider"
        Me.BoutonValider.Size = New System.Drawing.Size(72, 23)
        Me.BoutonValider.TabIndex = 7
        Me.BoutonValider.Text = "Valider"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuEdition, Me.MenuItem4, Me.MenuItem1})
        '
        'MnuEdition
        '
        Me.MnuEdition.Index = 0
        Me.MnuEdition.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuCopier, Me.MnuColler})
        Me.MnuEdition.Text = "Edition"
        '
        'MnuCopier
        '
        Me.MnuCopier.Index = 0
        Me.MnuCopier.Text = "Copier"
        '
        'MnuColler
        '
        Me.MnuColler.Index = 1
        Me.MnuColler.Text = "Coller"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuEntier, Me.MnuDécimales})
        Me.MenuItem4.Text = "Affichage"
        '
        'MnuEntier
        '
        Me.MnuEntier.Index = 0
        Me.MnuEntier.Text = "Entier"
        '
        'MnuDécimales
        '
        Me.MnuDécimales.Index = 1
        Me.MnuDécimales.Text = "2 décimales"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "Aide  ?"
        '
        'EditeurPoint
        '
        Me.AcceptButton = Me.BoutonValider
        Me.AutoScaleBaseSize = New System.Drawing.Size(8, 19)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(250, 147)
        Me.ControlBox = False
        Me.Controls.Add(Me.BoutonValider)
        Me.Controls.Add(Me.BoutonAnnuler)
        Me.Controls.Add(Me.CaseZ)
        Me.Controls.Add(Me.CaseY)
        Me.Controls.Add(Me.CaseX)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "EditeurPoint"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "POINT"
        Me.ResumeLayout(False)

    End Sub

End Class
