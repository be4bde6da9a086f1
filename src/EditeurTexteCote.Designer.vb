<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditeurTexteCote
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
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BoutonValider As System.Windows.Forms.Button
    Friend WithEvents BoutonAnnuler As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BoutonPhi As System.Windows.Forms.Button
    Friend WithEvents BoutonPLusMoins As System.Windows.Forms.Button
    Friend WithEvents Absolu As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(EditeurTexteCote))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BoutonValider = New System.Windows.Forms.Button()
        Me.BoutonAnnuler = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BoutonPLusMoins = New System.Windows.Forms.Button()
        Me.BoutonPhi = New System.Windows.Forms.Button()
        Me.Absolu = New System.Windows.Forms.CheckBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 104)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(264, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = ""
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Texte de la cote"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BoutonValider
        '
        Me.BoutonValider.Location = New System.Drawing.Point(152, 136)
        Me.BoutonValider.Name = "BoutonValider"
        Me.BoutonValider.Size = New System.Drawing.Size(96, 24)
        Me.BoutonValider.TabIndex = 2
        Me.BoutonValider.Text = "VALIDER"
        '
        'BoutonAnnuler
        '
        Me.BoutonAnnuler.Location = New System.Drawing.Point(40, 136)
        Me.BoutonAnnuler.Name = "BoutonAnnuler"
        Me.BoutonAnnuler.Size = New System.Drawing.Size(96, 24)
        Me.BoutonAnnuler.TabIndex = 3
        Me.BoutonAnnuler.Text = "ANNULER"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BoutonPLusMoins)
        Me.GroupBox1.Controls.Add(Me.BoutonPhi)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(152, 64)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Caractères spéciaux"
        '
        'BoutonPLusMoins
        '
        Me.BoutonPLusMoins.Location = New System.Drawing.Point(88, 24)
        Me.BoutonPLusMoins.Name = "BoutonPLusMoins"
        Me.BoutonPLusMoins.Size = New System.Drawing.Size(24, 24)
        Me.BoutonPLusMoins.TabIndex = 1
        Me.BoutonPLusMoins.Text = "+"
        '
        'BoutonPhi
        '
        Me.BoutonPhi.Location = New System.Drawing.Point(40, 24)
        Me.BoutonPhi.Name = "BoutonPhi"
        Me.BoutonPhi.Size = New System.Drawing.Size(24, 24)
        Me.BoutonPhi.TabIndex = 0
        Me.BoutonPhi.Text = "F"
        '
        'Absolu
        '
        Me.Absolu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Absolu.Location = New System.Drawing.Point(176, 32)
        Me.Absolu.Name = "Absolu"
        Me.Absolu.Size = New System.Drawing.Size(112, 24)
        Me.Absolu.TabIndex = 5
        Me.Absolu.Text = "Cote absolue"
        '
        'EditeurTexteCote
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 168)
        Me.Controls.Add(Me.Absolu)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BoutonAnnuler)
        Me.Controls.Add(Me.BoutonValider)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditeurTexteCote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "COTATION"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
