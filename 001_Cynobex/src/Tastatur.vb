''' <summary>
''' On-screen keyboard form that types letters into the window titled "Cynobex" through SendKeys,
''' using the shared Shift flag to choose uppercase or lowercase for each key.
''' </summary>
Public Class Tastatur
    ''' <summary>
    ''' Sending a key never resets this flag, so it behaves like caps lock: only Button47 turns it
    ''' off.
    ''' </summary>
    Public Shift As Boolean
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Focuses the window titled "Cynobex" so SendKeys types there; throws if no such window
        ' exists.
        AppActivate("Cynobex")
        If Shift Then
            AppActivate("Cynobex")
            SendKeys.Send("A")
        Else
            AppActivate("Cynobex")
            SendKeys.Send("a")

        End If
    End Sub

    ''' <summary>
    ''' Each click inverts Shift, so two clicks bring typing back to lowercase.
    ''' </summary>
    Private Sub Button47_Click(sender As Object, e As EventArgs) Handles Button47.Click
        If Shift Then
            Shift = False
        Else
            Shift = True
        End If
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        AppActivate("Cynobex")
        If Shift Then

            SendKeys.Send("Q")

        Else

            SendKeys.Send("q")
        End If
    End Sub

    Private Sub Tastatur_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
