Imports Microsoft.Win32

''' <summary>
''' Registry values of the till and the keyed scrambling of the start password (My.Settings.Startwort).
''' </summary>
Public Class Testzeit

    ''' <summary>
    ''' Reads value name under HKEY_CURRENT_USER + pfad (e.g. "\Software\Obdanor") as text; "0" when the
    ''' key or the value is missing.
    ''' </summary>
    Public Shared Function Registrierung_lesen(pfad As String, name As String) As String
        Return If(Registry.GetValue("HKEY_CURRENT_USER" & pfad, name, "0"), "0").ToString()
    End Function

    ''' <summary>
    ''' Shifts each printable ASCII character (32 to 126) forward by the code of the key character at
    ''' the same position, within those 95 characters, so the result is printable too. Other
    ''' characters stay as they are. Entschlüsseln undoes it with the same key.
    ''' </summary>
    Public Shared Function Verschlüsseln(text As String, schluessel As String) As String
        Return Verschieben(text, schluessel, 1)
    End Function

    Public Shared Function Entschlüsseln(text As String, schluessel As String) As String
        Return Verschieben(text, schluessel, -1)
    End Function

    Private Shared Function Verschieben(text As String, schluessel As String, richtung As Integer) As String
        Dim ergebnis As New System.Text.StringBuilder
        For i As Integer = 0 To text.Length - 1
            Dim c As Integer = AscW(text(i))
            If c >= 32 And c <= 126 Then
                c = 32 + ((c - 32 + richtung * AscW(schluessel(i Mod schluessel.Length))) Mod 95 + 95) Mod 95
            End If
            ergebnis.Append(ChrW(c))
        Next
        Return ergebnis.ToString()
    End Function

End Class
