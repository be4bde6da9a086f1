Option Strict Off
Option Explicit On
Partial Public Class QuatreVues
	Inherits System.Windows.Forms.Form
#Region "Code généré par le Concepteur Windows Form "
	
#End Region
End Class
