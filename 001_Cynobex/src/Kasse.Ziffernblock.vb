' Routes the on-screen keypad of the Kasse form: the digit, clear, enter and banknote buttons
' share form-level flags (Passworteingabe, GegebenAktiv, Tischnrgedrueckt), and these flags decide
' whether a keystroke goes to the hidden password, the amount tendered, the table number or the
' item quantity. Once a tendered amount is given, the enter key or a note button computes the
' change against GDSumme. The change is shown on the form, on the optional on-screen customer
' display and, when its port is open, on the serial customer display, and then payment mode ends.
' A password typed on the keypad switches to programming mode, opens the SQL view or arms
' cancellation (Storno). Other handlers update the status bar on a timer, pass serial data to the
' UI thread, load and save the key layout as XML through dsTasten and daTasten, and print Z
' reports; the per-waiter report empties the chosen booking table afterwards.
Imports System
Imports System.Threading
Imports System.IO
Imports System.Xml

Imports System.Data.OleDb
Imports System.Data.DataRow
Imports System.IO.Ports
Imports System.Runtime.CompilerServices
Imports Microsoft.VisualBasic.ApplicationServices
Imports MigraDoc.Rendering
Imports PdfSharp
Imports System.Globalization.NumberFormatInfo

Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In password mode the digit goes into Passwort, while Label2 shows only an "o" per key, so
    ''' the entry stays masked. In payment mode it extends the tendered amount in Wert, except right
    ''' after a note button, when Festwert makes it start a new amount. With a table number pending
    ''' it is appended to Label2, which Enter later reads with CInt. Otherwise it sets the quantity,
    ''' but only if none is set yet: pressing 6 then 7 leaves Anzahl_Eingabe at 6.
    ''' </summary>
    Private Sub Eingabe6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe6.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "6"
        ElseIf GegebenAktiv = True Then

            If Festwert Then
                Wert = 6
                Festwert = False
            Else
                ' Wert is built as text, so "1" followed by this key gives "16"; conversion to a
                ' number happens only when the change is computed.
                Wert = Wert & 6
            End If
            Label3.Text = Wert
        Else
            If Tischnrgedrueckt = True Then
                Label2.Text = Label2.Text & "6"
            Else
                If Anzahl_Eingabe < 1 Then
                    Anzahl_Eingabe = 6
                End If
                Label1.Text = Anzahl_Eingabe
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same routing as the 6 key, with the digit 7.
    ''' </summary>
    Private Sub Eingabe7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe7.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "7"
        ElseIf GegebenAktiv = True Then

            If Festwert Then
                Wert = 7
                Festwert = False
            Else
                Wert = Wert & 7
            End If
            Label3.Text = Wert
        Else
            If Tischnrgedrueckt = True Then
                Label2.Text = Label2.Text & "7"
            Else
                If Anzahl_Eingabe < 1 Then
                    Anzahl_Eingabe = 7
                End If
                Label1.Text = Anzahl_Eingabe
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same routing as the 6 key, with the digit 8.
    ''' </summary>
    Private Sub Eingabe8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe8.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "8"
        ElseIf GegebenAktiv = True Then

            If Festwert Then
                Wert = 8
                Festwert = False
            Else
                Wert = Wert & 8
            End If
            Label3.Text = Wert
        Else
            If Tischnrgedrueckt = True Then
                Label2.Text = Label2.Text & "8"
            Else
                If Anzahl_Eingabe < 1 Then
                    Anzahl_Eingabe = 8
                End If
                Label1.Text = Anzahl_Eingabe
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same routing as the 6 key, with the digit 9.
    ''' </summary>
    Private Sub Eingabe9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe9.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "9"
        ElseIf GegebenAktiv = True Then
            If Festwert Then
                Wert = 9
                Festwert = False
            Else
                Wert = Wert & 9
            End If
            Label3.Text = Wert
        Else
            If Tischnrgedrueckt = True Then
                Label2.Text = Label2.Text & "9"
            Else
                If Anzahl_Eingabe < 1 Then
                    Anzahl_Eingabe = 9
                End If
                Label1.Text = Anzahl_Eingabe
            End If
        End If
    End Sub

    ''' <summary>
    ''' In payment mode this key appends the decimal comma to Wert, so "12" becomes "12,"; Enter
    ''' treats a lone "," like an empty entry. Outside payment mode the key swaps the keypad
    ''' GroupBox1 for TextBox1 and brings the text box to the front.
    ''' </summary>
    Private Sub EingabeP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EingabeP.Click
        If GegebenAktiv = True Then
            Wert = Wert & ","
            Label3.Text = Wert

            Exit Sub
        End If
        GroupBox1.Visible() = False
        TextBox1.Visible = True
        TextBox1.BringToFront()
    End Sub

    ''' <summary>
    ''' Clears only what the current mode is collecting. In password mode it restarts the prompt,
    ''' and if a Storno activation was pending it cancels that as well and blanks the label.
    ''' </summary>
    Private Sub EingabeC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EingabeC.Click
        If Passworteingabe Then
            Label2.Text = "Passwort:"
            Passwort = ""
            If StornoAktivieren Then
                StornoAktivieren = False
                Label2.Text = ""
            End If
        ElseIf GegebenAktiv Then
            ' Only the tendered amount is cleared; payment mode stays active so that a new amount
            ' can be typed.
            Wert = ""
            Label3.Text = Wert
        Else
            ' Both branches reset the table number to 0 and re-enable the T key, undoing the
            ' disabled "*" state that Enter sets after a table number is confirmed; only the
            ' second branch also zeroes the quantity.
            If Tischnrgedrueckt = True Then
                Tischnrgedrueckt = False
                Tischnr = 0
                EingabeTnr.Text = "T"
                EingabeTnr.Enabled = True
                ToolStripStatusLabel5.Text = "Tischnr: 0 "
                Label1.Text = ""
                Label2.Text = ""

            Else
                Anzahl_Eingabe = 0
                Tischnr = 0
                EingabeTnr.Text = "T"
                EingabeTnr.Enabled = True
                ToolStripStatusLabel5.Text = "Tischnr: 0 "
                Label1.Text = ""
                Label2.Text = ""
            End If
        End If
    End Sub


    ''' <summary>
    ''' Treats the tendered amount as exactly 50 and settles at once, as Enter does with a typed
    ''' amount. If the note does not exceed GDSumme, Wert is raised to GDSumme so the change is 0
    ''' rather than negative: with GDSumme 37.50 the change is 12.50, with GDSumme 62.00 it is 0.00.
    ''' </summary>
    Private Sub Eingabe50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe50.Click
        If GegebenAktiv = True Then
            Wert = 50
            ' Festwert tells the digit keys to replace Wert rather than append to it.
            Festwert = True
            Label3.Text = Wert


            If Wert <= GDSumme Then
                Wert = GDSumme
            End If
            zurück = Wert - GDSumme
            Label1.Text = ""
            Label2.Text = "ZURÜCK"
            ' The format "##0.00" always gives two decimals and at least one integer digit: 12.5
            ' becomes 12.50 and 0.4 becomes 0.40, with the current culture's decimal separator.
            Label3.Text = Format(zurück, "##0.00")

            ' The on-screen customer display is updated independently of the serial one, so both
            ' can be enabled at the same time.
            If My.Settings.VirtualKundenDisplay Then
                Cynobex.Kundendisplay.Label1.Text = ""
                Cynobex.Kundendisplay.Label2.Text = "Zurück "
                Cynobex.Kundendisplay.Label3.Text = Format(zurück, "##0.00")
            End If

            ' The serial display receives a form feed (12), the word passed through UmlautDisplay,
            ' a carriage return (13) and the formatted change followed by the currency from the
            ' settings. And does not short-circuit, so IsOpen is read even when the display is
            ' disabled.
            If My.Settings.Kundendisplay And SerialPort3.IsOpen Then
                SerialPort3.Write(ChrW(12))
                SerialPort3.WriteLine(UmlautDisplay("       Zurück"))
                SerialPort3.Write(ChrW(13))
                SerialPort3.Write("      " & Label3.Text & " " & My.Settings.Währung)
            End If

            ' Leaving payment mode: the Gegeben buttons are greyed out, the keypad returns to
            ' width 320 at OldPoint, the P key gets its label back, and the table key and the tabs
            ' become usable again. Every path that ends a payment repeats these steps.
            Wert = ""
            GegebenAktiv = False
            GegebenButton.Enabled = False
            GegebenButton.BackColor = Color.LightGray
            GegebenButton2.Enabled = False
            GegebenButton2.BackColor = Color.LightGray
            GroupBox1.Width = 320
            EingabeP.Text = "P"
            GroupBox1.Location = OldPoint
            EingabeTnr.Enabled = True
            TabControl1.Enabled = True
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' Same settlement as the 50 key with 20 tendered; for example, GDSumme 14.30 gives 5.70
    ''' change.
    ''' </summary>
    Private Sub Eingabe20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe20.Click
        If GegebenAktiv = True Then
            Wert = 20
            Festwert = True
            Label3.Text = Wert


            If Wert <= GDSumme Then
                Wert = GDSumme
            End If
            zurück = Wert - GDSumme
            Label1.Text = ""
            Label2.Text = "ZURÜCK"
            Label3.Text = Format(zurück, "##0.00")

            If My.Settings.VirtualKundenDisplay Then
                Cynobex.Kundendisplay.Label1.Text = ""
                Cynobex.Kundendisplay.Label2.Text = "Zurück "
                Cynobex.Kundendisplay.Label3.Text = Format(zurück, "##0.00")
            End If

            If My.Settings.Kundendisplay And SerialPort3.IsOpen Then
                SerialPort3.Write(ChrW(12))
                SerialPort3.WriteLine(UmlautDisplay("       Zurück"))
                SerialPort3.Write(ChrW(13))
                SerialPort3.Write("      " & Label3.Text & " " & My.Settings.Währung)
            End If

            Wert = ""
            GegebenAktiv = False
            GegebenButton.Enabled = False
            GegebenButton.BackColor = Color.LightGray
            GegebenButton2.Enabled = False
            GegebenButton2.BackColor = Color.LightGray
            GroupBox1.Width = 320
            EingabeP.Text = "P"
            GroupBox1.Location = OldPoint
            EingabeTnr.Enabled = True
            TabControl1.Enabled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Same settlement as the 50 key with 10 tendered.
    ''' </summary>
    Private Sub Eingabe10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe10.Click
        If GegebenAktiv = True Then
            ' Assigned as text here, unlike the 50 and 20 keys; the comparison below converts it
            ' in the same way.
            Wert = "10"
            Festwert = True
            Label3.Text = Wert


            If Wert <= GDSumme Then
                Wert = GDSumme
            End If
            zurück = Wert - GDSumme
            Label1.Text = ""
            Label2.Text = "ZURÜCK"
            Label3.Text = Format(zurück, "##0.00")

            If My.Settings.VirtualKundenDisplay Then
                Cynobex.Kundendisplay.Label1.Text = ""
                Cynobex.Kundendisplay.Label2.Text = "Zurück "
                Cynobex.Kundendisplay.Label3.Text = Format(zurück, "##0.00")
            End If

            If My.Settings.Kundendisplay And SerialPort3.IsOpen Then
                SerialPort3.Write(ChrW(12))
                SerialPort3.WriteLine(UmlautDisplay("       Zurück"))
                SerialPort3.Write(ChrW(13))
                SerialPort3.Write("      " & Label3.Text & " " & My.Settings.Währung)
            End If

            Wert = ""
            GegebenAktiv = False
            GegebenButton.Enabled = False
            GegebenButton.BackColor = Color.LightGray
            GegebenButton2.Enabled = False
            GegebenButton2.BackColor = Color.LightGray
            GroupBox1.Width = 320
            EingabeP.Text = "P"
            GroupBox1.Location = OldPoint
            EingabeTnr.Enabled = True
            TabControl1.Enabled = True
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Enter confirms whatever the keypad is collecting: a Storno or programming password, the
    ''' tendered amount, or a table number. In any other state it only clears the quantity label.
    ''' </summary>
    Private Sub EnterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnterButton.Click
        Dim passwort2 As String
        passwort2 = "A"
        ' A correct Storno password clears Passworteingabe, so the password block below is
        ' skipped. On a mismatch both flags stay set, and the same Passwort is then checked as a
        ' programming password.
        If StornoAktivieren = True Then
            If Passwort = My.Settings.Stornopasswort Then
                BtStorno.BackColor = Color.Yellow
                btStorno2.BackColor = Color.Yellow
                Passworteingabe = False
                StornoAktiv = True
                StornoAktivieren = False
                Passwort = ""

            End If

        End If
        If Passworteingabe Then
            ' passwort2 keeps its placeholder unless the stored start word differs from the
            ' built-in default; in that case it holds the stored word after Testz.Entschlüsseln
            ' with the argument "21".
            If My.Settings.Startwort <> "1905" Then
                passwort2 = Testz.Entschlüsseln(My.Settings.Startwort, "21")

            End If
            ' The built-in default is accepted only while the stored start word is still that
            ' default. Once the start word has been changed, only the value in passwort2 opens
            ' programming mode.
            If (Passwort = "1905" And My.Settings.Startwort = "1905") Or Passwort = passwort2 Then

                Progmodus = 1
                Label2.Text = "Programmiermodus aktiv"
                ButtonsAktivieren()
                GroupBox2.Visible = True
                DataGridView1.Visible = False
                Passworteingabe = False
                Passwort = ""
                TabControl1.Enabled = True
                Cynobex.Bedienung.Close()

            ElseIf Passwort = "2105" Then
                Passworteingabe = False
                Passwort = ""
                SQLAnzeige.Show()
            Else
                ' Any other entry resets Progmodus and the prompt, and it clears Passwort so the
                ' next attempt starts empty.
                Progmodus = 0
                MessageBox.Show("Falsches Passwort!")
                Label2.Text = "Passwort: "
                Passwort = ""
                DataGridView1.Visible = True
            End If
        ElseIf GegebenAktiv = True Then
            ' An empty entry or a lone comma counts as paying exactly GDSumme, which gives 0.00
            ' change.
            If Wert = "" Or Wert = "," Then
                Wert = GDSumme
            End If

            ' Wert is text such as "15,5"; the comparison and the subtraction convert it with the
            ' current culture. An amount below the total is clamped to the total, so GDSumme 12.40
            ' with "20" gives 7.60, while "10" gives 0.00.
            If Wert <= GDSumme Then
                Wert = GDSumme
            End If
            zurück = Wert - GDSumme
            Label1.Text = ""
            Label2.Text = "ZURÜCK"
            Label3.Text = Format(zurück, "##0.00")

            If My.Settings.VirtualKundenDisplay Then
                Cynobex.Kundendisplay.Label1.Text = ""
                Cynobex.Kundendisplay.Label2.Text = "Zurück "
                Cynobex.Kundendisplay.Label3.Text = Format(zurück, "##0.00")
            End If

            If My.Settings.Kundendisplay And SerialPort3.IsOpen Then
                SerialPort3.Write(ChrW(12))
                SerialPort3.WriteLine(UmlautDisplay("       Zurück"))
                SerialPort3.Write(ChrW(13))
                SerialPort3.Write("      " & Label3.Text & " " & My.Settings.Währung)
            End If

            Wert = ""
            GegebenAktiv = False
            GegebenButton.Enabled = False
            GegebenButton.BackColor = Color.LightGray
            GegebenButton2.Enabled = False
            GegebenButton2.BackColor = Color.LightGray
            GroupBox1.Width = 320
            EingabeP.Text = "P"
            GroupBox1.Location = OldPoint
            EingabeTnr.Enabled = True
            TabControl1.Enabled = True
        ElseIf Tischnrgedrueckt = True Then
            ' Label2 holds only the digits typed since T was pressed; CInt turns "12" into table
            ' 12, and an empty label gives table 0.
            If Label2.Text = "" Then
                Tischnr = 0
            Else
                Tischnr = CInt(Label2.Text)
            End If

            ToolStripStatusLabel5.Text = "Tischnr: " & Tischnr
            Tischnrgedrueckt = False
            ' The T key stays disabled and marked "*" until Clear resets the table number.
            EingabeTnr.Enabled = False
            EingabeTnr.Text = "*"

        Else
            Label1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the status bar on each tick: the current time; the total takings from
    ''' Gesamteinnahme, but only when StatusUmsatz is set; and the mode from Progmodus, where 1
    ''' means programming and any other value means registering.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ToolStripStatusLabel1.Text = (DateTime.Now.ToString)
        If My.Settings.StatusUmsatz = True Then
            ToolStripStatusLabel2.Text = Format(Gesamteinnahme, "##0.00")
        Else
            ToolStripStatusLabel2.Text = ""
        End If

        If Progmodus = 1 Then
            ToolStripStatusLabel3.Text = "PrgModus"
        Else
            ToolStripStatusLabel3.Text = "RegMod"
        End If
    End Sub

    '## Eingangsdaten vom ser.Port werden hier in Eigenen Thread verarbeitet
    '### ( Sonst kann es sein das das Programm "stottert" oder starke Verzögerungen haben kann ) 

    Private Sub SerialPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort2.DataReceived
        ' DataReceived runs on a thread other than the UI thread. The received text is stored in
        ' the form field PufferString and handed to the SerRecDaten delegate through Me.Invoke.
        ' Invoke waits until the UI thread has run the delegate, so the field is read before this
        ' handler stores the next chunk.
        Dim enc As New System.Text.ASCIIEncoding
        Dim sp As SerialPort = SerialPort2

        Try

            Select Case 1
                Case 1

                    PufferString = sp.ReadExisting()

                    ' For Control Elements in Forms (Labels, TextBox, ProgBar, ..)
                    ' we need the Control.Invoke Methode, if the Timer and the Form 
                    ' are in a seperate Thread! 

                    '## Daten aus Puffer an Thread SerRecDaten im Formular übergeben
                    Me.Invoke(Me.SerRecDaten)
                Case 2

                    Dim intCharLenght As Integer
                    intCharLenght = sp.BytesToRead        ' Ask for characters to be read

                    ' In this variant each byte is decoded as ASCII on its own and passed to
                    ' SerRecDaten separately.
                    For moo As Integer = 1 To intCharLenght
                        ' Array for Bytes
                        Dim bytRead() As Byte = New Byte() {CByte((sp.BaseStream.ReadByte))}
                        ' Convert ASCII Chars to String  
                        PufferString = enc.GetString(bytRead)
                        '## Daten aus Puffer an Thread SerRecDaten im Formular übergeben

                        Me.Invoke(Me.SerRecDaten)
                    Next

                Case Else
                    MessageBox.Show("Unbekannte Codevariante", "Empfangen ...")
            End Select

        Catch exp As Exception
            ' Errors are shown in a message box instead of leaving the handler as an exception.
            MessageBox.Show(exp.Message, "Fehler beim Empfangen ...")
        End Try
    End Sub

    ''' <summary>
    ''' Password entry can start only when no payment is in progress and PosZeile is 0; otherwise
    ''' the operator is told to finish first. Starting it also re-enables the keypad group.
    ''' </summary>
    Private Sub Label2_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.DoubleClick
        If GegebenAktiv = False And PosZeile = 0 Then
            Label2.Text = "Passwort: "
            Passworteingabe = True
            GroupBox1.Enabled = True
        Else
            Label2.Text = "Bitte Vorgang erst abschließen!"
        End If
    End Sub


    ''' <summary>
    ''' A single click either leaves programming mode or cancels a pending password entry; in any
    ''' other state it does nothing. Leaving programming mode hides GroupBox2 and refreshes the key
    ''' captions through TastenTextAktualisieren.
    ''' </summary>
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        If Progmodus = 1 Then
            Progmodus = 0
            Label2.Text = "Programmiermodus inaktiv"
            GroupBox2.Visible = False
            DataGridView1.Visible = True
            TastenTextAktualisieren()
        ElseIf Passworteingabe Then
            Passworteingabe = False
            Label2.Text = "Passworteingabe abgebrochen"
        End If
    End Sub

    '######################################################################################
    'Einstellungen und Programmeinstellungen

    Private Sub btEinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEinstellungen.Click
        ' Places the settings form relative to this one: x is half this form's width minus 434
        ' plus its left edge, so a width of 1024 at X 100 gives 178. y is computed the same way
        ' from the height, 302 and the top edge. The division yields a Double, which is rounded
        ' when stored in the Integer.
        Dim x As Integer
        Dim y As Integer

        x = (Me.Width / 2) - 434 + Me.Location.X            'Formplacement
        y = (Me.Height / 2) - 302 + Me.Location.Y           ' Formplacement

        Cynobex.Einstellung.Show()
        Cynobex.Einstellung.Location = New Point(x, y)
    End Sub

    ''' <summary>
    ''' Label2 and Label3 are cleared only on the first Enter after focus arrives; GroupBox1_Leave
    ''' resets the flag.
    ''' </summary>
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
        If FokusImZiffernblock Then Exit Sub ' Mono raises Enter on every click within the keypad
        FokusImZiffernblock = True
        Label2.Text = ""
        Label3.Text = ""
    End Sub

    ''' <summary>
    ''' True while focus is inside the keypad group; GroupBox1_Enter sets it and GroupBox1_Leave
    ''' clears it.
    ''' </summary>
    Private FokusImZiffernblock As Boolean

    Private Sub GroupBox1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Leave
        FokusImZiffernblock = False
    End Sub

    ''' <summary>
    ''' Replaces the key layout in the database with the contents of an XML file the user picks. The
    ''' file is read into dsTasten, the stored table is emptied, and null columns from older files
    ''' are given defaults. daTasten then writes the rows back, and afterwards the key captions and
    ''' buttons are refreshed.
    ''' </summary>
    Private Sub TLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TLaden.Click

        Dim datei As New OpenFileDialog With {
            .Filter = "XML-Datei|*.xml",
            .Title = "Tastenbelegung laden"
        }
        Dim myReader As XmlReader


        Dim cmdb As OleDbCommandBuilder
        Dim tabelle As DataTable
        Dim myCommand As OleDbCommand
        Dim myCommand2 As OleDbCommand
        Dim strSQL As String
        Dim z As Integer
        Dim zeile As DataRow
        Dim aa As Integer
        Dim ss As String

        If datei.ShowDialog = vbOK Then
            ' The command builder supplies the insert, update and delete commands that
            ' daTasten.Update needs; the variable itself is not used again.
            cmdb = New OleDbCommandBuilder(daTasten)
            tabelle = dsTasten.Tables("Tastenbelegung")
            myCommand = New OleDbCommand()
            myCommand2 = New OleDbCommand()
            z = 0
            aa = 0
            strSQL = "DELETE FROM Tastenbelegung"
            myCommand = New OleDbCommand(strSQL, con)
            ss = "DELETE FROM Tastenbelegung where Taste > 76" ' Tastenbelegung reset bei da vorhandenen Fehler bei älteren Dateien 21.7.19
            myCommand2 = New OleDbCommand(ss, con)              '##30.8.19

            Try
                ' The connection is opened explicitly because both delete commands are executed
                ' directly; Finally closes it on every path.
                con.Open()
                dsTasten.Clear()
                dsTasten.ReadXml(datei.FileName)
                ' Every stored row is deleted once the file has been read, because rows loaded by
                ' ReadXml count as new and Update inserts them. Without the delete, the old rows
                ' would remain beside the inserted ones.
                myCommand.ExecuteNonQuery()

                ' Null fields get defaults before writing: MwSt, BonNichtDrucken and Artikelart
                ' get 0, UStID and DruckerId get 1, and Pfand gets the text "0,00".
                For Each zeile In tabelle.Rows
                    If IsDBNull(zeile.Item("MwSt")) Then
                        zeile.Item("MwSt") = 0
                    End If

                    If IsDBNull(zeile.Item("BonNichtDrucken")) Then
                        zeile.Item("BonNichtDrucken") = 0
                    End If

                    If IsDBNull(zeile.Item("UStID")) Then 'für ältere Datensätze ohne UStID
                        zeile.Item("UStID") = 1           '1= 7% 
                    End If
                    If IsDBNull(zeile.Item("Artikelart")) Then 'für ältere Datensätze ohne Artikelart
                        zeile.Item("Artikelart") = 0           '0= Essen/ sonst wie Türsteher
                    End If

                    If IsDBNull(zeile.Item("Pfand")) Then 'für ältere Datensätze ohne Pfand ##30.8.19
                        zeile.Item("Pfand") = "0,00"
                        z = z + 1
                    End If

                    If IsDBNull(zeile.Item("DruckerId")) Then 'für ältere Datensätze ohne DruckerID
                        zeile.Item("DruckerId") = 1
                    End If
                    ' Update is called once per row and writes every row that is added or modified
                    ' at that moment. The first call therefore inserts all rows read from the
                    ' file, and the defaults set on later rows are sent by the following calls. aa
                    ' counts the rows processed.
                    daTasten.Update(dsTasten, "Tastenbelegung")
                    aa = aa + 1
                Next

                ' A file with exactly 78 rows is treated as coming from an older version. The rows
                ' whose Taste exceeds 76 are deleted in the database, and dsTasten is reloaded
                ' from it, so only rows with Taste up to 76 remain.
                If aa = 78 Then
                    MsgBox(" Diese Tastenbelegungsdatei ist von einer älteren Version von Cynobex erstellt worden. Der Datensatz wird nun erweitert! Bitte speichern sie danach die Tastenbelegung unter gleichem Namen nochmals ab!",, "Datei veraltet!")
                    myCommand2.ExecuteNonQuery()
                    dsTasten.Clear()
                    daTasten.Fill(dsTasten, "Tastenbelegung")
                End If
                TastenTextAktualisieren()
                ButtonsAktivieren()
            Catch ex As Exception
                MsgBox(ex.Message)
                ' The keys go back to the rows as stored; a file that cannot be read leaves them
                ' unchanged.
                dsTasten.Clear()
                daTasten.Fill(dsTasten, "Tastenbelegung")
            Finally
                con.Close()
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Writes the whole dsTasten data set to the chosen XML file, in the format that TLaden_Click
    ''' reads back. The dialog result is not checked; cancelling leaves FileName empty, so nothing
    ''' is written.
    ''' </summary>
    Private Sub TSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSpeichern.Click
        Dim datei As New SaveFileDialog With {
            .Filter = "XML-Datei|*.xml",
            .Title = "Tastenbelegung speichern"
        }

        datei.ShowDialog()
        If datei.FileName <> "" Then
            dsTasten.WriteXml(datei.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then records the creation time and runs DSFinVK and Z_BerichtGesamt.
    ''' Z_NR is raised and saved only afterwards, so both calls see the number before the increment.
    ''' When dsGesamt has no rows, only a notice is shown.
    ''' </summary>
    Private Sub Z_Gesamtbericht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z_Gesamtbericht.Click
        Dim tbe As DataTable = dsGesamt.Tables("Gesamt")
        Dim antwort

        If tbe.Rows.Count = 0 Then
            antwort = MsgBox("Es sind keine Daten vorhanden! ")
        Else
            antwort = MsgBox("Wollen Sie wirklich alle Daten auf Null zurücksetzen und einen Z-Bericht ausdrucken? " & vbNewLine & "Vergewissern sie sich das der Drucker an ist!", MsgBoxStyle.YesNo, "ACHTUNG !!!")
            If antwort = vbYes Then
                btBeleg.Visible = False
                btBeleg1.Visible = False
                ' ## Vorhandener Bericht ausdrucken
                Z_ERSTELLUNG = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss") & ".001Z"
                DSFinVK()
                Z_BerichtGesamt()

                My.Settings.Z_NR += 1
                My.Settings.Save()

            End If
        End If


    End Sub

    ''' <summary>
    ''' Asks for confirmation before calling Z_BerichtBed, which prints and empties only the table
    ''' of the current BedienungsNr.
    ''' </summary>
    Private Sub Z_BedBericht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z_BedBericht.Click
        Dim asw1
        Dim asw2
        asw1 = MsgBoxStyle.YesNo
        asw2 = MsgBox("Wollen Sie wirklich von der angegebenen Bedienung bzw. Hauptkasse die Daten auf Null zurücksetzen und einen Z-Bericht dazu ausdrucken? " & vbNewLine _
                       & "Vergewissern sie sich das der Drucker an ist! " & vbNewLine _
                       & "Die restlichen Daten bleiben unberührt!", asw1, "ACHTUNG !!!")

        If asw2 = vbYes Then
            Z_BerichtBed()

        End If

    End Sub
    ''' <summary>
    ''' Prints the Z report for the waiter or the main register selected by BedienungsNr, then
    ''' deletes that table's rows, reloads its data set and writes a protocol line. Numbers 1 to 10
    ''' map to Bedienung1 to Bedienung10, and 100 maps to Bedienung100; any other value does
    ''' nothing. Printing comes first, so if Z_Drucken throws, the delete is skipped and the rows
    ''' remain.
    ''' </summary>
    Private Sub Z_BerichtBed()
        Dim tb As DataTable = dsHauptkasse.Tables("Bedienung100")

        Dim TempDatei As StreamWriter
        Dim ZeilenText As String

        Try
            Dim strSQL As String
            'Entscheidung über Bediennummer und und des Sätze der gedreuckt werden sollen
            Select Case BedienungsNr
                Case 1
                    Z_Drucken("Bedienung1", 1)
                    strSQL = "DELETE * FROM Bedienung1"
                    ExecNQuery(strSQL)
                    dsBed1.Clear()
                    daBed1.Fill(dsBed1, "Bedienung1")
                    Protokoll_Txt(" *** Z-Bericht Kellner 1 ***")

                Case 2
                    Z_Drucken("Bedienung2", 2)
                    strSQL = "DELETE * FROM Bedienung2" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed2.Clear()
                    daBed2.Fill(dsBed2, "Bedienung2")
                    Protokoll_Txt(" *** Z-Bericht Kellner 2 ***")

                Case 3
                    Z_Drucken("Bedienung3", 3)
                    strSQL = "DELETE * FROM Bedienung3" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed3.Clear()
                    daBed3.Fill(dsBed3, "Bedienung3")
                    Protokoll_Txt(" *** Z-Bericht Kellner 3 ***")

                Case 4
                    Z_Drucken("Bedienung4", 4)
                    strSQL = "DELETE * FROM Bedienung4" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed4.Clear()
                    daBed4.Fill(dsBed4, "Bedienung4")
                    Protokoll_Txt(" *** Z-Bericht Kellner 4 ***")

                Case 5
                    Z_Drucken("Bedienung5", 5)
                    strSQL = "DELETE * FROM Bedienung5" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed5.Clear()
                    daBed5.Fill(dsBed5, "Bedienung5")
                    Protokoll_Txt(" *** Z-Bericht Kellner 5 ***")

                Case 6
                    Z_Drucken("Bedienung6", 6)
                    strSQL = "DELETE * FROM Bedienung6" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed6.Clear()
                    daBed6.Fill(dsBed6, "Bedienung6")
                    Protokoll_Txt(" *** Z-Bericht Kellner 6 ***")

                Case 7
                    Z_Drucken("Bedienung7", 7)
                    strSQL = "DELETE * FROM Bedienung7" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed7.Clear()
                    daBed7.Fill(dsBed7, "Bedienung7")
                    Protokoll_Txt(" *** Z-Bericht Kellner 7 ***")

                Case 8
                    Z_Drucken("Bedienung8", 8)
                    strSQL = "DELETE * FROM Bedienung8" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed8.Clear()
                    daBed8.Fill(dsBed8, "Bedienung8")
                    Protokoll_Txt(" *** Z-Bericht Kellner 8 ***")
                Case 9
                    Z_Drucken("Bedienung9", 9)
                    strSQL = "DELETE * FROM Bedienung9" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed9.Clear()
                    daBed9.Fill(dsBed9, "Bedienung9")
                    Protokoll_Txt(" *** Z-Bericht Kellner 9 ***")
                Case 10
                    Z_Drucken("Bedienung10", 10)
                    strSQL = "DELETE * FROM Bedienung10" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsBed10.Clear()
                    daBed10.Fill(dsBed10, "Bedienung10")
                    Protokoll_Txt(" *** Z-Bericht Kellner 10 ***")

                Case 100
                    Z_Drucken("Bedienung100", 100)
                    strSQL = "DELETE * FROM Bedienung100" ' mit gleichem Command wie TransfHaustKasse
                    ExecNQuery(strSQL) ' kannn geschehen jetzt gesamtsumme = 0
                    dsHauptkasse.Clear()
                    daHauptkasse.Fill(dsHauptkasse, "Bedienung100")
                    ' Only the main register also resets its running total GesamteinnahmeHauptk.
                    GesamteinnahmeHauptk = 0
                    Protokoll_Txt(" *** Z-Bericht Hauptkasse ***")

            End Select

        Catch ex As Exception
            ' A failure in printing, deleting or reloading is only reported; the branch stops at
            ' the failing step, and the steps after it do not run.
            MsgBox(ex.Message)
        Finally

        End Try
    End Sub

End Class
