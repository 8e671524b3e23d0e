' Database routines of the Kasse form work on the shared OleDb connection con and on form-level
' data sets and adapters. They add receipt lines to the Bon table and recompute the totals, save
' key assignments, and add or remove entries in the article, price and deposit lists. They also
' update key and registration rows, empty whole tables and cancel single receipt lines. Most
' routines open con, change the in-memory table, let an adapter with an OleDbCommandBuilder write
' it back, and close con in Finally. The PosZeile line counter, the GDSumme/GDMwSt totals and the
' TSEStartgesetzt flag are shared between INSERT_Bon_Datarow and Stornofunktion.
Option Explicit On

Imports System.Data.OleDb


Partial Public Class Kasse
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Adds one receipt line to Bon, saves it through daBon and then re-sums the whole grid for the
    ''' totals. Bonid comes from the form field BonID, and the Pos_Zeile column takes the form
    ''' counter PosZeile, not the parameter of that name.
    ''' </summary>
    Sub INSERT_Bon_Datarow(ByVal Anzahl As Integer, ByVal Artikel As String, ByVal EPreis As Single, ByVal Preis As Single, ByVal MwSt As Single,
                           ByVal BonNichtDrucken As Integer, ByVal Tischnr As Integer, ByVal USt_ID As Integer, ByVal USt_Prz As String,
                           ByVal Test_Bit As Integer, ByVal DatUhrzeit As String, ByVal Taste As Integer, ByVal BonNre As Integer,
                           ByVal Pos_Zeile As Integer, ByVal Bon_Typ As String, ByVal Bon_Name As String, ByVal GV_Typ As String, ByVal Zahlart_Typ As String, ByVal Inhaus As String, ByVal DruckerId As Integer)

        ' The builder registers itself with daBon, so daBon.Update below has generated
        ' INSERT/UPDATE/DELETE commands even though the variable is never read again.
        Dim daCmdbuilder1 As New OleDbCommandBuilder(daBon)
        ' Totals start at zero because the loop further down sums every grid row again rather than
        ' adding only the new line.
        GDSumme = 0
        GDMwSt = 0


        Try

            ' PosZeile is zero only before the first line of a receipt, so BonStart keeps the UTC
            ' start time of that first line, formatted with a literal T between date and time.
            If PosZeile = 0 Then
                BonStart = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss")
            End If


            Dim bonrechnungTSEerror As String

            If My.Settings.TSEaktiv = True Then

                ' Exit Sub leaves before any row is added, but it still passes through the outer
                ' Finally, which calls Close on a connection that was never opened (a no-op for
                ' OleDbConnection).
                If TSEnichtgefunden = True Then
                    MsgBox("Die TSE ist aktiviert, wird aber nicht gefunden! Bitte kontrollieren sie ob sie richtig im USB Adapter sitzt und starten sie das Programm nochmal! Sollte der Fehler wieder auftreten, können sie die TSE in den Einstellungen deaktivieren! Kontaktieren sie dann den Hersteller, da sie ohne TSE gegen das Gesetz verstossen! ", MsgBoxStyle.OkOnly, "ACHTUNG keine TSE gefunden!")
                    Exit Sub
                End If

                'REM UPDATE ZEIT
                If Not TSEStartgesetzt Then

                    ' The Z_KASSE_ID setting is passed as the first argument of StartTransaction
                    ' and is also written to the log text.
                    Dim processingVersion As String = My.Settings.Z_KASSE_ID


                    se1.UpdateTimeIfRequired(timeAdminPin, False)

                    ' A time-update error is only recorded in bonrechnungTSEerror; the code still
                    ' goes on to start the transaction.
                    If se1.SeError Then
                        bonrechnungTSEerror = "TSE-Fehler Timeupdate: " + se1.ReturnCode.ToString()
                    End If

                    TSE_Txt("StartTransaction " + processingVersion)

                    ' Called with an empty byte array and an empty string; the returned result
                    ' supplies the log time, serial number, counter, signature and transaction
                    ' number used below.
                    startTransactionResult = se1.StartTransaction(processingVersion, New Byte() {}, "", Nothing)

                    ' On failure TSEStartgesetzt stays False, so the next call tries to start
                    ' again; the receipt line is still inserted after this block.
                    If se1.SeError Then
                        TSE_Txt("StartTransactionError: " + se1.ReturnCode.ToString())
                        bonrechnungTSEerror = "TSE-Fehler: " + se1.ReturnCode.ToString()

                        MsgBox("Keine Verbindung zur TSE! Bitte kontrollieren sie ob die TSE richtig steckt und starten Sie CynoBex neu! ", MsgBoxStyle.OkOnly, "TSE-Error: " + se1.ReturnCode.ToString())
                    Else


                        ' Setting the flag makes later lines of the same receipt skip the start
                        ' block until something else clears it.
                        TSEStartgesetzt = True
                        TSE_Txt("LogTime: " + TSE.UnixtimeToGeneralizedTimeString(startTransactionResult.logTime))
                        TSE_Txt("SerialNumber: " + TSE.BytesToHex(startTransactionResult.serialNumber, True, "").ToString())
                        TSE_Txt("SignatureCounter: " + startTransactionResult.signatureCounter.ToString())
                        TSE_Txt("SignatureValue: " + Convert.ToBase64String(startTransactionResult.signatureValue))
                        TSE_Txt("TransactionNumber: " & startTransactionResult.transactionNumber)


                        ' The start values are converted with the same helpers as the log lines
                        ' above and kept in form fields for other code of the form.
                        TSEStartTransaction = TSE.UnixtimeToGeneralizedTimeString(startTransactionResult.logTime)
                        TSESeriennummer = TSE.BytesToHex(startTransactionResult.serialNumber, True, "").ToString()
                        TSEStartSignatureCounter = startTransactionResult.signatureCounter
                        TSEStartSignatureValue = Convert.ToBase64String(startTransactionResult.signatureValue)
                        TSEStartTransaktionsnummer = startTransactionResult.transactionNumber
                    End If
                End If
            End If


            Try
                ' The counter is raised before the row is built, so the first line of a receipt
                ' gets Pos_Zeile 1, the second 2, and so on.
                PosZeile += 1
                Me.DataGridView1.Refresh()

                ' The connection is opened here, so daBon.Update finds it already open and leaves
                ' it open; the outer Finally closes it.
                con.Open()

                Dim drDataRow As DataRow
                drDataRow = dsBon.Tables("Bon").NewRow()
                drDataRow("Anzahl") = Anzahl
                drDataRow("Artikel") = Artikel
                drDataRow("EPreis") = EPreis
                drDataRow("Preis") = Preis
                drDataRow("Tastennr") = Taste
                drDataRow("Bonid") = BonID
                drDataRow("MwSt") = MwSt
                drDataRow("BonNichtdrucken") = BonNichtDrucken
                drDataRow("Tischnr") = Tischnr
                drDataRow("USt_ID") = USt_ID
                drDataRow("USt_Proz") = USt_Prz
                drDataRow("Test_Bit") = Test_Bit
                drDataRow("DatUhrzeit") = DatUhrzeit
                drDataRow("Bon_Nr") = BonNre
                drDataRow("Pos_Zeile") = PosZeile
                drDataRow("Bon_Typ") = Bon_Typ
                drDataRow("Bon_Name") = Bon_Name
                drDataRow("GV_Typ") = GV_Typ
                drDataRow("Zahlart_Typ") = Zahlart_Typ
                drDataRow("Inhaus") = Inhaus
                drDataRow("DruckerId") = DruckerId
                'Datensatz anfügen
                dsBon.Tables("Bon").Rows.Add(drDataRow)
                ' Only the newly added row is in the Added state, so Update sends a single INSERT
                ' for it.
                daBon.Update(dsBon, "Bon")
                Me.DataGridView1.Refresh()
                Me.DataGridView1.ClearSelection()

                Dim i As Integer

                ' Sums MwSt and Preis over all grid rows. For example, lines priced 2.50 and 1.20
                ' give GDSumme 3.7, and the format "##0.00" shows it as "3.70"; 0.5 would show as
                ' "0.50".
                For i = 0 To Me.DataGridView1.RowCount - 1
                    GDMwSt = GDMwSt + CType(DataGridView1.Rows(i).Cells("MwSt").Value, Single)
                    GDSumme = GDSumme + CType(DataGridView1.Rows(i).Cells("Preis").Value, Double)
                Next
                GridMwSt.Text = "USt: " + Format(GDMwSt, "##0.00")
                GridSumme.Text = "Summe: " + Format(GDSumme, "##0.00")

                If My.Settings.VirtualKundenDisplay = True Then
                    'Kundendisplay und Bestellanzeige
                    Kundendisplay.Label6.Text = "Summe: " + Format(GDSumme, "##0.00")
                End If

            Catch ex As OleDbException
                ' Only OleDbException is caught here; other exceptions pass through the outer
                ' Finally, which still closes con.
                MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Finally
            con.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Copies the TastenDesign fields into every Tastenbelegung row whose Taste equals intTaste and
    ''' saves. TastenTextAktualisieren and ButtonsAktivieren run only if the save does not throw.
    ''' </summary>
    Sub UPDATE_Tasten_Datarow(ByVal intTaste As Integer)

        Dim daCmdbuilder1 As New OleDbCommandBuilder(daTasten)

        Try
            Dim intAktiv As Integer
            Dim drDataRow As DataRow
            Dim zaehler As Integer
            Dim dtTemp As DataTable
            con.Open()

            dtTemp = dsTasten.Tables("Tastenbelegung")

            ' A key counts as active (1) only when both article and price text are non-empty;
            ' otherwise Aktiv is stored as 0.
            If TastenDesign.CBArtikel.Text = "" Or TastenDesign.CBPreis.Text = "" Then intAktiv = 0 Else intAktiv = 1


            For Each drDataRow In dtTemp.Rows
                If drDataRow("Taste") = intTaste Then
                    drDataRow("Artikel") = TastenDesign.CBArtikel.Text
                    drDataRow("Preis") = TastenDesign.CBPreis.Text
                    drDataRow("Farbe") = TastenDesign.TextBox1.Text
                    drDataRow("MwSt") = TastenDesign.CBUSt.Text
                    drDataRow("Aktiv") = intAktiv
                    drDataRow("BonNichtDrucken") = TastenDesign.CheckBoxND.Checked
                    drDataRow("UStID") = TastenDesign.UStID.Text
                    drDataRow("Artikelart") = 0
                    drDataRow("Pfand") = TastenDesign.CBPfand.Text
                    ' The combo index is zero-based, so the first printer entry is stored as 1 and
                    ' no selection (-1) is stored as 0.
                    drDataRow("DruckerID") = TastenDesign.CBDrucker.SelectedIndex + 1
                    zaehler += 1
                End If
            Next

            daTasten.Update(dsTasten, "Tastenbelegung")
            TastenTextAktualisieren()
            ButtonsAktivieren()
        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try 'Ende Try
    End Sub

    ''' <summary>
    ''' Appends a row with only the Artikel column set; the other columns keep their defaults when
    ''' daArtikel inserts it.
    ''' </summary>
    Sub Add_Tasten_Artikel(ByVal Artikel_X As String)

        Dim daCmdbuilder1 As New OleDbCommandBuilder(daArtikel)
        Dim dtTemp As DataTable


        dtTemp = dsArtikel.Tables("Artikel")


        Try
            con.Open()
            Dim drDataRow As DataRow
            drDataRow = dsArtikel.Tables("Artikel").NewRow()
            drDataRow("Artikel") = Artikel_X

            'Datensatz anfügen
            dsArtikel.Tables("Artikel").Rows.Add(drDataRow)

            daArtikel.Update(dsArtikel, "Artikel")

        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Add_Tasten_Artikel, but for the dsPreis table "Preis" saved through daPreis.
    ''' </summary>
    Sub Add_Tasten_Preis(ByVal Preis_X As String)

        Dim daCmdbuilder1 As New OleDbCommandBuilder(daPreis)
        Dim dtTemp As DataTable


        dtTemp = dsArtikel.Tables("Preis")


        Try
            con.Open()
            Dim drDataRow As DataRow
            drDataRow = dsPreis.Tables("Preis").NewRow()
            drDataRow("Preis") = Preis_X

            'Datensatz anfügen
            dsPreis.Tables("Preis").Rows.Add(drDataRow)

            daPreis.Update(dsPreis, "Preis")

        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the deposit list: one new Pfand row, saved through daPfand.
    ''' </summary>
    Sub Add_Tasten_Pfand(ByVal Pfand_X As String)

        Dim daCmdbuilder1 As New OleDbCommandBuilder(daPfand)
        Dim dtTemp As DataTable


        dtTemp = dsPfand.Tables("Pfand")


        Try
            con.Open()
            Dim drDataRow As DataRow
            drDataRow = dsPfand.Tables("Pfand").NewRow()
            drDataRow("Pfand") = Pfand_X

            'Datensatz anfügen
            dsPfand.Tables("Pfand").Rows.Add(drDataRow)
            daPfand.Update(dsPfand, "Pfand")

        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the code, colour and operator name from the Einstellung form into the Schluessel row
    ''' whose Nr matches, then reloads the table.
    ''' </summary>
    Sub UPDATE_Schluessel(ByVal intIndex As Integer)

        Dim daCmdbuilder1 As New OleDbCommandBuilder(daSchluessel)

        If intIndex = 23 Then intIndex = 100 'wegen Hauptkasse, Haupt ID = 100 sonst -1
        Try
            Dim drDataRow As DataRow
            Dim zaehler As Integer
            Dim dtTemp As DataTable
            con.Open()

            dtTemp = dsSchluessel.Tables("Schluessel")

            For Each drDataRow In dtTemp.Rows
                If drDataRow("Nr") = intIndex Then
                    drDataRow("Code") = Einstellung.AktSchluessel.Text
                    drDataRow("Farbe") = Einstellung.Farbe.Text
                    drDataRow("BedName") = Einstellung.BedName.Text
                    zaehler += 1
                End If
            Next
            daSchluessel.Update(dsSchluessel, "Schluessel")
            ' Clearing and refilling after Update makes the in-memory table match what the
            ' database now holds.
            dsSchluessel.Clear()
            daSchluessel.Fill(dsSchluessel, "Schluessel")

        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()


        End Try 'Ende Try
    End Sub

    ''' <summary>
    ''' Only the row with ID 1 is changed. If no such row exists, Update has nothing to send and the
    ''' reload simply brings back the current contents.
    ''' </summary>
    Sub UPDATE_Regi(ByVal Emailadresse As String, ByVal Code As String, ByVal Status As Integer)

        Dim daCmdbuilder1 As New OleDbCommandBuilder(daRegi)


        Try

            Dim drDataRow As DataRow
            Dim zaehler As Integer
            Dim dtTemp As DataTable

            con.Open()

            dtTemp = dsRegi.Tables("Registrierung")

            For Each drDataRow In dtTemp.Rows
                If drDataRow("ID") = 1 Then

                    drDataRow("Status") = Status
                    drDataRow("Emailadresse") = Emailadresse
                    drDataRow("Code") = Code

                End If
            Next
            daRegi.Update(dsRegi, "Registrierung")
            dsRegi.Clear()
            daRegi.Fill(dsRegi, "Registrierung")

        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()


        End Try 'Ende Try
    End Sub

    ''' <summary>
    ''' Copies the fields of the Tastenbelegung row for intTaste into the ByRef outputs and returns
    ''' Ergebnis1. If several rows match, the last one wins; if none match, the outputs keep the
    ''' caller's values. A DBNull in a read column raises InvalidCastException, which the
    ''' OleDbException handler does not catch.
    ''' </summary>
    Function Read_Datarow(ByVal intTaste As Integer, ByRef Ergebnis1 As String, ByRef Ergebnis2 As String, ByRef Ergebnis3 As String,
                          ByRef Ergebnis4 As String, ByRef Ergebnis5 As Boolean, ByRef Ergebnis6 As String, ByRef Ergebnis7 As String,
                          ByRef Ergebnis8 As String) As Object
        Try
            Dim zaehler As Integer
            Dim drDataRow As DataRow
            Dim dtTemp As DataTable
            con.Open()

            dtTemp = dsTasten.Tables("Tastenbelegung")
            For Each drDataRow In dtTemp.Rows
                'Zuweisungen je nach Tastennummer
                If drDataRow("Taste") = intTaste Then
                    Ergebnis1 = drDataRow("Artikel")
                    Ergebnis2 = drDataRow("Preis")
                    Ergebnis3 = drDataRow("Farbe")
                    Ergebnis4 = drDataRow("MwSt")
                    Ergebnis5 = drDataRow("BonNichtDrucken")
                    Ergebnis6 = drDataRow("Artikelart")
                    Ergebnis7 = drDataRow("Pfand")
                    Ergebnis8 = drDataRow("DruckerId")
                    zaehler += 1
                End If
            Next
        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try 'Ende Try

        Return Ergebnis1

    End Function

    Sub DELETE_Artikel(ByVal Artikel_Y As String)
        Dim cmd As New OleDbCommand

        ' OleDb binds ? placeholders by position, so the parameter name "@Artikel" has no effect;
        ' every row with exactly this text is deleted.
        cmd = New OleDbCommand("DELETE FROM Artikel WHERE Artikel = ?", con)
        cmd.Parameters.AddWithValue("@Artikel", Artikel_Y)


        Try
            con.Open()
            ' The data set is emptied before the delete and refilled after it. If ExecuteNonQuery
            ' throws, the refill is skipped and dsArtikel stays empty until it is filled again.
            dsArtikel.Clear()
            cmd.ExecuteNonQuery()
            daArtikel.Fill(dsArtikel, "Artikel")


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try

    End Sub

    Sub DELETE_Preis(ByVal Preis_Y As String)
        Dim cmd As New OleDbCommand

        ' The DELETE runs against the database table Preise, while the refill loads into the data
        ' set table named "Preis".
        cmd = New OleDbCommand("DELETE FROM Preise WHERE Preis = ?", con)
        cmd.Parameters.AddWithValue("@Preis", Preis_Y)


        Try
            con.Open()
            dsPreis.Clear()
            cmd.ExecuteNonQuery()
            daPreis.Fill(dsPreis, "Preis")

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try

    End Sub

    Sub DELETE_Pfand(ByVal Pfand_Y As String)
        Dim cmd As New OleDbCommand

        cmd = New OleDbCommand("DELETE FROM Pfand WHERE Pfand = ?", con)
        cmd.Parameters.AddWithValue("@Pfand", Pfand_Y)


        Try
            con.Open()
            dsPfand.Clear()
            cmd.ExecuteNonQuery()
            daPfand.Fill(dsPfand, "Pfand")

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try

    End Sub

    Private Sub DELETE_Bontabelle()
        Dim cmd As New OleDbCommand

        ' Removes every receipt line; the refill then leaves dsBon and the bound grid empty.
        cmd = New OleDbCommand("DELETE * FROM Bon", con)

        Try
            con.Open()
            dsBon.Clear()
            cmd.ExecuteNonQuery()
            daBon.Fill(dsBon, "Bon")
            Me.DataGridView1.Refresh()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try
    End Sub

    Private Sub DELETE_BelegDrucktabelle()
        Dim cmd As New OleDbCommand
        cmd = New OleDbCommand("DELETE * FROM BelegDruck", con)
        Try
            con.Open()
            dsBelegDruck.Clear()
            cmd.ExecuteNonQuery()
            daBelegDruck.Fill(dsBelegDruck, "BelegDruck")

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            con.Close()
        End Try
    End Sub

    Private Sub DELETE_Hauptkasse()
        Dim cmd As New OleDbCommand
        ' Unlike the Bon and BelegDruck variants, this one and DELETE_Gesamt do not refill, so the
        ' data set stays empty until it is filled elsewhere.
        cmd = New OleDbCommand("DELETE * FROM Bedienung100", con)
        Try
            con.Open()
            dsHauptkasse.Clear()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            con.Close()
        End Try
    End Sub

    Private Sub DELETE_Gesamt()
        Dim cmd As New OleDbCommand
        cmd = New OleDbCommand("DELETE * FROM Gesamt", con)
        Try
            con.Open()
            dsGesamt.Clear()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Both cancel buttons share Stornofunktion.
    ''' </summary>
    Private Sub Storno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Storno.Click
        Stornofunktion()

    End Sub

    Private Sub Storno2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Storno2.Click
        Stornofunktion()
    End Sub


    ''' <summary>
    ''' Deletes one receipt line, renumbers Pos_Zeile from 1, and recomputes totals and button
    ''' states.
    ''' </summary>
    Private Sub Stornofunktion()
        Dim x As Integer
        Dim temp_rs As DataRow
        Dim BonSqlDelete As String
        x = 1

        Dim dtTemp As DataTable
        dtTemp = dsBon.Tables("Bon")

        Try

            ' With no selected grid row, the line with the highest Autowert is removed. Otherwise
            ' the line is removed by the Pos_Zeile of the current row, which is unique once lines
            ' have been renumbered.
            If DataGridView1.SelectedRows.Count = 0 Then
                BonSqlDelete = "DELETE * from Bon WHERE Autowert = (SELECT max(Autowert) FROM Bon )"
            Else

                BonSqlDelete = "DELETE * from Bon WHERE Pos_Zeile = " + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells("Pos_Zeile").Value.ToString
            End If

            ' ExecNQuery opens and closes con itself, so con has to be closed at this point; it is
            ' opened again on the next line for the reload and renumbering.
            ExecNQuery(BonSqlDelete)

            con.Open()

            'Tabelle leeren und neu laden
            dsBon.Clear()
            daBon.Fill(dsBon, "Bon")

            'Nacheinander die Pos_Zeile erhöhen
            For Each temp_rs In dtTemp.Rows
                temp_rs("Pos_Zeile") = x
                x = x + 1
            Next

            'Tabelle speichern
            daBon.Update(dsBon.Tables("Bon"))

            'Tabelle leeren, neu öffnen sicherstellen das auch alle Änderungen vorgenommen wurden
            dsBon.Clear()
            daBon.Fill(dsBon, "Bon")

            ' Closed here, and in Finally when an error comes first.
            con.Close()

            x = 0
            GDSumme = 0
            GDMwSt = 0

            ' Totals are rebuilt from the remaining grid rows, as in INSERT_Bon_Datarow.
            For x = 0 To Me.DataGridView1.RowCount - 1
                GDMwSt = GDMwSt + CType(DataGridView1.Rows(x).Cells("MwSt").Value, Single)
                GDSumme = GDSumme + CType(DataGridView1.Rows(x).Cells("Preis").Value, Double)

            Next
            GridMwSt.Text = "USt: " + Format(GDMwSt, "##0.00")
            GridSumme.Text = "Summe: " + Format(GDSumme, "##0.00")

            If My.Settings.VirtualKundenDisplay = True Then
                'Kundendisplay und Bestellanzeige
                Kundendisplay.Label1.Text = ""
                Kundendisplay.Label2.Text = ""
                Kundendisplay.Label3.Text = ""
                Kundendisplay.Label6.Text = "Summe: " + Format(GDSumme, "##0.00")
            End If

            ' With no lines left there is nothing to cancel or pay, so the cancel, cash
            ' (Istgleich) and non-cash (btUnbar) buttons are disabled and greyed.
            If DataGridView1.RowCount < 1 Then
                Storno.Enabled = False
                Storno.BackColor = Color.LightGray
                Storno2.Enabled = False
                Storno2.BackColor = Color.LightGray

                Istgleich.Enabled = False
                Istgleich.BackColor = Color.LightGray
                Istgleich2.Enabled = False
                Istgleich2.BackColor = Color.LightGray

                btUnbar.Enabled = False
                btUnbar.BackColor = Color.LightGray
                btUnbar1.Enabled = False
                btUnbar1.BackColor = Color.LightGray
            End If


            ' Keeps PosZeile equal to the line count so the next insert continues the sequence.
            ' For example, three lines with one cancelled leave PosZeile 2, and the next line gets
            ' 3; the check keeps it from going below zero.
            If PosZeile > 0 Then PosZeile -= 1

        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs after an error as well, so the grid is refreshed and its selection cleared
            ' either way.
            con.Close()
            Me.DataGridView1.Refresh()
            Me.DataGridView1.ClearSelection()
        End Try

    End Sub


    ''' <summary>
    ''' Executes the text as given, without parameters. Every exception is shown in a message box
    ''' and swallowed, so callers such as Stornofunktion carry on after a failed statement.
    ''' </summary>
    Private Sub ExecNQuery(ByVal cmdText As String)
        Dim cmd As New OleDbCommand(cmdText, con)
        Try
            con.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            con.Close()
        End Try
        con.Close()
    End Sub


    ''' <summary>
    ''' Both cash buttons pass "Bar" to Istgleichfunktion.
    ''' </summary>
    Private Sub Istgleich_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Istgleich.Click 'Bar
        Dim DruckBar As String = "Bar"
        Istgleichfunktion(DruckBar)

    End Sub

    Private Sub Istgleich2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Istgleich2.Click 'Bar
        Dim DruckBar As String = "Bar"
        Istgleichfunktion(DruckBar)

    End Sub


    ''' <summary>
    ''' Both non-cash buttons pass "Unbar" to the same function.
    ''' </summary>
    Private Sub btUnbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUnbar.Click 'Unbar
        Dim DruckUnBar As String = "Unbar"

        Istgleichfunktion(DruckUnBar)
    End Sub

    Private Sub btUnbar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUnbar1.Click 'Unbar
        Dim DruckUnBar As String = "Unbar"

        Istgleichfunktion(DruckUnBar)

    End Sub

End Class
