' TEMPORARY placeholder, deleted when Kasse.InitializeComponent is written.
Partial Public Class Kasse
    Private Sub InitializeComponent()
    End Sub
End Class
