Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class QuatreVues
    Inherits System.Windows.Forms.Form

    'Requis par le Concepteur Windows Form
End Class
