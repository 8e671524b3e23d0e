Partial Class Einstellung
    Inherits System.Windows.Forms.Form

End Class
