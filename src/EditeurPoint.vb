' A dialog for editing one 3D point. X, Y and Z keep full-precision values in internal units, and
' each text box shows its value divided by Unité, formatted with FormatXYZ. Typing in a box parses
' the text back into the matching field, while the ValX, valY and valZ properties let the caller
' fill and read the point. Copy and paste go through the shared PointCopié.
Option Explicit On 

Partial Public Class EditeurPoint
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
        AddHandler MnuCopier.Click, AddressOf MnuCopier_Click
    End Sub

    ''' <summary>
    ''' Return closes the form with OK and Escape closes it with Cancel, so the caller can check
    ''' DialogResult before reading the properties.
    ''' </summary>
    Private Sub EditeurPoint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Return Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

#Region "Infobulle"
    ''' <summary>
    ''' When InfoBulle is off, every tip is removed instead of only being hidden.
    ''' </summary>
    Public Sub AfficherInfobulle(ByVal Message As String)
        If InfoBulle = True Then
            ToolTip1.SetToolTip(CaseX, Message)
            ToolTip1.SetToolTip(CaseY, Message)
            ToolTip1.SetToolTip(CaseZ, Message)
            ToolTip1.SetToolTip(Label1, Message)
            ToolTip1.SetToolTip(Label2, Message)
            ToolTip1.SetToolTip(Label3, Message)
            ToolTip1.Active = True
        Else
            ToolTip1.RemoveAll()
        End If
    End Sub
#End Region

    Private Sub EditeurPoint_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        AfficherInfobulle("touche RETURN = Valider" & ControlChars.Cr & _
                          "touche ESCAPE = Fermer")
    End Sub

    Public Sub Aide(ByVal Cléf As String)
        HelpProvider1.SetHelpKeyword(Me, Cléf)
    End Sub

    ''' <summary>
    ''' Changes only what the boxes show: "0.##" gives up to two decimals and "0." gives whole
    ''' numbers, while X, Y and Z are never rounded.
    ''' </summary>
    Private FormatXYZ As String = "0.##"

    Private X As Double, Y As Double, Z As Double
    ''' <summary>
    ''' The menu item for the active format is disabled, and the boxes are reformatted from the
    ''' stored values, so switching back to decimals shows the full precision again.
    ''' </summary>
    Private Sub MnuEntier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuEntier.Click
        FormatXYZ = "0."
        Me.MnuEntier.Enabled = False
        Me.MnuDécimales.Enabled = True
        CaseX.Text = Format(X / Unité, FormatXYZ)
        CaseY.Text = Format(Y / Unité, FormatXYZ)
        CaseZ.Text = Format(Z / Unité, FormatXYZ)
    End Sub

    Private Sub MnuDécimales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuDécimales.Click
        FormatXYZ = "0.##"
        Me.MnuEntier.Enabled = True
        Me.MnuDécimales.Enabled = False
        CaseX.Text = Format(X / Unité, FormatXYZ)
        CaseY.Text = Format(Y / Unité, FormatXYZ)
        CaseZ.Text = Format(Z / Unité, FormatXYZ)
    End Sub

    Private Sub ValeurX_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CaseX.TextChanged
        ' Text set from code leaves Modified False, so reformatting and the property setters do
        ' not parse the rounded text back over the exact value.
        If Me.CaseX.Modified = False Then Exit Sub
        X = Numcara(CaseX.Text) * Unité
    End Sub

    Private Sub ValeurY_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CaseY.TextChanged
        If Me.CaseY.Modified = False Then Exit Sub
        Y = Numcara(CaseY.Text) * Unité
    End Sub

    Private Sub ValeurZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CaseZ.TextChanged
        If Me.CaseZ.Modified = False Then Exit Sub
        Z = Numcara(CaseZ.Text) * Unité
    End Sub

    Public Property ValX() As Double
        Get
            Return X
        End Get
        Set(ByVal Value As Double)
            ' With Unité 2 and Value 2.5, the box shows "1.25" while X keeps 2.5.
            CaseX.Text = Format(Value / Unité, FormatXYZ)
            X = Value
        End Set
    End Property

    Public Property valY() As Double
        Get
            Return Y
        End Get
        Set(ByVal Value As Double)
            CaseY.Text = Format(Value / Unité, FormatXYZ)
            Y = Value
        End Set
    End Property

    Public Property valZ() As Double
        Get
            Return Z
        End Get
        Set(ByVal Value As Double)
            CaseZ.Text = Format(Value / Unité, FormatXYZ)
            Z = Value
        End Set
    End Property

    Private Sub EditeurPoint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpProvider1.HelpNamespace = ChmPath & "\Vallevo.chm"
        HelpProvider1.SetHelpNavigator(Me, Windows.Forms.HelpNavigator.KeywordIndex)
    End Sub

    Private Sub MnuCopier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The point in internal units, which MnuColler pastes back as it is.
        PointCopié = New Coordonnées(X, Y, Z)
    End Sub

    Private Sub MnuColler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuColler.Click
        ' Going through the properties updates both the boxes and the fields, and the copied point
        ' is then cleared so that it is pasted once.
        ValX = PointCopié.X
        valY = PointCopié.Y
        valZ = PointCopié.Z
        PointCopié = Nothing
    End Sub

    Private Sub MnuEdition_Select(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuEdition.Select
        ' Paste is disabled when all three copied coordinates are zero.
        If PointCopié.X = 0 And PointCopié.Y = 0 And PointCopié.Z = 0 Then MnuColler.Enabled = False Else MnuColler.Enabled = True
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Help.ShowHelp(Me, ChmPath & "\Vallevo.chm", HelpNavigator.KeywordIndex, "Aquisition de coordonnées 3D")
    End Sub

End Class
