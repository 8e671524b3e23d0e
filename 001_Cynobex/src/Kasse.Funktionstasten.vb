Imports System.Data.OleDb

Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the entry of the amount given. The four exit paths (Eingabe10/20/50, Enter) undo
    ''' exactly this: the keypad goes back to width 320 at OldPoint and P shows "P" again.
    ''' </summary>
    Private Sub GegebenButton_Click(sender As Object, e As EventArgs) Handles GegebenButton.Click, GegebenButton2.Click
        OldPoint = GroupBox1.Location
        Wert = ""
        Festwert = False
        GegebenAktiv = True
        ' Widened so that the column of the keys 50, 20 and 10 shows.
        GroupBox1.Width = Eingabe50.Right + EingabeC.Left
        EingabeP.Text = ","
        EingabeTnr.Enabled = False
        TabControl1.Enabled = False
        Label1.Text = ""
        Label2.Text = "GEGEBEN"
        Label3.Text = Wert
    End Sub

    ''' <summary>
    ''' Toggles voucher mode, the mirror of BtRueckpfand_Click: at most one of the two is active.
    ''' </summary>
    Private Sub BtGutschein_Click(sender As Object, e As EventArgs) Handles BtGutschein.Click, btGutschein2.Click
        If GutscheinAktiv = True Then
            GutscheinAktiv = False
            BtGutschein.BackColor = Color.LightGray
            btGutschein2.BackColor = Color.LightGray
        Else
            GutscheinAktiv = True
            RückpfandAktiv = False
            BtGutschein.BackColor = Color.Yellow
            btGutschein2.BackColor = Color.Yellow
            BtRueckpfand.BackColor = Color.LightGray
            BtRueckpfand2.BackColor = Color.LightGray
        End If
    End Sub

    ''' <summary>
    ''' Switches storno mode off, or asks for its password: Enter accepts My.Settings.Stornopasswort (EnterButton_Click).
    ''' </summary>
    Private Sub BtStorno_Click(sender As Object, e As EventArgs) Handles BtStorno.Click, btStorno2.Click
        If StornoAktiv = True Then
            StornoAktiv = False
            BtStorno.BackColor = Color.LightGray
            btStorno2.BackColor = Color.LightGray
        Else
            Label2.Text = "Passwort: "
            Passwort = ""
            Passworteingabe = True
            StornoAktivieren = True
        End If
    End Sub

    ''' <summary>
    ''' The digits that follow go to Label2 until Enter takes them as the table number.
    ''' </summary>
    Private Sub EingabeTnr_Click(sender As Object, e As EventArgs) Handles EingabeTnr.Click
        Tischnrgedrueckt = True
        Label1.Text = "Tischnr:"
        Label2.Text = ""
    End Sub

    ''' <summary>
    ''' Hides the protocol view that P opened and shows the keypad again.
    ''' </summary>
    Private Sub TextBox1_Click(sender As Object, e As EventArgs) Handles TextBox1.Click
        TextBox1.Visible = False
        GroupBox1.Visible = True
        GroupBox1.BringToFront()
    End Sub

    ''' <summary>
    ''' Switches test mode (lines booked as AVTraining, receipts printed as TESTBON), only between
    ''' receipts so that one receipt is never mixed.
    ''' </summary>
    Private Sub btTestbetrieb_Click(sender As Object, e As EventArgs) Handles btTestbetrieb.Click
        If PosZeile <> 0 Then
            Label2.Text = "Bitte Vorgang erst abschließen!"
        ElseIf Testbetrieb = 0 Then
            Testbetrieb = 1
            btTestbetrieb.BackColor = Color.Yellow
            Label2.Text = "Testbetrieb aktiv"
            Protokoll_Txt(" *** Testbetrieb ein ***")
        Else
            Testbetrieb = 0
            btTestbetrieb.BackColor = Color.LightGray
            Label2.Text = "Testbetrieb inaktiv"
            Protokoll_Txt(" *** Testbetrieb aus ***")
        End If
    End Sub

    ''' <summary>
    ''' Prints the Beleg of the last sale, which Istgleichfunktion left in BelegDruck.
    ''' </summary>
    Private Sub btBeleg_Click(sender As Object, e As EventArgs) Handles btBeleg.Click, btBeleg1.Click
        dsBelegDruck.Clear()
        daBelegDruck.Fill(dsBelegDruck, "BelegDruck")
        BelegDrucken("Beleg", dsBelegDruck.Tables("BelegDruck"), strZahlart)
        btBeleg.Visible = False
        btBeleg1.Visible = False
    End Sub

    ''' <summary>
    ''' Prints the bill of the table selected in DataGridView2.
    ''' </summary>
    Private Sub TNrBeleg_Click(sender As Object, e As EventArgs) Handles TNrBeleg.Click
        If DataGridView2.CurrentRow Is Nothing Then Exit Sub
        Dim Nr As Object = DataGridView2.CurrentRow.Cells(0).Value
        Dim da As New OleDbDataAdapter("Select sum(Anzahl) as Anzahl, Artikel, Sum(Preis) as Preis from Tisch where Tischnr = ? group by Artikel", con)
        Dim ds As New DataSet
        da.SelectCommand.Parameters.AddWithValue("@Tischnr", Nr)
        da.Fill(ds, "Tisch")
        BelegDrucken("Tisch " & Nr, ds.Tables("Tisch"), "")
    End Sub

    ''' <summary>
    ''' Marks the table selected in DataGridView2 paid: its rows leave Tisch.
    ''' </summary>
    Private Sub TNrBezahlt_Click(sender As Object, e As EventArgs) Handles TNrBezahlt.Click
        If DataGridView2.CurrentRow Is Nothing Then Exit Sub
        Dim cmd As New OleDbCommand("DELETE FROM Tisch WHERE Tischnr = ?", con)
        cmd.Parameters.AddWithValue("@Tischnr", DataGridView2.CurrentRow.Cells(0).Value)
        Try
            con.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try
        Button40_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Refreshes the list of tables, as TabControl1_SelectedIndexChanged does for the tables page.
    ''' </summary>
    Private Sub Button40_Click(sender As Object, e As EventArgs) Handles Button40.Click
        Dim da As New OleDbDataAdapter("Select Tischnr From Tisch Group By Tischnr Order By 1", con)
        Dim ds As New DataSet
        da.Fill(ds, "Tischnr")
        DataGridView2.DataSource = ds
        DataGridView2.DataMember = "Tischnr"
        DataGridView2.Refresh()
        DataGridView3.Refresh()
    End Sub

    Private Sub Button41_Click(sender As Object, e As EventArgs) Handles Button41.Click
        TabControl1.SelectedIndex = 0
    End Sub

    Private Sub Button42_Click(sender As Object, e As EventArgs) Handles Button42.Click
        If MsgBox("Wollen Sie das Protokoll wirklich löschen?", MsgBoxStyle.YesNo, "ACHTUNG !!!") = vbYes Then Protokoll_loeschen()
    End Sub

    Private Sub Button43_Click(sender As Object, e As EventArgs) Handles Button43.Click
        WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Closes the till as a double-click on Label1 does, only with no open receipt.
    ''' </summary>
    Private Sub Button44_Click(sender As Object, e As EventArgs) Handles Button44.Click
        Label1_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' "&lt;&lt;" while maximised (as Form1_Load sets it), "&gt;&gt;" otherwise.
    ''' </summary>
    Private Sub Button45_Click(sender As Object, e As EventArgs) Handles Button45.Click
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
            Button45.Text = ">>"
        Else
            WindowState = FormWindowState.Maximized
            Button45.Text = "<<"
        End If
    End Sub

    Private Sub Button46_Click(sender As Object, e As EventArgs) Handles Button46.Click
        Cynobex.Tastatur.Show()
    End Sub

    ''' <summary>
    ''' Fits the key pages, the receipt grid and the keypad to the window. TabControl1_SizeChanged
    ''' then lays out the keys.
    ''' </summary>
    Private Sub Kasse_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        If WindowState = FormWindowState.Minimized Then Exit Sub
        ' The keypad sits on the status bar, the row of GridSumme/GridMwSt (36 pixels) between it
        ' and the grid; the key pages reach from the title bar down to the status bar.
        GroupBox1.Top = StatusStrip1.Top - GroupBox1.Height - 2
        DataGridView1.Height = GroupBox1.Top - 36 - DataGridView1.Top
        TabControl1.Size = New Size(DataGridView1.Left - 3 - TabControl1.Left, StatusStrip1.Top - TabControl1.Top)
        ' In Gegeben mode the way back must lead to the new place.
        If GegebenAktiv Then OldPoint = GroupBox1.Location
    End Sub

    ''' <summary>
    ''' Prints a Beleg (Anzahl, Artikel, Preis per row) on the main printer as Z_Drucken chooses
    ''' it: Drucker1 through the spooler, else the serial printer on SerialPort1.
    ''' </summary>
    Private Sub BelegDrucken(ByVal Titel As String, ByVal Zeilen As DataTable, ByVal Zahlart As String)
        Dim Kopf As New List(Of String)
        Dim Zeilentext As New List(Of String)
        Dim GesamtPreis As Double = 0
        Dim Zeile As DataRow
        Dim s As String

        If RegStatus < 10 Then
            Kopf.Add(" CYNOBEX FREEWARE ")
            Kopf.Add(" VERSION ")
        Else
            Kopf.Add(My.Settings.Unternehmen)
            Kopf.Add(My.Settings.Straße)
            Kopf.Add(My.Settings.Postleitzahl & " " & My.Settings.Ort)
            Kopf.Add("Steuer-Nr: " & My.Settings.Steuernr)
            Kopf.Add("USt-ID: " & My.Settings.USTID)
        End If
        Kopf.Add("")
        Kopf.Add(Titel)
        Zeilentext.Add("------------------------------------------")
        For Each Zeile In Zeilen.Rows
            s = Leerzeichen(Zeile("Artikel") & Format(Zeile("Preis"), "##0.00") & " " & My.Settings.Währung)
            Zeilentext.Add(Zeile("Anzahl") & " x " & Zeile("Artikel") & s & Format(Zeile("Preis"), "##0.00") & " " & My.Settings.Währung)
            GesamtPreis += Zeile("Preis")
        Next
        Zeilentext.Add("------------------------------------------")
        Zeilentext.Add("Summe: " & Format(GesamtPreis, "##0.00") & " " & My.Settings.Währung)
        If Zahlart <> "" Then Zeilentext.Add("Zahlart: " & Zahlart)
        Zeilentext.Add(TimeString & "                        " & Now.ToShortDateString())

        Try
            If My.Settings.Drucker1 = True Then
                Dim textBuffer As New EscPosPrinter()
                textBuffer.SetCodepage(EscPosPrinter.PrinterCodepage.Cp1252)
                textBuffer.SetAlignment(EscPosPrinter.Alignment.Center)
                BonImageNr = My.Settings.BonImageNr
                If BonImageNr <> 0 Then textBuffer.PrintLogo(BonImageNr)
                For Each s In Kopf
                    textBuffer.WriteLine(s)
                Next
                textBuffer.SetAlignment(EscPosPrinter.Alignment.Left)
                For Each s In Zeilentext
                    textBuffer.WriteLine(s)
                Next
                textBuffer.WriteLine()
                textBuffer.WriteLine()
                textBuffer.WriteLine()
                textBuffer.WriteLine()
                textBuffer.CutPaper(True)

                Dim bytesBuffer As Byte() = textBuffer.GetCurrentBuffer()
                Using printer = New RawPrinter(My.Settings.DruckerName1)
                    Using stream = printer.CreateDocument("Beleg")
                        stream.Write(bytesBuffer, 0, bytesBuffer.Length)
                    End Using
                End Using
            ElseIf My.Settings.DruckerSeriell = True Then
                With SerialPort1
                    .Write(Chr(27) & "M" & Chr(0))  ' Auswahl des ersten Zeichensatzes
                    .Write(Chr(27) & "a1") ' zentriert
                    BonImageNr = My.Settings.BonImageNr
                    If BonImageNr <> 0 Then .WriteLine(Chr(28) & "p" & Chr(BonImageNr) & "0")
                    For Each s In Kopf
                        .WriteLine(Umlaut(s))
                    Next
                    .Write(Chr(27) & "a0") ' linksbündig
                    For Each s In Zeilentext
                        .WriteLine(Umlaut(s))
                    Next
                    .WriteLine(Chr(27) & "d" & Chr(4))
                    .WriteLine(Chr(29) & "V1")
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler beim Senden ...")
        End Try
    End Sub

End Class
