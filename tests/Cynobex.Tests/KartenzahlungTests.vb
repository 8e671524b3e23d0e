Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading

''' <summary>
''' "Unbar" with ZVT set: the till runs ZvtPay.exe beside it against the terminal stand-in, which
''' ZvtPay's user settings point at 127.0.0.1.
''' </summary>
Public Class KartenzahlungTests
    ''' <summary>
    ''' ZvtTerminal.exe and ZvtPay.exe are looked up in the test output folder.
    ''' </summary>
    Private Shared ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Collects the output of every terminal started by this test. It is locked because output
    ''' events arrive on another thread.
    ''' </summary>
    Private ReadOnly Protokoll As New StringBuilder()

    Private Function Terminal(port As Integer, args As String) As Process
        ' Standard output is redirected so its lines can be gathered asynchronously into
        ' Protokoll.
        Dim t = Process.Start(New ProcessStartInfo(Path.Combine(Dir, "ZvtTerminal.exe"), port & " " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler t.OutputDataReceived, Sub(s, e)
                                             SyncLock Protokoll
                                                 Protokoll.AppendLine(e.Data)
                                             End SyncLock
                                         End Sub
        t.BeginOutputReadLine()
        ' The method returns only after the terminal reports it is listening, so the till never
        ' connects too early.
        Warte("bereit")
        Return t
    End Function

    Private Sub Warte(text As String)
        ' The loop polls 300 times every 100 ms, about 30 seconds, then throws with the awaited
        ' text as the message.
        For i = 1 To 300
            SyncLock Protokoll
                If Protokoll.ToString().Contains(text) Then Return
            End SyncLock
            Thread.Sleep(100)
        Next
        Throw New TimeoutException(text)
    End Sub

    ''' <summary>Mono keeps ZvtPay.exe's user settings under the SHA-1 of its file URL.</summary>
    Private Shared Sub ZvtPayEinstellen(port As Integer)
        Dim hash = SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes("file://" & Path.Combine(Dir, "ZvtPay.exe")))
        Dim ordner = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ZvtPay", "ZvtPay.exe_Url_" & String.Concat(hash.Select(Function(b) b.ToString("x2"))))
        Directory.CreateDirectory(ordner)
        Dim typ = "System.Configuration.{0}, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"
        ' The file holds only the IP and Port settings, pointing ZvtPay at the local terminal on
        ' the chosen port.
        File.WriteAllText(Path.Combine(ordner, "user.config"),
            "<configuration><configSections><sectionGroup name=""userSettings"" type=""" & String.Format(typ, "UserSettingsGroup") & """>" &
            "<section name=""ZvtPay.My.MySettings"" type=""" & String.Format(typ, "ClientSettingsSection") & """/></sectionGroup></configSections>" &
            "<userSettings><ZvtPay.My.MySettings><setting name=""IP"" serializeAs=""String""><value>127.0.0.1</value></setting>" &
            "<setting name=""Port"" serializeAs=""String""><value>" & port & "</value></setting></ZvtPay.My.MySettings></userSettings></configuration>")
    End Sub

    <Fact>
    Sub Unbar_bucht_erst_nach_der_Kartenzahlung()
        ' Binding to port 0 lets the OS assign a free port. The listener is stopped at once so the
        ' terminal can bind the same port.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ZvtPayEinstellen(port)
        Dim ablehnend = Terminal(port, "--decline")
        ' The operator closes ZvtPay after the decline.
        Dim bediener As New Thread(Sub()
                                       Warte("abgelehnt")
                                       Thread.Sleep(1000)
                                       Process.Start("pkill", "-f ZvtPay.exe").WaitForExit()
                                   End Sub)
        bediener.Start()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  Cynobex.My.MySettings.Default.ZVT = True
                  k.Button1.PerformClick()
                  k.btUnbar.PerformClick()
                  ' After the declined payment, the open receipt stays in Bon, nothing is booked
                  ' to Gesamt, and the card button can be pressed again.
                  Assert.Equal(1, Abfrage("SELECT * FROM Bon").Rows.Count)
                  Assert.Equal(0, Abfrage("SELECT * FROM Gesamt").Rows.Count)
                  Assert.True(k.btUnbar.Enabled)
              End Sub)
        ablehnend.Kill()
        ablehnend.WaitForExit()
        ' The second terminal runs without --decline on the same port that ZvtPay's settings name.
        Dim zahlend = Terminal(port, "")
        AufUi(Sub()
                  ' The default Kasse instance is the one the earlier AufUi created, with its open
                  ' receipt.
                  Cynobex.My.MyProject.Forms.Kasse.btUnbar.PerformClick()
                  ' The approved payment books the receipt as "Unbar" and empties Bon.
                  Assert.Equal("Unbar", Abfrage("SELECT Zahlart_Typ FROM Gesamt").Rows(0)(0))
                  Assert.Equal(0, Abfrage("SELECT * FROM Bon").Rows.Count)
              End Sub)
        ' The terminal's log must show an approved payment of 2,50 before it is killed.
        Warte("Zahlung 2,50 Beleg 1")
        zahlend.Kill()
    End Sub
End Class
