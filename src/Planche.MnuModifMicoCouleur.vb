Partial Public Class Planche
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets any method declaring Handles MnuModifMicoCouleur.Click respond to this item.
    ''' </summary>
    Friend WithEvents MnuModifMicoCouleur As System.Windows.Forms.MenuItem
End Class
