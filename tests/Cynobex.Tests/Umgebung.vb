Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: one UI thread for every test (the forms' default instances belong to the thread
''' that made them), a fresh data folder per till start, and answers to message boxes.
''' </summary>
Module Umgebung
    ''' <summary>
    ''' The test data folder lives under the user's Documents. NeueKasse deletes and rebuilds it.
    ''' </summary>
    Public ReadOnly Daten As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Cynobex2")
    ''' <summary>What the next message boxes answer, and the texts they showed.</summary>
    Public Antwort As DialogResult = DialogResult.Yes
    ''' <summary>
    ''' The messages are cleared by each NeueKasse and filled by Beantworter_Tick.
    ''' </summary>
    Public ReadOnly Meldungen As New List(Of String)
    ''' <summary>Keys as the key editor stores them: Cola 2,50 at 19 %, Brezel 1,20 at 7 %.</summary>
    Public Const Cola = "UPDATE Tastenbelegung SET Artikel = 'Cola', Preis = '2,50', Pfand = '0,00' WHERE Taste = 1; "
    ''' <summary>
    ''' Prices are stored as text with comma decimals. The Brezel gets 7 % and VAT ID 2, and Cola
    ''' keeps the schema's rate.
    ''' </summary>
    Public Const ZweiTasten = Cola & "UPDATE Tastenbelegung SET Artikel = 'Brezel', Preis = '1,20', Pfand = '0,00', MwSt = '7,00', UStID = 2 WHERE Taste = 2;"

    ''' <summary>
    ''' The queue is drained one action at a time by the single UI thread.
    ''' </summary>
    Private ReadOnly Auftraege As New BlockingCollection(Of Action)
    Private UiThread As Thread
    ''' <summary>
    ''' The timer is created on the UI thread, so it ticks only while that thread pumps messages,
    ''' for example in Warten or a modal loop.
    ''' </summary>
    Private WithEvents Beantworter As Windows.Forms.Timer

    Sub AufUi(aktion As Action)
        ' The thread is started lazily on the first call and lives for the whole test run.
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      ' The de-DE culture makes amounts format and parse with a
                                      ' decimal comma, for example "2,50".
                                      Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("de-DE")
                                      Beantworter = New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}
                                      For Each a In Auftraege.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            ' The thread uses STA, which WinForms controls and dialogs need.
            UiThread.SetApartmentState(ApartmentState.STA)
            ' As a background thread it does not keep the test process alive.
            UiThread.IsBackground = True
            UiThread.Start()
        End If
        Dim fehler As Exception = Nothing
        Dim fertig As New ManualResetEventSlim
        ' The wrapper stores any exception and always signals completion, so the caller never
        ' waits on a failed action.
        Auftraege.Add(Sub()
                          Try
                              aktion()
                          Catch ex As Exception
                              fehler = ex
                          Finally
                              fertig.Set()
                          End Try
                      End Sub)
        ' The test fails if the action takes more than 4 minutes.
        If Not fertig.Wait(TimeSpan.FromMinutes(4)) Then Throw New TimeoutException("UI-Auftrag haengt")
        ' The original exception's text, with its stack, becomes the message of the exception
        ' thrown on the test thread.
        If fehler IsNot Nothing Then Throw New Exception(fehler.ToString(), fehler)
    End Sub

    Private Sub Beantworter_Tick(sender As Object, e As EventArgs) Handles Beantworter.Tick
        ' The open forms are copied to a list, since closing a dialog changes
        ' Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Message boxes are recognized by the type name "MessageBoxForm", and their text is
            ' read from a private field.
            If f.GetType().Name = "MessageBoxForm" Then
                Meldungen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                ' Setting DialogResult closes the modal box with the configured answer.
                f.DialogResult = Antwort
            End If
        Next
    End Sub

    ''' <summary>Closes the till, gives it a new database from the schema and starts it again.</summary>
    Function NeueKasse(Optional behalteDaten As Boolean = False, Optional sql As String = "") As Kasse
        ' All forms are closed, so the next Kasse default instance is a new window.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        If Not behalteDaten Then
            ' Without behalteDaten, the method builds a new SQLite database from daten26.sql with
            ' the sqlite3 tool, an empty log and an empty report folder, then resets all settings
            ' to their defaults.
            If Directory.Exists(Daten) Then Directory.Delete(Daten, True)
            Directory.CreateDirectory(Daten)
            Dim schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "daten26.sql")
            Process.Start("bash", "-c ""sqlite3 '" & Path.Combine(Daten, "daten26.mdb") & "' < '" & schema & "'""").WaitForExit()
            File.WriteAllText(Path.Combine(Daten, "protokoll.txt"), "")
            Directory.CreateDirectory(Path.Combine(Daten, "Finanzberichte"))
            Cynobex.My.MySettings.Default.Reset()
        End If
        ' The extra SQL runs before the till starts, so the till loads the changed rows.
        If sql <> "" Then Ausfuehren(sql)
        Meldungen.Clear()
        Antwort = DialogResult.Yes
        Dim k = Cynobex.My.MyProject.Forms.Kasse
        k.Show()
        ' The pause lets the form finish loading before the test clicks.
        Warten(500)
        Return k
    End Function

    ''' <summary>Types a password as after the double click on the display line, then Enter.</summary>
    Sub Passwort(k As Kasse, ziffern As String)
        ' The method sets the state the double click would set, then clicks the digit buttons
        ' named "Eingabe" plus each digit.
        k.Passworteingabe = True
        k.Label2.Text = "Passwort: "
        For Each z In ziffern
            CType(k.GroupBox1.Controls("Eingabe" & z), Button).PerformClick()
        Next
        k.EnterButton.PerformClick()
    End Sub

    Sub Warten(ms As Integer)
        ' The loop pumps messages at least once and keeps going until the time is up, so timers
        ' and invoked work can run.
        Dim ende = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(20)
        Loop While Date.Now < ende
    End Sub

    Sub Ausfuehren(sql As String)
        Using con As New SqliteConnection("Data Source=" & Path.Combine(Daten, "daten26.mdb"))
            con.Open()
            Using cmd As New SqliteCommand(sql, con)
                ' A single command can carry several statements separated by semicolons.
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Function Abfrage(sql As String) As DataTable
        Using con As New SqliteConnection("Data Source=" & Path.Combine(Daten, "daten26.mdb"))
            Dim t As New DataTable
            con.Open()
            Using da As New SqliteDataAdapter(sql, con)
                ' The adapter fills a DataTable that stays usable after the connection is closed.
                da.Fill(t)
            End Using
            Return t
        End Using
    End Function
End Module
