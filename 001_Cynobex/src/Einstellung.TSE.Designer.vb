Partial Class Einstellung
    Inherits System.Windows.Forms.Form

    Private WithEvents TSEDaten As TextBox
End Class
