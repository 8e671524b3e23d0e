Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text
Imports Microsoft.VisualBasic.Logging
Imports System.IO.Directory
Imports Microsoft.Win32
Imports System.Management
Imports System.IO.Ports
Imports System.Threading

Partial Public Class Kasse
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each Dim bound is an upper bound, so AcPreis and AcArtikel hold 41 entries each, index 0 to
    ''' 40.
    ''' </summary>
    Dim AcPreis(40), AcArtikel(40) As String 'bon
    Dim AcLauf(100) As Integer '100 mal 40 positionen in gedrucktem bon, Indexnr der Anzeigezeile
    Dim AcFarbe(100), ACSumme(100) As String
    ''' <summary>
    ''' Only ACAnzahl is an array here, of 101 Doubles (0 to 100). KAnzahl in the same Dim is a
    ''' single Double.
    ''' </summary>
    Dim ACAnzahl(100), KAnzahl As Double
    Dim KellnerKz As Integer
    Private BonArtikel(100), BonPreis(100) As String
    ''' <summary>
    ''' The start value 1 is only a default: Form1_Load overwrites BonNr with My.Settings.BonNr
    ''' before any sale.
    ''' </summary>
    Friend BonNr% = 1
    ''' <summary>
    ''' 0 or 1. btTestbetrieb_Click flips it and refuses while PosZeile is not 0, so a receipt keeps
    ''' one mode throughout.
    ''' </summary>
    Dim Testbetrieb As Integer = 0
    Dim Testbit As Integer = 0
    Dim Testz As New Testzeit
    ''' <summary>
    ''' Encoding.Default is the system ANSI code page, so these bytes come from that code page.
    ''' Form1_Load hands the PIN bytes to UpdateTimeIfRequired.
    ''' </summary>
    Private ReadOnly timeAdminPin As Byte() = Encoding.Default.GetBytes("TIME_ADMIN_PIN")
    Private ReadOnly timeAdminPuk As Byte() = Encoding.Default.GetBytes("TIME_ADMIN_PUK")
    ''' <summary>
    ''' Set in Form1_Load only when the TSE is enabled in the settings but GetValidDrives returns no
    ''' drive.
    ''' </summary>
    Dim TSEnichtgefunden As Boolean = False
    Dim TSEStartgesetzt As Boolean = False
    Dim TSEStartTransaction As String = ""
    Dim TSEStartSignatureCounter As ULong = 0
    Dim TSEStartSignatureValue As String = ""
    Dim TSEStartTransaktionsnummer As ULong = 0
    Dim TSESeriennummer As String = ""


    ''' <summary>
    ''' Jet 4.0 provider. The file lies in a subfolder of the current user's Documents folder, and
    ''' the path is fixed once when the form is constructed.
    ''' </summary>
    Private ReadOnly DataConString$ = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" &
                        My.Computer.FileSystem.SpecialDirectories.MyDocuments &
                        "\Cynobex2\daten26.mdb; Jet OLEDB:Database Password=DB_PASSWORD;"
    ''' <summary>
    ''' One connection serves every adapter below. Fill opens a closed connection itself and closes
    ''' it again, so it stays open only between an explicit Open and Close.
    ''' </summary>
    Friend con As New OleDbConnection(DataConString)

    Dim daBonKopf As New OleDbDataAdapter("Select * from BonKopf", con)
    Dim daBon As New OleDbDataAdapter("Select * from Bon", con)
    ''' <summary>
    ''' Groups the Belegdruck rows per article. For example, two rows "Bier" with Anzahl 1 and Preis
    ''' 3.00 become one row with Anzahl 2 and Preis 6.00, which is what btBeleg_Click prints.
    ''' </summary>
    Dim daBelegDruck As New OleDbDataAdapter("Select sum(Anzahl) as Anzahl, Artikel, Sum(Preis)as Preis from Belegdruck group by Artikel", con)
    Dim daTasten As New OleDbDataAdapter("Select * from Tastenbelegung order by Taste", con)
    Dim daSchluessel As New OleDbDataAdapter("Select * from Schluessel", con)
    Dim daArtikel As New OleDbDataAdapter("Select * from Artikel", con)
    Dim daPreis As New OleDbDataAdapter("Select * from Preise", con)
    Dim daPfand As New OleDbDataAdapter("Select * from Pfand", con)
    Dim daBestand As New OleDbDataAdapter("Select * from Bestand", con)
    Dim daRegi As New OleDbDataAdapter("Select * from Registrierung", con)
    Dim daGesamt As New OleDbDataAdapter("Select * from Gesamt", con)
    Dim daUSt As New OleDbDataAdapter("Select * from USt", con)
    ''' <summary>
    ''' Bedienung100 pairs with BedienungsNr 100, the number Form1_Load and Anzeigen give the main
    ''' till; Bedienung1 to Bedienung10 follow below.
    ''' </summary>
    Dim daHauptkasse As New OleDbDataAdapter("Select * from Bedienung100", con)
    Dim daBed1 As New OleDbDataAdapter("Select * from Bedienung1", con)
    Dim daBed2 As New OleDbDataAdapter("Select * from Bedienung2", con)
    Dim daBed3 As New OleDbDataAdapter("Select * from Bedienung3", con)
    Dim daBed4 As New OleDbDataAdapter("Select * from Bedienung4", con)
    Dim daBed5 As New OleDbDataAdapter("Select * from Bedienung5", con)
    Dim daBed6 As New OleDbDataAdapter("Select * from Bedienung6", con)
    Dim daBed7 As New OleDbDataAdapter("Select * from Bedienung7", con)
    Dim daBed8 As New OleDbDataAdapter("Select * from Bedienung8", con)
    Dim daBed9 As New OleDbDataAdapter("Select * from Bedienung9", con)
    Dim daBed10 As New OleDbDataAdapter("Select * from Bedienung10", con)
    Dim daTisch As New OleDbDataAdapter("Select * from Tisch", con)

    Dim dsAnzeige As New DataSet
    Dim dsBonKopf As New DataSet
    Dim dsBon As New DataSet
    Dim dsBelegDruck As New DataSet
    ''' <summary>
    ''' Friend makes these datasets readable from the other forms of the assembly; Form1_Load fills
    ''' them once.
    ''' </summary>
    Friend dsTasten As New DataSet
    Friend dsSchluessel As New DataSet
    Friend dsArtikel As New DataSet
    Friend dsPreis As New DataSet
    Friend dsPfand As New DataSet
    Dim dsBestand As New DataSet
    Dim dsRegi As New DataSet
    Friend dsGesamt As New DataSet
    Dim dsHauptkasse As New DataSet
    Friend dsUSt As New DataSet
    Dim dsBed1 As New DataSet
    Dim dsBed2 As New DataSet
    Dim dsBed3 As New DataSet
    Dim dsBed4 As New DataSet
    Dim dsBed5 As New DataSet
    Dim dsBed6 As New DataSet
    Dim dsBed7 As New DataSet
    Dim dsBed8 As New DataSet
    Dim dsBed9 As New DataSet
    Dim dsBed10 As New DataSet
    Dim dsTisch As New DataSet
    ''' <summary>
    ''' Delegate bound to Anzeigen, so the key check can be run through this field.
    ''' </summary>
    Dim SerRecDaten As New DelegateSub(AddressOf Anzeigen)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' In waiter mode, looks up the key code in PufferString among the rows of dsSchluessel, which
    ''' Form1_Load filled. A match unlocks the till for that waiter; no match settles any open sale
    ''' as cash and locks the keys. Outside waiter mode it books to the main till.
    ''' </summary>
    Private Sub Anzeigen()

        Dim cbs As New OleDbCommandBuilder(daSchluessel)
        Dim TableCounter As Integer = 1
        Dim Schluesselcheck As Boolean
        Dim table As DataTable
        Dim row As DataRow

        If My.Settings.Kellnermodus = True Then

            ' PufferString must already hold the key code when this runs; it is also shown on the
            ' Einstellung form.
            AktivSchluessel = PufferString
            Einstellung.AktSchluessel.Text = PufferString
            Einstellung.Refresh()

            Try

                con.Open()
                table = dsSchluessel.Tables("Schluessel")
                ' Schluesselcheck goes True on every row that does not match and False, with Exit
                ' For, on the first match. So after the loop it is True only when no row matched.
                ' On an empty key table it keeps its default False and nothing is locked.
                For Each row In table.Rows
                    If CStr(row("Code")) = AktivSchluessel Then
                        BedienungsNr = row("Nr")
                        ' The label shows the matching row's position, not its Nr column. For
                        ' example, a match in the third row gives "K3", while BedienungsNr takes
                        ' that row's Nr.
                        Label1.Text = "K" & TableCounter
                        ToolStripStatusLabel4.Text = "K" & TableCounter
                        Z_BedBericht.Text = "Z-Kellner " & TableCounter
                        ' Closing Bedienung and enabling the key pages and keypad undoes the lock
                        ' that Form1_Load and the no-match branch set.
                        Bedienung.Close()
                        TabControl1.Enabled = True
                        GroupBox1.Enabled = True
                        Schluesselcheck = False
                        Exit For
                    Else : Schluesselcheck = True
                    End If
                    TableCounter = TableCounter + 1
                Next
                con.Close()

                If Schluesselcheck = True Then
                    ' An open sale is finished as "Bar" before locking, so a removed key does not
                    ' leave a receipt half booked under the wrong waiter.
                    If Istgleich.Enabled = True Then Istgleichfunktion("Bar")
                    btBeleg.Enabled = False
                    btBeleg.Visible = False
                    btBeleg1.Enabled = False
                    btBeleg1.Visible = False
                    Label1.Text = "X"
                    ToolStripStatusLabel4.Text = "X"
                    TabControl1.Enabled = False
                    GroupBox1.Enabled = False
                    ' Bedienung only reappears when Progmodus is 0.
                    If Progmodus = 0 Then Bedienung.Show()
                End If

            Catch ex As OleDbException
                MessageBox.Show(ex.Message, "Fehler",
                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                con.Close()

            End Try
        Else
            ' Without waiter mode, everything is booked to the main till number 100.
            BedienungsNr = 100
            Z_BedBericht.Text = "Z-Hauptkasse"
        End If

    End Sub

    ''' <summary>
    ''' Looks up waiter KellnerNr in dsSchluessel and returns a three-slot array. Slot 1 holds the
    ''' name (BedName), slot 2 the colour (Farbe), and slot 0 is unused. If no row matches, both
    ''' stay " ". On an OleDbException the message is shown and the function returns Nothing.
    ''' </summary>
    Public Function Schluesseldaten(ByVal KellnerNr As Integer) As Array
        Dim table As DataTable
        Dim row As DataRow
        Dim BName$ = " ", BFarbe$ = " "
        Dim Param(2) As String

        Try

            con.Open()
            table = dsSchluessel.Tables("Schluessel")
            For Each row In table.Rows

                ' CInt on Nr means a row with a non-numeric or null Nr throws here. That is not an
                ' OleDbException, so the Catch below does not take it.
                If CInt(row("Nr")) = KellnerNr Then
                    BName = row("BedName").ToString
                    BFarbe = row("Farbe").ToString
                    Exit For
                End If
            Next
            con.Close()
            Param(1) = BName
            Param(2) = BFarbe
            Return Param


        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler",
                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Closing is allowed only with PosZeile 0, i.e. no receipt in progress; Button44_Click routes
    ''' through here too.
    ''' </summary>
    Private Sub Label1_DoubleClick(sender As Object, e As EventArgs) Handles Label1.DoubleClick
        If PosZeile = 0 Then
            Me.Close()
        Else : Label2.Text = "Bitte Vorgang erst abschließen!"
        End If

    End Sub


    ''' <summary>
    ''' Startup in a fixed order. Settings are restored, every dataset is filled over one open
    ''' connection and the registration row is read. Then the receipt grid is set up, the serial
    ''' ports for printer, key reader and customer display are opened, the window state is restored,
    ''' and the TSE is searched for and its time updated.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim sStartTime As Date = Date.Now
        Dim Testc As New Testzeit

        Console.WriteLine(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Try
            ' Aufrufen nur 1 mal !
            If My.Settings.CallUpgrade = True Then
                My.Settings.Upgrade()
                My.Settings.CallUpgrade = False
            End If

            ToolStripStatusLabel4.Text = "HK" ' Bedienung Hauptkasse nummer 100

            ' Receipt ID and number continue from the saved settings rather than restarting at the
            ' field defaults.
            BonID = My.Settings.BonID
            BonNr = My.Settings.BonNr
            Label4.Text = My.Settings.Währung
            If My.Settings.VirtualKundenDisplay = True Then
                Kundendisplay.Label4.Text = My.Settings.Währung
                Kundendisplay.Label5.Text = My.Settings.Währung
            End If

            Gesamteinnahme = My.Settings.Gesamteinnahmen
            GesamteinnahmeHauptk = My.Settings.GesamteinnahmenHauptk
            BedienungsNr = 100

            ' Opening once here lets all the Fill calls below share one open connection instead of
            ' each opening and closing it.
            con.Open()
            dsBon.Clear()
            dsBelegDruck.Clear()
            dsBonKopf.Clear()
            dsTasten.Clear()
            dsRegi.Clear()
            dsSchluessel.Clear()
            dsBestand.Clear()
            dsArtikel.Clear()
            dsPreis.Clear()
            dsPfand.Clear()
            dsGesamt.Clear()
            dsHauptkasse.Clear()
            dsUSt.Clear()
            dsBed1.Clear()
            dsBed2.Clear()
            dsBed3.Clear()
            dsBed4.Clear()
            dsBed5.Clear()
            dsBed6.Clear()
            dsBed7.Clear()
            dsBed8.Clear()
            dsBed9.Clear()
            dsBed10.Clear()
            dsTisch.Clear()

            ' AddWithKey brings the table's primary key into dsBon, so rows can be found by key
            ' and updated later.
            daBon.MissingSchemaAction = MissingSchemaAction.AddWithKey
            daBon.Fill(dsBon, "Bon")
            daBelegDruck.Fill(dsBelegDruck, "BelegDruck")
            daBonKopf.Fill(dsBonKopf, "Bonkopf")
            daTasten.Fill(dsTasten, "Tastenbelegung")
            daRegi.Fill(dsRegi, "Registrierung")
            daSchluessel.Fill(dsSchluessel, "Schluessel")
            daBestand.Fill(dsBestand, "Bestand")
            daArtikel.Fill(dsArtikel, "Artikel")
            daPreis.Fill(dsPreis, "Preis")
            daPfand.Fill(dsPfand, "Pfand")
            daGesamt.Fill(dsGesamt, "Gesamt")
            daHauptkasse.Fill(dsHauptkasse, "Bedienung100")
            daUSt.Fill(dsUSt, "USt")

            daBed1.Fill(dsBed1, "Bedienung1")
            daBed2.Fill(dsBed2, "Bedienung2")
            daBed3.Fill(dsBed3, "Bedienung3")
            daBed4.Fill(dsBed4, "Bedienung4")
            daBed5.Fill(dsBed5, "Bedienung5")
            daBed6.Fill(dsBed6, "Bedienung6")
            daBed7.Fill(dsBed7, "Bedienung7")
            daBed8.Fill(dsBed8, "Bedienung8")
            daBed9.Fill(dsBed9, "Bedienung9")
            daBed10.Fill(dsBed10, "Bedienung10")
            daTisch.Fill(dsTisch, "Tisch")   ' Liste der Tische vor Anmeldung Genießer

            con.Close()

            DELETE_Bontabelle()
            DELETE_BelegDrucktabelle()
            ' The registration values come from the first row of Registrierung by column index (1,
            ' 2 and 4), so the column order of that table matters.
            RegStatus = CInt(dsRegi.Tables(0).Rows(0).Item(1))
            Datenbankversion = CStr(dsRegi.Tables(0).Rows(0).Item(4))
            RegEmail = CStr(dsRegi.Tables(0).Rows(0).Item(2))

            If CInt(dsRegi.Tables(0).Rows(0).Item(4)) <> 2026 Then MsgBox("Falsche Datenbankversion " & Datenbankversion) : Me.Close()

            Label2.Text = "CynoBex 2026"
            Me.Text = String.Format(" CynoBex 2026 Version {0}", My.Application.Info.Version.ToString) & " / Bonkassen Software für Vereine "

            ' Below 9 the freeware registration window opens. BelegDrucken uses a limit of 10 for
            ' its freeware header, so status 9 has a full title but still prints that header.
            If RegStatus < 9 Then
                Registrierung.Show()
                ' DoEvents lets the Registrierung window paint before loading continues.
                Application.DoEvents()
                Me.Text = Me.Text & "/ FREEWARE "
            Else
                If My.Settings.TSEaktiv = True Then
                    Me.Text = Me.Text & " / TSE aktiv"
                Else
                    Me.Text = Me.Text & " / TSE inaktiv!"
                End If
                ' The waiter count and export switch are read from the registry only for
                ' registered installs; otherwise they keep their previous values.
                KellnerAnz = CInt(Testc.Registrierung_lesen("\Software\Obdanor", "KellKey"))

                Exportfreischaltung = CInt(Testc.Registrierung_lesen("\Software\Obdanor", "ExpKey"))

            End If
            ' Copies the title only after all the suffixes above have been added.
            Version.Text = Text

        Catch ex As OleDbException
            MessageBox.Show(ex.Message)
        Finally
            con.Close()
        End Try

        ' The grid binds straight to dsBon's Bon table, so rows added to dsBon appear on the
        ' receipt without further code.
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.DataSource = dsBon
        DataGridView1.DataMember = "Bon"
        DataGridView1.ColumnHeadersDefaultCellStyle.Font = New Font("Arial Rounded", 12)
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.DarkGray
        DataGridView1.DefaultCellStyle.Font = New Font("Arial Rounded", 12)
        DataGridView1.Columns("Anzahl").HeaderText = "Anz"

        DataGridView1.Columns("Anzahl").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("EPreis").HeaderText = "E-Preis"
        ' Widths go by column index, so they fit only while the Bon table keeps its column order.
        DataGridView1.Columns(1).Width = 42
        DataGridView1.Columns(2).Width = 150
        DataGridView1.Columns(3).Width = 62
        DataGridView1.Columns(4).Width = 62
        DataGridView1.Columns("Autowert").Visible = False
        DataGridView1.Columns("Tastennr").Visible = False
        DataGridView1.Columns("BonId").Visible = False
        DataGridView1.Columns("MwSt").Visible = False
        DataGridView1.Columns("BonNichtDrucken").Visible = False
        DataGridView1.Columns("Tischnr").Visible = False
        DataGridView1.Columns("EPreis").DefaultCellStyle.Format = "N2"
        DataGridView1.Columns("EPreis").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("Preis").DefaultCellStyle.Format = "N2"
        DataGridView1.Columns("Preis").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("USt_ID").Visible = False
        DataGridView1.Columns("USt_Proz").Visible = False
        DataGridView1.Columns("Test_Bit").Visible = False
        DataGridView1.Columns("DatUhrzeit").Visible = False
        DataGridView1.Columns("Bon_Nr").Visible = False
        DataGridView1.Columns("Test_Bit").Visible = False
        DataGridView1.Columns("Pos_Zeile").Visible = False
        DataGridView1.Columns("Bon_Typ").Visible = False
        DataGridView1.Columns("Bon_Name").Visible = False
        DataGridView1.Columns("GV_Typ").Visible = False
        DataGridView1.Columns("Zahlart_Typ").Visible = False
        DataGridView1.Columns("Inhaus").Visible = False
        DataGridView1.Columns("P_Storno").Visible = False

        DataGridView1.Refresh()
        TastenTextAktualisieren()

        '==============================================================================================

        ' Set up Port to 9600-8-N-1 for DSR Receipt Code Testing
        '======================================================
        If My.Settings.DruckerSeriell = True Then
            ' Opens only if not already open, so a second call of Load does not throw on an open
            ' port.
            With SerialPort1
                If Not .IsOpen Then
                    Try

                        .PortName = My.Settings.DruckerComPort
                        .BaudRate = 9600
                        .DataBits = 8
                        .Parity = Parity.None
                        .StopBits = StopBits.One
                        .DtrEnable = True
                        .RtsEnable = True
                        .WriteTimeout = 1000
                        .ReadTimeout = 1000
                        ' Code page 1252 sends each character as one byte; BelegDrucken also
                        ' passes text through Umlaut before writing to this port.
                        .Encoding = Encoding.GetEncoding(1252)
                        .Open()
                        ' ESC @ resets the printer to its power-on state before the code page and
                        ' tab commands that follow.
                        .Write(Chr(27) + Chr(64))
                        .Write(Chr(27) + Chr(116) + Chr(0)) 'Code Page PC 437 [U.S.]

                        ' ESC D sets the printer's horizontal tab stops, and the list ends with
                        ' the NUL byte.
                        .Write(Chr(27) + Chr(68) + Chr(35) + Chr(0))
                        .WriteLine(" ")


                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Fehler beim Open",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End With
        End If
        '==============================================================================================
        If My.Settings.Kellnermodus = True Then
            ' In waiter mode the till starts locked with "X" until Anzeigen accepts a key.
            Label1.Text = "X"
            ToolStripStatusLabel4.Text = "X"
            TabControl1.Enabled = False
            GroupBox1.Enabled = False
            Bedienung.Show()
        End If
        If My.Settings.KellnerSchlüssel = True Then
            ' The key reader port only opens here; the key code it yields is read from
            ' PufferString in Anzeigen.
            With SerialPort2
                If Not .IsOpen Then
                    Try

                        .PortName = My.Settings.SchlüsselComPort
                        .BaudRate = 9600
                        .DataBits = 8
                        .Parity = Parity.None
                        .StopBits = StopBits.One
                        .DtrEnable = True
                        .RtsEnable = True
                        .WriteTimeout = 1000
                        .ReadTimeout = 1000
                        .Open()

                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Fehler beim Open",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End With
        End If
        '==============================================================================================
        If My.Settings.Kundendisplay = True Then
            With SerialPort3
                If Not .IsOpen Then
                    Try

                        .PortName = My.Settings.KundendisplayComPort
                        .BaudRate = 9600
                        .DataBits = 8
                        .Parity = Parity.None
                        .StopBits = StopBits.One
                        .DtrEnable = True
                        .RtsEnable = True
                        .WriteTimeout = 1000
                        .ReadTimeout = 1000
                        .Open()
                        ' The display gets two seconds after opening before the first write.
                        System.Threading.Thread.Sleep(2000)
                        .Write("")
                        .Write("")
                        ' Form feed, then the start text, then a carriage return.
                        .Write(ChrW(12))
                        .Write("  B O N K A     2026  ")
                        .Write(ChrW(13))


                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Fehler beim Open",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End With
        End If


        If My.Settings.VirtualKundenDisplay = True Then
            Kundendisplay.Show()
        End If


        ' OwnerDrawFixed hands the drawing of every tab to TabControl1_DrawItem.
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        TabControl1.TabPages.Remove(TabPage3)

        Opacity = 100

        '==============================================================================
        If My.Settings.WinStateMax Then
            ' Matches Button45_Click, which shows "<<" while maximised.
            Me.WindowState = FormWindowState.Maximized
            Button45.Text = "<<"
        End If
        ' Dark red marks table number entry as switched on in the settings.
        If My.Settings.TischnrEingabe = True Then EingabeTnr.ForeColor = Color.DarkRed Else EingabeTnr.ForeColor = Color.Black
        '==============================================================================
        Protokoll_lesen()
        Protokoll_Txt(" CynoBex gestartet!  " & Now.Date)

        If (My.Settings.TSEaktiv = True) Then
            Protokoll_Txt(" TSE Geräte suchen ...")

            ' An empty result means no TSE drive was found. Only a non-empty result creates se1,
            ' so later code must not expect se1 after the not-found branch.
            Dim s() As String = TSE.GetValidDrives()
            Protokoll_Txt(" TSE Geräte suchen fertig!")
            If s.Length < 1 Then
                Protokoll_Txt("TSE not found")
                TSE_Txt("TSE not found")
                If My.Settings.TSEaktiv = True Then
                    MsgBox("Die TSE ist aktiviert, wird aber nicht gefunden! Bitte kontrollieren sie ob sie richtig im USB Adapter sitzt" & " und starten sie das Programm nochmal!", MsgBoxStyle.OkOnly, "ACHTUNG keine TSE gefunden!")
                    TSEnichtgefunden = True
                End If
            Else
                ' If SeError is set the device is closed at once and only the return code is
                ' logged.
                se1 = New TSE(Nothing, 10000)
                If se1.SeError Then

                    Protokoll_Txt("OpenDirect  " & se1.ReturnCode.ToString)
                    TSE_Txt("TSE_Error OpenDirect:  " & se1.ReturnCode.ToString)
                    se1.Close()
                Else
                    Protokoll_Txt("TSE Device " & se1.OpenDrive)
                    TSE_Txt("TSE Device " & se1.OpenDrive)
                    Protokoll_Txt("TSE PIN Status " & se1.GetPinStatus().ToString())
                    TSE_Txt("TSE Device: " & se1.GetPinStatus().ToString())

                    ' The time update uses the admin PIN bytes from the field above. A failure is
                    ' logged but does not stop the startup.
                    se1.UpdateTimeIfRequired(timeAdminPin, True)
                    If se1.SeError Then
                        Protokoll_Txt("UpdateTimeIfRequired AutoPinCache" & se1.ReturnCode.ToString)
                        TSE_Txt("UpdateTimeIfRequired AutoPinCache" & se1.ReturnCode.ToString)
                    End If
                End If
            End If
        Else
            Protokoll_Txt(" TSE deaktiviert ...")
        End If

        ' The till ID is taken from the C: drive serial only while the setting is still empty, so
        ' an existing ID is kept.
        If My.Settings.Z_KASSE_ID.Length < 1 Then My.Settings.Z_KASSE_ID = GetDriveSerialNumber("C:")

        ' Unbar is only ever disabled here, whereas Gutschein and Pfand below are set in both
        ' directions.
        If My.Settings.UnbarSperren = True Then
            btUnbar.Enabled = False
            btUnbar1.Enabled = False
        End If

        If My.Settings.GutscheinSperren = True Then
            BtGutschein.Enabled = False
            btGutschein2.Enabled = False
        Else
            BtGutschein.Enabled = True
            btGutschein2.Enabled = True
        End If
        If My.Settings.PfandSperren = True Then
            PfandPlus.Enabled = False
            PfandPlus2.Enabled = False
        Else
            PfandPlus.Enabled = True
            PfandPlus2.Enabled = True
        End If

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim sql As String = "Select Tischnr From Tisch Group By Tischnr Order By 1"
        Dim da As New OleDb.OleDbDataAdapter(sql, con)
        Dim ds As New DataSet
        Dim dc As New OleDb.OleDbCommand(sql, con)
        Dim dtTabelle As DataTable

        ' Only the third page (index 2) loads data; pages 0 and 1 need nothing when selected.
        Select Case TabControl1.SelectedIndex
            Case 0

            Case 1

            Case 2
                ' Group By gives one row per table number and Order By 1 sorts by that first
                ' column, the same query Button40_Click runs.
                da.Fill(ds, "Tischnr")
                dtTabelle = ds.Tables("Tisch")

                DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DataGridView2.DataSource = ds
                DataGridView2.DataMember = "Tischnr"
                DataGridView2.DefaultCellStyle.Font = New Font("Arial Rounded", 12)
                DataGridView2.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridView2.Columns(0).Width = 130
                DataGridView2.Refresh()
                DataGridView3.Refresh()

        End Select

    End Sub


    ''' <summary>
    ''' Draws each tab as OwnerDrawFixed demands. The selected tab takes its page's own BackColor
    ''' and ForeColor; the others are WhiteSmoke with black text.
    ''' </summary>
    Private Sub TabControl1_DrawItem(sender As Object, e As DrawItemEventArgs) Handles TabControl1.DrawItem
        'Wir brauchen die eigentlichen Grafiken obv Steuerelements in der Form eines Graphics-Objekts
        Dim g As Graphics = e.Graphics
        Dim tp As TabPage = TabControl1.TabPages(e.Index)

        'Wir brauchen einen Pinsel, um die Registerkarte zu füllen, den Text auf sie zu zeichnen, usw.
        Dim br As Brush

        'Wir brauchen zudem die Textausrichtung innerhalb der Registerkarte, wir nehmen die Standards
        Dim sf As New StringFormat()

        'Auch Registerkarten müssen rechteckig sein
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height - 2)

        ' The text rectangle r starts 2 pixels below the tab bounds and is 2 pixels shorter, so
        ' centred text sits a little lower than the filled area.
        sf.Alignment = StringAlignment.Center

        'Wir brauchen den Text der Registerkarten
        Dim s As String = tp.Text

        'Die Farbe, den Pinsel und den Text schön malen und fertig
        If TabControl1.SelectedIndex = e.Index Then

            br = New SolidBrush(tp.BackColor)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New SolidBrush(tp.ForeColor)
            g.DrawString(s, TabControl1.Font, br, r, sf)
        Else
            br = New SolidBrush(Color.WhiteSmoke)
            g.FillRectangle(br, e.Bounds)
            br.Dispose()
            br = New SolidBrush(Color.Black)
            g.DrawString(s, TabControl1.Font, br, r, sf)

        End If
        ' Each branch disposes its fill brush at once; this disposes the text brush of whichever
        ' branch ran.
        br.Dispose()
        sf.Dispose()

    End Sub

End Class
