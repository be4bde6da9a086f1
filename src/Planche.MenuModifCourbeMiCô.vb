Option Explicit On 
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class Planche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this context menu's events.
    ''' </summary>
    Friend WithEvents MenuModifCourbeMiCô As System.Windows.Forms.ContextMenu
End Class
