''' <summary>
''' Shows the stored terminal settings (IP, port, ZVT password) when the form loads, plus the last
''' receipt number as read-only text. Saving checks the fields in order and stops at the first
''' invalid one. Only after all checks pass are the three values written together and persisted, so
''' a rejected input leaves the stored settings unchanged.
''' </summary>
Friend Class EinstellungenForm
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub EinstellungenForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        OnSpeichern()
    End Sub

    Private Sub LoadSettings()
        Dim s = My.MySettings.Default

        txtIp.Text = s.IP
        txtPort.Text = s.Port.ToString()
        txtPasswort.Text = s.ZvtPassword.ToString()
        ' A value of 0 or less shows the placeholder text, so 0 shows the placeholder and 42 shows
        ' "42".
        lblLastBeleg.Text = If(s.LastReceiptNumber > 0, s.LastReceiptNumber.ToString(), "(keine — nach Zahlung gespeichert)")
    End Sub

    Private Sub OnSpeichern()
        If String.IsNullOrWhiteSpace(txtIp.Text) Then
            MessageBox.Show("Bitte eine IP-Adresse eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The dialog closes with OK only once the settings are saved; rejected input keeps it
            ' open, the same applies below.
            Me.DialogResult = DialogResult.None
            Return
        End If

        Dim port As Integer
        ' OrElse skips the range checks when parsing fails, and "0" or "70000" is rejected.
        If Not Integer.TryParse(txtPort.Text.Trim(), port) OrElse port < 1 OrElse port > 65535 Then
            MessageBox.Show("Bitte einen gültigen Port (1–65535) eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.None
            Return
        End If

        Dim zvtPassword As Integer
        ' The range allows at most six digits, so "1234567" is rejected.
        If Not Integer.TryParse(txtPasswort.Text.Trim(), zvtPassword) OrElse zvtPassword < 0 OrElse zvtPassword > 999999 Then
            MessageBox.Show("Bitte ein gültiges ZVT-Passwort (0–999999) eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.None
            Return
        End If

        Dim s = My.MySettings.Default
        ' Only a blank IP is rejected; its format is not checked.
        s.IP = txtIp.Text.Trim()
        s.Port = port
        s.ZvtPassword = zvtPassword
        s.Save()
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
