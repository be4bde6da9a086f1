''' <summary>
''' Lets the user choose a scale factor, either from a fixed list of ratios in ComboBox1 or as a
''' typed number or fraction in TextBox1, and keeps the result in the public Echelle field.
''' Initialisation stores the incoming value and preselects a matching list label. RadioButton2
''' decides which of the two inputs is enabled. Picking a list entry updates Echelle at once, while
''' typed text is read only when BoutonValider is clicked or Enter is pressed. On load, the help
''' provider is pointed at a help file under ChmPath using keyword-index navigation.
''' </summary>
Public Class EditeurEchelle
    Public Echelle As Double
    ''' <summary>
    ''' The tests run from smallest to largest with no Else, so the last one passed wins and the
    ''' label is the largest listed ratio not above Valeur. For example, 0.003 passes 0.002 but not
    ''' 0.005, so "1 / 500" is shown. Values below 0.0001 leave the text unchanged, and Echelle
    ''' keeps the exact Valeur rather than the label's value.
    ''' </summary>
    Public Sub Initialisation(ByVal Valeur As Double)
        Echelle = Valeur
        If (Valeur >= 0.0001) Then ComboBox1.Text = "1 / 10000"
        If (Valeur >= 0.0002) Then ComboBox1.Text = "1 / 5000"
        If (Valeur >= 0.0005) Then ComboBox1.Text = "1 / 2000"
        If (Valeur >= 0.001) Then ComboBox1.Text = "1 / 1000"
        If (Valeur >= 0.002) Then ComboBox1.Text = "1 / 500"
        If (Valeur >= 0.005) Then ComboBox1.Text = "1 / 200"
        If (Valeur >= 0.01) Then ComboBox1.Text = "1 / 100"
        If (Valeur >= 0.02) Then ComboBox1.Text = "1 / 50"
        If (Valeur >= 0.05) Then ComboBox1.Text = "1 / 20"
        If (Valeur >= 0.1) Then ComboBox1.Text = "1 / 10"
        If (Valeur >= 0.2) Then ComboBox1.Text = "1 / 5"
        If (Valeur >= 0.5) Then ComboBox1.Text = "1 / 2"
        If (Valeur >= 0.99) Then ComboBox1.Text = "1 / 1"
        If (Valeur >= 2.0) Then ComboBox1.Text = "2"
        If (Valeur >= 5.0) Then ComboBox1.Text = "5"
        If (Valeur >= 10.0) Then ComboBox1.Text = "10"
    End Sub
    ''' <summary>
    ''' Each label maps to the same factor Initialisation tests against; any other text leaves
    ''' Echelle unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If (ComboBox1.Text = "1 / 10000") Then Echelle = 0.0001
        If (ComboBox1.Text = "1 / 5000") Then Echelle = 0.0002
        If (ComboBox1.Text = "1 / 2000") Then Echelle = 0.0005
        If (ComboBox1.Text = "1 / 1000") Then Echelle = 0.001
        If (ComboBox1.Text = "1 / 500") Then Echelle = 0.002
        If (ComboBox1.Text = "1 / 200") Then Echelle = 0.005
        If (ComboBox1.Text = "1 / 100") Then Echelle = 0.01
        If (ComboBox1.Text = "1 / 50") Then Echelle = 0.02
        If (ComboBox1.Text = "1 / 20") Then Echelle = 0.05
        If (ComboBox1.Text = "1 / 10") Then Echelle = 0.1
        If (ComboBox1.Text = "1 / 5") Then Echelle = 0.2
        If (ComboBox1.Text = "1 / 2") Then Echelle = 0.5
        If (ComboBox1.Text = "1 / 1") Then Echelle = 1.0
        If (ComboBox1.Text = "2") Then Echelle = 2.0
        If (ComboBox1.Text = "5") Then Echelle = 5.0
        If (ComboBox1.Text = "10") Then Echelle = 10.0
    End Sub


    Private Sub EditeurEchelle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.HelpProvider1.HelpNamespace = ChmPath + "\Vallevo.chm"
        Me.HelpProvider1.SetHelpNavigator(Me, HelpNavigator.KeywordIndex)
    End Sub

    ''' <summary>
    ''' Sets the help keyword this form uses.
    ''' </summary>
    Public Sub Aide(ByVal Cléf As String) 'Fontion d'appel à l'aide sur un mot clé
        Me.HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub

    ''' <summary>
    ''' Only one input is enabled at a time, and validation reads TextBox1 only while it is enabled.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If (RadioButton2.Checked = True) Then
            TextBox1.Enabled = True
            TextBox1.Focus()
            ComboBox1.Enabled = False
        Else
            TextBox1.Enabled = False
            ComboBox1.Enabled = True
            ComboBox1.Focus()
        End If
    End Sub

    Private Sub BoutonValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoutonValider.Click
        Dim Num, Den As Double
        If (TextBox1.Enabled = True) Then
            ' Text before the first slash is the numerator and the rest is the denominator, so
            ' "1/250" gives 0.004. If either part gives zero, the product is zero and Echelle is
            ' kept, which also avoids dividing by zero.
            If (InStr(TextBox1.Text, "/") <> 0) Then
                Num = Numcara((Microsoft.VisualBasic.Left(TextBox1.Text, InStr(TextBox1.Text, "/") - 1)))
                Den = Numcara((Microsoft.VisualBasic.Right(TextBox1.Text, Len(TextBox1.Text) - InStr(TextBox1.Text, "/"))))
                If (Num * Den <> 0) Then Echelle = Num / Den
            Else
                ' A plain number is used directly as the factor unless it gives zero.
                If (Numcara(TextBox1.Text) <> 0) Then Echelle = Numcara(Me.TextBox1.Text)
            End If
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter runs the same validation as the button.
        If (e.KeyCode = Keys.Enter) Then Me.BoutonValider.PerformClick()
    End Sub
End Class
