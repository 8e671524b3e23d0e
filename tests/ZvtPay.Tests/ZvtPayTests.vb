Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms
Imports System.Xml.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the built ZvtPay.exe as the till does (a process with arguments, exit code read) against the
''' terminal stand-in on 127.0.0.1, each test with its own settings folder (XDG_DATA_HOME) and port.
''' </summary>
Public Class ZvtPayTests
    Implements IDisposable

    Private Const Tab = &HFF09, Enter = &HFF0D, Space = &H20
    Private Shared ReadOnly Dir As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly _home As String = Path.Combine(Path.GetTempPath(), "zvtpay-" & Path.GetRandomFileName())
    Private ReadOnly _userConfig As String
    Private ReadOnly _port As Integer
    Private ReadOnly _log As New StringBuilder()
    ''' <summary>Terminal and ZvtPay processes, ended after the test if still running.</summary>
    Private ReadOnly _processes As New List(Of Process)

    Public Sub New()
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        _port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' Mono keeps ZvtPay.exe's user settings in
        ' XDG_DATA_HOME/ZvtPay/ZvtPay.exe_Url_<SHA-1 of the exe's file URL>/user.config.
        Dim hash = SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes("file://" & Path.Combine(Dir, "ZvtPay.exe")))
        Dim folder = Directory.CreateDirectory(Path.Combine(_home, "ZvtPay", "ZvtPay.exe_Url_" & String.Concat(hash.Select(Function(b) b.ToString("x2")))))
        _userConfig = Path.Combine(folder.FullName, "user.config")
        Dim t = "System.Configuration.{0}, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"
        Dim config = <configuration>
                         <configSections>
                             <sectionGroup name="userSettings" type=<%= String.Format(t, "UserSettingsGroup") %>>
                                 <section name="ZvtPay.My.MySettings" type=<%= String.Format(t, "ClientSettingsSection") %>/>
                             </sectionGroup>
                         </configSections>
                         <userSettings><ZvtPay.My.MySettings>
                             <setting name="IP" serializeAs="String"><value>127.0.0.1</value></setting>
                             <setting name="Port" serializeAs="String"><value><%= _port %></value></setting>
                         </ZvtPay.My.MySettings></userSettings>
                     </configuration>
        config.Save(_userConfig)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In _processes.Where(Function(x) Not x.HasExited)
            p.Kill()
        Next
        Directory.Delete(_home, True)
    End Sub

    <Fact>
    Public Sub Zahlung_gibt_0_und_speichert_Belegnummer()
        StartTerminal()
        Assert.Equal(0, ExitCode(Start("12,50")))
        Assert.Contains("Zahlung 12,50 Beleg 1", Log())
        Assert.Equal("1", XDocument.Load(_userConfig)...<setting>.Single(Function(s) s.@name = "LastReceiptNumber").<value>.Value)
        ' A dot as the decimal separator is no group separator.
        Assert.Equal(0, ExitCode(Start("7.50")))
        Assert.Contains("Zahlung 7,50 Beleg 2", Log())
    End Sub

    <Fact>
    Public Sub Storno_der_angegebenen_und_der_gespeicherten_Belegnummer()
        StartTerminal()
        ExitCode(Start("10,00"))
        ExitCode(Start("20,00"))
        Assert.Equal(0, ExitCode(Start("--storno 1")))
        Assert.Equal(0, ExitCode(Start("--storno")))
        Assert.Contains("Storno Beleg 1 10,00", Log())
        Assert.Contains("Storno Beleg 2 20,00", Log())
    End Sub

    <Fact>
    Public Sub Abgelehnte_Zahlung_gibt_2()
        StartTerminal("--decline")
        Dim p = Start("12,50")
        Assert.True(WaitForLog("abgelehnt"))
        Thread.Sleep(1000)
        Keys(Tab, Tab, Space) ' Beenden
        Assert.Equal(2, ExitCode(p))
    End Sub

    <Fact>
    Public Sub Erneut_nach_Fehler_zahlt()
        ' The first attempt fails: the connection is accepted and dropped at once.
        Dim l As New TcpListener(IPAddress.Loopback, _port)
        l.Start()
        Dim p = Start("12,50")
        Assert.True(l.Server.Poll(30000000, SelectMode.SelectRead))
        l.AcceptTcpClient().Close()
        l.Stop()
        StartTerminal()
        Thread.Sleep(1000)
        Keys(Space) ' Erneut
        Assert.Equal(0, ExitCode(p))
        Assert.Contains("Zahlung 12,50 Beleg 1", Log())
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData("abc")>
    Public Sub Falsche_Kommandozeile_gibt_9(args As String)
        Dim p = Start(args)
        ' Enter closes the message box once it is shown.
        For i = 1 To 30
            If p.WaitForExit(1000) Then Exit For
            Keys(Enter)
        Next
        Assert.Equal(9, ExitCode(p))
    End Sub

    <Fact>
    Public Sub Einstellungen_pruefen_und_speichern()
        ' ZvtPay's settings class, run here in the test process, keeps its user.config under _home.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", _home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _home)
        Dim s = Global.ZvtPay.My.MySettings.Default
        Dim eingaben = {({"", "4711", "1"}), ({"127.0.0.1", "abc", "1"}), ({"127.0.0.1", "4711", "1000000"}), ({"127.0.0.1", "4711", "123456"})}
        Dim geklickt = 0, vorherGespeichert = False, amTerminalGelassen = True
        ' Shown modally as the program shows it; each entry is typed and saved from the dialog's own loop.
        Using f As New EinstellungenForm(), t As New Windows.Forms.Timer With {.Interval = 500, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   ' What the dialog holds in memory is what its Save writes.
                                   amTerminalGelassen = amTerminalGelassen And s.BonAmTerminal
                                   s.Reload()
                                   vorherGespeichert = vorherGespeichert Or s.Port = 4711
                                   f.txtIp.Text = eingaben(geklickt)(0)
                                   f.txtPort.Text = eingaben(geklickt)(1)
                                   f.txtPasswort.Text = eingaben(geklickt)(2)
                                   geklickt += 1
                                   ' A refusal shows a message box, closed with Enter.
                                   Dim closer As New Thread(Sub()
                                                                Thread.Sleep(1500)
                                                                If geklickt < eingaben.Length Then Keys(Enter)
                                                            End Sub)
                                   closer.Start()
                                   f.btnSpeichern.PerformClick()
                                   closer.Join()
                                   t.Start()
                               End Sub
            Assert.Equal(DialogResult.OK, f.ShowDialog())
        End Using
        ' The dialog stayed open through the three refusals, which saved nothing.
        Assert.Equal(4, geklickt)
        Assert.False(vorherGespeichert)
        s.Reload()
        Assert.Equal({"127.0.0.1", "4711", "123456"}, {s.IP, s.Port.ToString(), s.ZvtPassword.ToString()})
        Assert.True(amTerminalGelassen)
    End Sub

    <Fact>
    Public Sub Vorgabe_der_Adresse_bleibt_nach_dem_Speichern_einer_Zahlung()
        ' No user.config yet: the settings hold their defaults, and nothing connects to them here.
        File.Delete(_userConfig)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", _home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", _home)
        Dim s = Global.ZvtPay.My.MySettings.Default
        s.Reload()
        ' What a paid payment stores.
        s.LastReceiptNumber = 1
        s.Save()
        s.Reload()
        Assert.Equal("192.168.1.48", s.IP)
    End Sub

    Private Function Start(args As String) As Process
        Dim psi As New ProcessStartInfo(Path.Combine(Dir, "ZvtPay.exe"), args) With {.UseShellExecute = False}
        psi.EnvironmentVariables("XDG_DATA_HOME") = _home
        psi.EnvironmentVariables("XDG_CONFIG_HOME") = _home
        _processes.Add(Process.Start(psi))
        Return _processes.Last()
    End Function

    Private Shared Function ExitCode(p As Process) As Integer
        If Not p.WaitForExit(30000) Then p.Kill()
        p.WaitForExit()
        Return p.ExitCode
    End Function

    Private Sub StartTerminal(Optional args As String = "")
        Dim terminal = Process.Start(New ProcessStartInfo(Path.Combine(Dir, "ZvtTerminal.exe"), _port & " " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        _processes.Add(terminal)
        AddHandler terminal.OutputDataReceived, Sub(s, e)
                                                    SyncLock _log
                                                        _log.AppendLine(e.Data)
                                                    End SyncLock
                                                End Sub
        terminal.BeginOutputReadLine()
        Assert.True(WaitForLog("bereit"))
    End Sub

    Private Function Log() As String
        SyncLock _log
            Return _log.ToString()
        End SyncLock
    End Function

    Private Function WaitForLog(text As String) As Boolean
        For i = 1 To 300
            If Log().Contains(text) Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (display As IntPtr, keysym As IntPtr) As Byte
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (display As IntPtr, keycode As Integer, isPress As Boolean, delay As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (display As IntPtr) As Integer

    ''' <summary>
    ''' Types the keys (X keysyms) through XTest. Without a window manager they reach the window
    ''' under the pointer, which Xvfb leaves in the middle of the screen, where ZvtPay's window and
    ''' the message boxes stand.
    ''' </summary>
    Private Shared Sub Keys(ParamArray keysyms As Integer())
        Dim display = XOpenDisplay(IntPtr.Zero)
        For Each k In keysyms
            Dim code = XKeysymToKeycode(display, New IntPtr(k))
            XTestFakeKeyEvent(display, code, True, IntPtr.Zero)
            XTestFakeKeyEvent(display, code, False, IntPtr.Zero)
        Next
        XCloseDisplay(display)
    End Sub
End Class
