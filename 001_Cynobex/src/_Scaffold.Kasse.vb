' TEMPORARY placeholder, deleted when the real members are written.
Partial Public Class Kasse
    Friend Sub Istgleichfunktion(Zahlart As String)
    End Sub
    Friend Function ZVT(betrag As String) As Boolean
    End Function
    Friend Function SumUp(betrag As String) As Boolean
    End Function
    Private Sub DSFinVK()
    End Sub
End Class
