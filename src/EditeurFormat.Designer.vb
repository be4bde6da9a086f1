<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditeurFormat
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ChoixFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Imprimante As System.Windows.Forms.TextBox
    Friend WithEvents BoutonValider As System.Windows.Forms.Button
    Friend WithEvents BoutonAnnuler As System.Windows.Forms.Button
    Friend WithEvents Paysage As System.Windows.Forms.RadioButton
    Friend WithEvents Portrait As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ChoixFormat = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Imprimante = New System.Windows.Forms.TextBox
        Me.BoutonValider = New System.Windows.Forms.Button
        Me.BoutonAnnuler = New System.Windows.Forms.Button
        Me.Paysage = New System.Windows.Forms.RadioButton
        Me.Portrait = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'ChoixFormat
        '
        Me.ChoixFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChoixFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChoixFormat.Items.AddRange(New Object() {"A4 297 x 210", "A3 420 x 297", "A2 594 x 420", "A1 840 x 594", "A0 1188 x 840"})
        Me.ChoixFormat.Location = New System.Drawing.Point(48, 40)
        Me.ChoixFormat.MaxDropDownItems = 5
        Me.ChoixFormat.Name = "ChoixFormat"
        Me.ChoixFormat.Size = New System.Drawing.Size(136, 28)
        Me.ChoixFormat.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Format du dessin"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(32, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 24)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Format de l' imprimante"
        '
        'Imprimante
        '
        Me.Imprimante.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Imprimante.Location = New System.Drawing.Point(48, 120)
        Me.Imprimante.Name = "Imprimante"
        Me.Imprimante.ReadOnly = True
        Me.Imprimante.Size = New System.Drawing.Size(136, 26)
        Me.Imprimante.TabIndex = 3
        Me.Imprimante.Text = "Par défaut"
        Me.Imprimante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BoutonValider
        '
        Me.BoutonValider.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BoutonValider.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonValider.Location = New System.Drawing.Point(331, 146)
        Me.BoutonValider.Name = "BoutonValider"
        Me.BoutonValider.Size = New System.Drawing.Size(95, 24)
        Me.BoutonValider.TabIndex = 4
        Me.BoutonValider.Text = "Valider"
        '
        'BoutonAnnuler
        '
        Me.BoutonAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BoutonAnnuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BoutonAnnuler.Location = New System.Drawing.Point(234, 148)
        Me.BoutonAnnuler.Name = "BoutonAnnuler"
        Me.BoutonAnnuler.Size = New System.Drawing.Size(89, 23)
        Me.BoutonAnnuler.TabIndex = 5
        Me.BoutonAnnuler.Text = "Annuler"
        '
        'Paysage
        '
        Me.Paysage.Checked = True
        Me.Paysage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Paysage.Location = New System.Drawing.Point(334, 40)
        Me.Paysage.Name = "Paysage"
        Me.Paysage.Size = New System.Drawing.Size(93, 26)
        Me.Paysage.TabIndex = 6
        Me.Paysage.TabStop = True
        Me.Paysage.Text = "Paysage "
        '
        'Portrait
        '
        Me.Portrait.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Portrait.Location = New System.Drawing.Point(336, 87)
        Me.Portrait.Name = "Portrait"
        Me.Portrait.Size = New System.Drawing.Size(96, 26)
        Me.Portrait.TabIndex = 7
        Me.Portrait.Text = "Portrait"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(241, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 20)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Horizontal"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(260, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 21)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Vertical"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EditeurFormat
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(436, 185)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Portrait)
        Me.Controls.Add(Me.Paysage)
        Me.Controls.Add(Me.BoutonAnnuler)
        Me.Controls.Add(Me.BoutonValider)
        Me.Controls.Add(Me.Imprimante)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChoixFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditeurFormat"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FORMAT"
        Me.ResumeLayout(False)

    End Sub

End Class
