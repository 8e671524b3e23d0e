''' <summary>
''' Freeware notice, shown at start while RegStatus is below 9. It stores the e-mail address and
''' the release code with Kasse.UPDATE_Regi and keeps the registration status as it is.
''' </summary>
Public Class Registrierung

    Private Sub Registrierung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TxEmail.Text = Kasse.RegEmail
    End Sub

    Private Sub BtSpeichern_Click(sender As Object, e As EventArgs) Handles BtSpeichern.Click
        Kasse.UPDATE_Regi(TxEmail.Text, TxCode.Text, Kasse.RegStatus)
        Kasse.RegEmail = TxEmail.Text
        Me.Close()
    End Sub

    Private Sub BtSchliessen_Click(sender As Object, e As EventArgs) Handles BtSchliessen.Click
        Me.Close()
    End Sub

End Class
