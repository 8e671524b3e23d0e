' Prints customer receipts to a serial ESC/POS printer and handles form closing and the on-screen
' keypad. SeriellDrucken builds each receipt from the in-memory Bon table, or from a grouped query
' on the database Bon table, and writes it to SerialPort1. It mirrors each position into the
' Protokoll_Txt log. Closing the form finishes any started TSE transaction as a cancelled receipt,
' closes the serial ports, saves counters and totals to My.Settings, then closes the TSE. The
' article buttons forward a key index to TastenEingabe. The digit buttons route input by the
' Passworteingabe, GegebenAktiv and Tischnrgedrueckt flags to the password, the tendered amount,
' the table number or the quantity.
Imports System.Threading
Imports System.Drawing.Printing.PrinterSettings
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Text
Imports System.ComponentModel
Imports Cynobex.TSE
Imports System.Data.OleDb

Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the current order with one of two layouts chosen by My.Settings.Dr1Einzelbon:
    ''' separate bons per row (or per unit) from Tbl_Bon, or one summary bon from the grouped query.
    ''' Both layouts share the header, test-mode and footer steps but repeat them in each branch, so
    ''' a layout change usually has to be made twice. GDSumme, BonID, Tischnr and BedienungsNr must
    ''' be set by the caller before printing.
    ''' </summary>
    Private Sub SeriellDrucken()
        Dim NumSpazz As String
        Dim Datarow1 As DataRow
        ' Rows of the in-memory bon drive the single-bon layout; the summary layout reads the
        ' database table through the query below instead.
        Dim Tbl_Bon As DataTable = dsBon.Tables("Bon")
        Dim i As Integer
        Dim e As Integer
        Dim Schluessel As Array

        ' Groups the database Bon table by article, so three rows of the same article with Anzahl
        ' 1 and Preis 2.50 each become one row with Anzahl 3 and Preis 7.50.
        Dim SqlString1 As String = "Select sum(Anzahl) as Anzahl, Artikel, Sum(Preis)as Preis from Bon group by Artikel "
        Dim daSQL1 As New OleDbDataAdapter(SqlString1, con)
        Dim dsSQL1 As New DataSet
        Dim commandsql1 As New OleDbCommand(SqlString1, con)
        Dim Rowsql1 As DataRow
        ' The connection is opened only for the fill and closed in Finally, so a failing query
        ' still releases it; the exception itself is not caught here and ends the method before
        ' anything is printed.
        con.Open()
        Try
            dsSQL1.Clear()
            daSQL1.Fill(dsSQL1)
        Finally
            con.Close()
        End Try
        ' OleDbDataAdapter.Fill names its first result table "Table" when no table name is given,
        ' which is why the grouped rows are read under that name.
        Dim tblSQL1 As DataTable = dsSQL1.Tables("Table")


        ' Every Write and WriteLine inside this block goes to SerialPort1, and any exception from
        ' them is caught at the end and shown in a message box.
        With SerialPort1
            Try
                'Schlüsseldaten Bediener
                Schluessel = Schluesseldaten(BedienungsNr)

                ' Sends the ESC p sequence, the ESC/POS pulse command, only when RegStatus is
                ' above 9, before any receipt text.
                If RegStatus > 9 Then
                    .Write(Chr(27) & "p" & 0 & 15)
                End If
                ' The separator and total are logged once per call, before the positions,
                ' whichever layout is used.
                Protokoll_Txt("-----------------------------------------------------")
                Protokoll_Txt("Summe: " & Format(GDSumme, "##0.00"))
                'einzelne Artikel drucken

                'wenn kein Einzelbon 1 Datensatz z.B. 4 * Artikel 1, sonst für jeden Artikel ein Einzelbon
                i = 1

                ' In single-bon mode each Tbl_Bon row prints as its own cut receipt; i is the
                ' number of copies per row and stays 1 unless Dr1Einartikelbon is set.
                If My.Settings.Dr1Einzelbon Then
                    For Each Datarow1 In Tbl_Bon.Rows
                        If My.Settings.Dr1Einartikelbon Then
                            ' With Dr1Einartikelbon a row with Anzahl 3 gives three receipts, each
                            ' showing "1x" and the unit price EPreis, instead of one receipt
                            ' showing "3x".
                            i = Datarow1("Anzahl")
                            ' Rows flagged BonNichtDrucken run the inner loop once, so they are
                            ' logged once and never printed.
                            If Datarow1("BonNichtDrucken") = 1 Then
                                i = 1
                            End If
                        End If

                        ' Every pass prints a complete receipt with header, position, footer and
                        ' cut; with i = 3 the customer gets three separate slips.
                        For e = 1 To i


                            ' Suppressed rows write only two log lines; the printer receives
                            ' nothing for them.
                            If Datarow1("BonNichtDrucken") = 1 Then
                                Protokoll_Txt("ID " & Datarow1("Bonid") & " " & Datarow1("Anzahl") & "x " & Datarow1("Artikel") & " " & Format(Datarow1("Preis"), "##0.00") & " €")
                                Protokoll_Txt("Kein Bondruck gewählt")
                            Else
                                ' A stored logo number of 0 skips the FS p image command; any
                                ' other value is sent as a single character selecting the stored
                                ' image.
                                BonImageNr = My.Settings.BonImageNr
                                If BonImageNr <> 0 Then
                                    .WriteLine(Chr(28) & "p" & Chr(BonImageNr) & "0")
                                End If
                                .Write(Chr(27) & "E" & Chr(1)) 'Fettdruck an

                                .Write(Chr(27) & "M" & Chr(0)) 'Schriftart nicht komprimieren
                                .Write(Chr(27) & "a1") 'Schrift zentriert
                                ' Below 9 the freeware header replaces the configured Bonkopf
                                ' lines; the summary layout below uses 10 as its threshold, so
                                ' RegStatus 9 gets different headers in the two layouts.
                                If RegStatus < 9 Then
                                    .WriteLine(" CYNOBEX FREEWARE ")
                                    .WriteLine(" VERSION ")
                                Else
                                    If My.Settings.Bonkopf1aktiv Then .WriteLine(Umlaut(My.Settings.Bonkopf1))
                                    If My.Settings.Bonkopf2aktiv Then .WriteLine(Umlaut(My.Settings.Bonkopf2))
                                    If My.Settings.Bonkopf3aktiv Then .WriteLine(Umlaut(My.Settings.Bonkopf3))
                                    If My.Settings.Bonkopf4aktiv Then
                                        .WriteLine(Umlaut(My.Settings.Bonkopf4))
                                        .WriteLine(" ")
                                    End If
                                End If
                                ' In test mode a double-height, double-width TESTBON banner is
                                ' printed, then the size is reset to normal so the following lines
                                ' are not enlarged.
                                If Testbetrieb = 1 Then
                                    .Write(Chr(29) & "!" & Chr(34)) 'Extra groß doppelt Höhe und breite
                                    .WriteLine("TESTBON")
                                    .Write(Chr(29) & "!" & Chr(0)) 'Einfach
                                    .WriteLine(" ")
                                End If


                                If My.Settings.BonKopf5aktiv Then
                                    .Write(Chr(29) & "!" & Chr(16)) 'groß breite doppelt
                                    .WriteLine(My.Settings.BonKopf5)
                                End If
                                .Write(Chr(29) & "!" & Chr(0)) 'in normal umschalten

                                .WriteLine("------------------------------------------")
                                .Write(Chr(29) & "!" & Chr(16)) 'Zeile doppelt breit: Zeile in groß

                                ' The log entry carries Bonid, Bon_Nr and Pos_Zeile so each
                                ' printed slip can be matched to its row; in Einartikelbon mode
                                ' one entry is written per copy.
                                If My.Settings.Dr1Einartikelbon Then
                                    .WriteLine("1x " & Umlaut(Datarow1("Artikel")))
                                    .WriteLine(Format(Datarow1("EPreis"), "##0.00") & " " & My.Settings.Währung)
                                    Protokoll_Txt("ID " & Datarow1("Bonid").ToString & "/" & Datarow1("Bon_Nr").ToString & "- Pos" & Datarow1("Pos_Zeile").ToString & "  1 x " & Datarow1("Artikel").ToString & " " & Format(Datarow1("EPreis"), "##0.00") & " €")
                                    Protokoll_Txt("Einartikelbon")
                                Else
                                    .WriteLine(Datarow1("Anzahl") & "x " & Umlaut(Datarow1("Artikel")))
                                    .WriteLine(Format(Datarow1("Preis"), "##0.00") & " " & My.Settings.Währung)
                                    Protokoll_Txt("ID " & Datarow1("Bonid").ToString & "/" & Datarow1("Bon_Nr").ToString & "- Pos" & Datarow1("Pos_Zeile").ToString & "  " & Datarow1("Anzahl").ToString & "x " & Datarow1("Artikel").ToString & " " & Format(Datarow1("Preis"), "##0.00") & " €")
                                End If


                                ' ESC a 0 switches to left alignment for the separator that
                                ' follows.
                                .Write(Chr(27) & "a0")
                                .Write(Chr(29) & "!" & Chr(0)) 'wieder einfach
                                .Write(Chr(27) & "E" & Chr(0)) 'Fettdruck aus

                                .WriteLine("------------------------------------------")
                                .Write(Chr(27) & "a" & Chr(1))
                                ' The footer ID joins Bonid, Bon_Nr and Pos_Zeile, so every single
                                ' bon of one order carries a distinct position suffix.
                                If My.Settings.BonFussIDTime Then
                                    .WriteLine("BonId " & Datarow1("Bonid").ToString & "/" & Datarow1("Bon_Nr").ToString & "-" & Datarow1("Pos_Zeile").ToString & "  " & TimeString & " " & Now.ToShortDateString)
                                End If
                                ' BedienungsNr 100 prints the fixed label Hauptkasse; any other
                                ' operator prints element 1 of the array from Schluesseldaten,
                                ' which must then have at least two elements.
                                If My.Settings.BonFussKellner Then
                                    'Bediener
                                    If BedienungsNr = 100 Then
                                        .WriteLine("Mitarbeiter: Hauptkasse" & "   Tischnr: " & Tischnr)
                                    Else
                                        .WriteLine("Mitarbeiter: " & Umlaut(Schluessel(1).ToString) & "   Tischnr: " & Tischnr)
                                    End If
                                End If
                                If My.Settings.Bonfuss1aktiv Then
                                    .WriteLine(" ")
                                    .WriteLine(Umlaut(My.Settings.Bonfuss1))
                                End If
                                If My.Settings.Bonfuss2aktiv Then

                                    .WriteLine(Umlaut(My.Settings.Bonfuss2))
                                End If
                                ' ESC d 3 feeds three lines so the last text clears the cutter,
                                ' then GS V 1 cuts the paper; this pair ends each receipt.
                                .WriteLine(Chr(27) & "d" & Chr(3))
                                .WriteLine(Chr(29) & "V1")


                            End If

                        Next


                    Next
                    ' The test-mode marker is logged once after all single bons, not once per bon.
                    If Testbetrieb = 1 Then
                        Protokoll_Txt("Testbetrieb:")
                    End If

                End If


                ' The summary layout prints one receipt for the whole order from the grouped
                ' query, with one line per article and the total GDSumme.
                If My.Settings.Dr1Einzelbon = False Then

                    BonImageNr = My.Settings.BonImageNr
                    If BonImageNr <> 0 Then
                        .WriteLine(Chr(28) & "p" & Chr(BonImageNr) & "0")
                    End If

                    .Write(Chr(27) & "M" & Chr(0))
                    .Write(Chr(27) & "a1")

                    ' Unlike the single-bon layout, the freeware header here appends a line feed
                    ' after VERSION and uses 10 as the threshold.
                    If RegStatus < 10 Then
                        .WriteLine(" CYNOBEX FREEWARE ")
                        .WriteLine(" VERSION " & Chr(10))
                    Else
                        If My.Settings.Bonkopf1aktiv Then .WriteLine(Umlaut(My.Settings.Bonkopf1))
                        If My.Settings.Bonkopf2aktiv Then .WriteLine(Umlaut(My.Settings.Bonkopf2))
                        If My.Settings.Bonkopf3aktiv Then .WriteLine(Umlaut(My.Settings.Bonkopf3))
                        If My.Settings.Bonkopf4aktiv Then
                            .WriteLine(Umlaut(My.Settings.Bonkopf4))
                            .WriteLine("")
                        End If

                    End If
                    If Testbetrieb = 1 Then
                        .Write(Chr(29) & "!" & Chr(34)) 'Extra groß doppelt Höhe und breite
                        .WriteLine("TESTBON")
                        .Write(Chr(29) & "!" & Chr(0)) 'Einfach

                    End If
                    If My.Settings.BonKopf5aktiv Then
                        .Write(Chr(29) & "!" & Chr(16)) 'groß breite doppelt
                        .WriteLine(My.Settings.BonKopf5)
                        .Write(Chr(29) & "!" & Chr(0)) 'in normal umschalten
                    End If
                    .Write(Chr(27) & "a0")

                    .WriteLine("------------------------------------------")
                    If My.Settings.BonFussKellner Then
                        .WriteLine("Tischnr: " & Tischnr)
                    End If
                    ' ESC a 2 right-aligns the article lines; the padding from Leerzeichen is
                    ' placed between name and price so the prices line up.
                    .Write(Chr(27) & "a2")
                    ' Each grouped row prints as count, article, padding and summed price; for
                    ' Anzahl 3 and Preis 7.5 the line is "3 x", the name, the padding, then "7.50"
                    ' and the currency.
                    For Each Rowsql1 In tblSQL1.Rows
                        ' The padding is computed from the unconverted article name plus the
                        ' formatted price and currency, while the printed name goes through
                        ' Umlaut.
                        NumSpazz = Leerzeichen(Rowsql1("Artikel") & Format(Rowsql1("Preis"), "##0.00") & " " & My.Settings.Währung)
                        .WriteLine(Rowsql1("Anzahl") & " x " & Umlaut(Rowsql1("Artikel")) & NumSpazz & Format(Rowsql1("Preis"), "##0.00") & " " & My.Settings.Währung)

                        If My.Settings.Dr1Einzelbon = False Then
                            Protokoll_Txt("ID " & BonID & " " & Rowsql1("Anzahl") & "x " & Rowsql1("Artikel") & " " & Format(Rowsql1("Preis"), "##0.00") & " " & My.Settings.Währung)
                        End If
                    Next
                    If Testbetrieb = 1 Then
                        Protokoll_Txt("Testbetrieb:")
                    End If
                    .WriteLine("------------------------------------------")
                    ' The printed total is GDSumme, not a sum of the grouped rows, so it matches
                    ' the grouped lines only if the caller keeps both consistent.
                    .WriteLine("Summe: " & Format(GDSumme, "##0.00") & " " & My.Settings.Währung)
                    .Write(Chr(27) & "a" & Chr(1))
                    .WriteLine("")
                    If My.Settings.BonFussIDTime Then

                        .WriteLine(TimeString & " BonId " & BonID & "  " & Now.ToShortDateString)
                    End If


                    .Write(Chr(27) & "a" & Chr(1))
                    If My.Settings.BonFussKellner Then
                        'Bediener
                        If BedienungsNr = 100 Then
                            .WriteLine("Mitarbeiter: Hauptkasse")
                        Else
                            .WriteLine("Mitarbeiter: " & Umlaut(Schluessel(1).ToString))
                        End If
                        .WriteLine("")
                    End If
                    If My.Settings.Bonfuss1aktiv Then
                        .WriteLine(Umlaut(My.Settings.Bonfuss1))
                    End If
                    If My.Settings.Bonfuss2aktiv Then

                        .WriteLine(Umlaut(My.Settings.Bonfuss2))
                    End If
                    ' The same feed and cut sequence as the single bons ends the summary receipt.
                    .WriteLine(Chr(27) & "d" & Chr(3))

                    .WriteLine(Chr(29) & "V1")

                End If

            Catch ex As Exception
                ' A serial error stops printing at whatever point it occurred; text already
                ' written stays on the printer, and only the message is shown.
                MessageBox.Show(ex.Message, "Fehler beim Senden ...")
                Exit Sub
            End Try
        End With
    End Sub

    ''' <summary>
    ''' On closing, a TSE transaction left open by TSEStartgesetzt is finished as a cancelled
    ''' receipt with zero amounts. Then the ports are closed, the counters are saved and the TSE is
    ''' closed. The form closes even if the TSE reports an error; the error text is kept only in
    ''' TSEError1 and the TSE log.
    ''' </summary>
    Private Sub Kasse_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' All amounts are zero strings because no sale is finished here; the transaction only
        ' records that the open receipt was abandoned.
        Dim AnzahlPositionen As String = "0.00"
        Dim UmsatzNormal As String = "0.00"
        Dim UkP1 As String = "0.00"
        Dim UkP2 As String = "0.00"
        Dim UkP3 As String = "0.00"
        Dim UkP4 As String = "0.00"
        Dim ProcessType As String = ""
        Dim ProcessData As String = ""
        Dim transStatus As TSE.FinishTransactionResult
        Dim clientID As String
        Dim processData1 As String = "AVBelegabbruch"
        Dim Zahlungstyp As String = "Bar"

        ' Feld imit Prozesstyp= AVBelegabbruch, Bar
        Dim LogTime As String = ""
        Dim SignatureCounter As ULong = 0
        Dim SignatureValue As String = ""
        Dim LogTimeUp As ULong = 0
        Dim TSEError1 As String = ""
        'FinishTransaction: Transaktion beenden
        BonEnde = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss")

        ' Both conditions are needed: the TSE must be enabled in the settings and a transaction
        ' must have been started, otherwise startTransactionResult holds no valid transaction
        ' number.
        If My.Settings.TSEaktiv = True And TSEStartgesetzt = True Then
            clientID = My.Settings.Z_KASSE_ID

            ' The TSE clock is updated before finishing; a failure is only recorded in TSEError1
            ' and does not stop the finish call.
            se1.UpdateTimeIfRequired(Me.timeAdminPin, False)
            If se1.SeError Then
                TSEError1 = "TSE-Fehler Timeupdate: " & se1.ReturnCode.ToString
            End If


            ProcessType = "Kassenbeleg-V1"
            ' With the defaults the process data reads
            ' "AVBelegabbruch^0.00_0.00_0.00_0.00_0.00^0.00:Bar": count and four amount fields
            ' joined by underscores, a fifth amount after the caret, and the payment type after
            ' the colon.
            ProcessData = processData1 & "^" & AnzahlPositionen & "_" & UmsatzNormal & "_" & UkP1 & "_" & UkP2 & "_" & UkP3 & "^" & UkP4 & ":" & Zahlungstyp
            ' Replacing commas with points keeps decimal separators uniform if any field was
            ' formatted with a comma under a German culture.
            ProcessData = ProcessData.Replace(",", ".")
            TSE_Txt("FinishTransaction: " & clientID)
            TSE_Txt("processType: " & ProcessType)
            TSE_Txt("processData: " & ProcessData)

            ' The transaction number comes from the start result kept on the form, so finishing
            ' needs the same se1 instance that started it.
            transStatus = se1.FinishTransaction(clientID, Me.startTransactionResult.transactionNumber, System.Text.Encoding.UTF8.GetBytes(ProcessData), ProcessType, Nothing)

            If se1.SeError Then
                TSE_Txt("FinishTransactionError: " & se1.ReturnCode.ToString)
                TSEError1 = "TSE_Fehler: " & se1.ReturnCode.ToString
            Else
                ' On success the log time, serial number as hex, signature counter and Base64
                ' signature are kept and logged; clearing TSEStartgesetzt marks the transaction as
                ' finished.
                LogTime = TSE.UnixtimeToGeneralizedTimeString(transStatus.logTime)
                TSESeriennummer = TSE.BytesToHex(transStatus.serialNumber, True, "").ToString
                SignatureCounter = transStatus.signatureCounter
                SignatureValue = Convert.ToBase64String(transStatus.signatureValue)
                TSE_Txt("LogTime: " & TSE.UnixtimeToGeneralizedTimeString(transStatus.logTime))
                TSE_Txt("SerialNumber: " & TSE.BytesToHex(transStatus.serialNumber, True, "").ToString)
                TSE_Txt("SignatureCounter: " & transStatus.signatureCounter)
                TSE_Txt("SignatureValue: " & Convert.ToBase64String(transStatus.signatureValue))
                TSE_Txt("            ")
                TSEStartgesetzt = False
            End If
        End If
        Protokoll_Txt(" CynoBex beendet!  " & Now.Date)
        Protokoll_Txt("-----------------------------------------------------")
        ' Ports are closed only when open, since closing a closed SerialPort is not needed and the
        ' ports may never have been configured.
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        If SerialPort2.IsOpen = True Then
            SerialPort2.Close()
        End If
        ' SerialPort3 gets a Chr(12) form feed, a text line, a carriage return and a second line
        ' before it is closed.
        If SerialPort3.IsOpen = True Then
            SerialPort3.Write(Chr(12))
            SerialPort3.Write("       CynoBex")
            SerialPort3.Write(Chr(13))
            SerialPort3.Write("  www.register-shop.example")
            ' The half-second pause gives the written text time to go out before Close.
            Thread.Sleep(500)
            SerialPort3.Close()
        End If

        ' Receipt number, ID and both revenue totals are written back to the settings and saved,
        ' so the next start continues from these values.
        My.Settings.BonNr = BonNr
        My.Settings.BonID = BonID
        My.Settings.Gesamteinnahmen = Gesamteinnahme
        My.Settings.GesamteinnahmenHauptk = GesamteinnahmeHauptk

        My.Settings.Save()


        ' The TSE is closed last, after the finish above, and only when the object exists.
        If Not (se1 Is Nothing) Then
            se1.Close()
            TSE_Txt("TSE Closed")
        End If
    End Sub
    ''' <summary>
    ''' Buttons 1 to 38 pass their own number to TastenEingabe, so the button number and the key
    ''' index are equal.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TastenEingabe(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TastenEingabe(2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TastenEingabe(3)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TastenEingabe(4)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TastenEingabe(5)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TastenEingabe(6)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        TastenEingabe(7)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        TastenEingabe(8)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        TastenEingabe(9)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        TastenEingabe(10)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        TastenEingabe(11)
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        TastenEingabe(12)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        TastenEingabe(13)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        TastenEingabe(14)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        TastenEingabe(15)
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        TastenEingabe(16)
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        TastenEingabe(17)
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        TastenEingabe(18)
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        TastenEingabe(19)
    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        TastenEingabe(20)
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        TastenEingabe(21)
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        TastenEingabe(22)
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        TastenEingabe(23)
    End Sub

    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        TastenEingabe(24)
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        TastenEingabe(25)
    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        TastenEingabe(26)
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        TastenEingabe(27)
    End Sub

    Private Sub Button28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click
        TastenEingabe(28)
    End Sub

    Private Sub Button29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button29.Click
        TastenEingabe(29)
    End Sub

    Private Sub Button30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button30.Click
        TastenEingabe(30)
    End Sub

    Private Sub Button31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button31.Click
        TastenEingabe(31)
    End Sub

    Private Sub Button32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button32.Click
        TastenEingabe(32)
    End Sub

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        TastenEingabe(33)
    End Sub

    Private Sub Button34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button34.Click
        TastenEingabe(34)
    End Sub

    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        TastenEingabe(35)
    End Sub

    Private Sub Button36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button36.Click
        TastenEingabe(36)
    End Sub

    Private Sub Button37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button37.Click
        TastenEingabe(37)
    End Sub

    Private Sub Button38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button38.Click
        TastenEingabe(38)
    End Sub
    ''' <summary>
    ''' Buttons 101 to 138 continue the key index at 39, subtracting 62 from the button number;
    ''' Button117 becomes key 55.
    ''' </summary>
    Private Sub Button101_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button101.Click
        TastenEingabe(39)
    End Sub

    Private Sub Button102_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button102.Click
        TastenEingabe(40)
    End Sub

    Private Sub Button103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button103.Click
        TastenEingabe(41)
    End Sub

    Private Sub Button104_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button104.Click
        TastenEingabe(42)
    End Sub

    Private Sub Button105_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button105.Click
        TastenEingabe(43)
    End Sub

    Private Sub Button106_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button106.Click
        TastenEingabe(44)
    End Sub

    Private Sub Button107_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button107.Click
        TastenEingabe(45)
    End Sub

    Private Sub Button108_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button108.Click
        TastenEingabe(46)
    End Sub

    Private Sub Button109_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button109.Click
        TastenEingabe(47)
    End Sub

    Private Sub Button110_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button110.Click
        TastenEingabe(48)
    End Sub

    Private Sub Button111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button111.Click
        TastenEingabe(49)
    End Sub

    Private Sub Button112_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button112.Click
        TastenEingabe(50)
    End Sub

    Private Sub Button113_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button113.Click
        TastenEingabe(51)
    End Sub

    Private Sub Button114_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button114.Click
        TastenEingabe(52)
    End Sub

    Private Sub Button115_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button115.Click
        TastenEingabe(53)
    End Sub

    Private Sub Button116_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button116.Click
        TastenEingabe(54)
    End Sub

    Private Sub Button117_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button117.Click
        TastenEingabe(55)
    End Sub

    Private Sub Button118_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button118.Click
        TastenEingabe(56)
    End Sub

    Private Sub Button119_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button119.Click
        TastenEingabe(57)
    End Sub

    Private Sub Button120_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button120.Click
        TastenEingabe(58)
    End Sub

    Private Sub Button121_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button121.Click
        TastenEingabe(59)
    End Sub

    Private Sub Button122_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button122.Click
        TastenEingabe(60)
    End Sub

    Private Sub Button123_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button123.Click
        TastenEingabe(61)
    End Sub

    Private Sub Button124_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button124.Click
        TastenEingabe(62)
    End Sub

    Private Sub Button125_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button125.Click
        TastenEingabe(63)
    End Sub

    Private Sub Button126_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button126.Click
        TastenEingabe(64)
    End Sub

    Private Sub Button127_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button127.Click
        TastenEingabe(65)
    End Sub

    Private Sub Button128_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button128.Click
        TastenEingabe(66)
    End Sub

    Private Sub Button129_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button129.Click
        TastenEingabe(67)
    End Sub

    Private Sub Button130_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button130.Click
        TastenEingabe(68)
    End Sub

    Private Sub Button131_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button131.Click
        TastenEingabe(69)
    End Sub

    Private Sub Button132_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button132.Click
        TastenEingabe(70)
    End Sub

    Private Sub Button133_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button133.Click
        TastenEingabe(71)
    End Sub

    Private Sub Button134_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button134.Click
        TastenEingabe(72)
    End Sub

    Private Sub Button135_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button135.Click
        TastenEingabe(73)
    End Sub

    Private Sub Button136_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button136.Click
        TastenEingabe(74)
    End Sub

    Private Sub Button137_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button137.Click
        TastenEingabe(75)
    End Sub

    Private Sub Button138_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button138.Click
        TastenEingabe(76)
    End Sub

    ''' <summary>
    ''' The zero key is handled separately from 1 to 5 because a zero must not start a table number
    ''' or a quantity and may only extend an existing amount.
    ''' </summary>
    Private Sub Eingabe0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe0.Click
        ' In password mode Label2 shows one "o" per digit while the real digit is kept in
        ' Passwort.
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "0"
        Else
            If GegebenAktiv Then 'Eingabe Bezahlmodus
                ' A leading zero is ignored while the tendered amount is still empty or a preset,
                ' which the next digit replaces.
                If Wert = "" Or Festwert Then
                Else
                    Wert = Wert & 0
                End If
                Label3.Text = Wert
            Else
                ' A table number cannot start with zero: while Label2 is empty the key is ignored,
                ' so "0" then "5" gives "5".
                If Tischnrgedrueckt Then
                    If Label2.Text = "" Then
                    Else
                        Label2.Text = Label2.Text & "0"
                    End If
                Else
                    ' A zero is appended to the quantity only when it is 1, turning it into 10;
                    ' quantities 2 to 5 and an empty quantity 0 stay unchanged.
                    If (Anzahl_Eingabe > 1) Or (Anzahl_Eingabe = 0) Then
                    Else
                        Anzahl_Eingabe = Anzahl_Eingabe & 0
                    End If
                    Label1.Text = Anzahl_Eingabe 'Eingabe Anzahl
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The other digit keys follow the same routing; in payment mode the first digit after a preset
    ''' replaces it and clears Festwert, later digits are appended, so a preset then "1" then "2"
    ''' gives 12.
    ''' </summary>
    Private Sub Eingabe1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe1.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "1"
        Else
            If GegebenAktiv Then 'Eingabe Bezahlmodus
                ' Festwert marks Wert as a preset, so the first key typed overwrites it instead of
                ' extending it.
                If Festwert Then
                    Wert = 1
                    Festwert = False
                Else
                    Wert = Wert & 1
                End If
                Label3.Text = Wert
            Else
                If Tischnrgedrueckt Then
                    Label2.Text = Label2.Text & "1"
                Else
                    ' The quantity takes a single digit: it is set only while Anzahl_Eingabe is
                    ' below 1, so a second digit is ignored unless it is the zero that turns 1
                    ' into 10.
                    If Anzahl_Eingabe < 1 Then
                        Anzahl_Eingabe = 1
                    End If
                    Label1.Text = Anzahl_Eingabe 'Eingabe Anzahl
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key 2 follows key 1: it replaces a preset amount, extends a typed amount, appends to the
    ''' table number, or sets the quantity to 2 when none is set.
    ''' </summary>
    Private Sub Eingabe2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe2.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "2"
        Else
            If GegebenAktiv Then 'Eingabe Bezahlmodus
                If Festwert Then
                    Wert = 2
                    Festwert = False
                Else
                    Wert = Wert & 2
                End If
                Label3.Text = Wert
            Else
                If Tischnrgedrueckt Then
                    Label2.Text = Label2.Text & "2"
                Else
                    ' Once a quantity is set, pressing 2 leaves it unchanged; 3 followed by 2
                    ' keeps quantity 3.
                    If Anzahl_Eingabe < 1 Then
                        Anzahl_Eingabe = 2
                    End If
                    Label1.Text = Anzahl_Eingabe 'Eingabe Anzahl
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key 3 uses the same routing; in payment mode an amount of 1 followed by 3 becomes 13.
    ''' </summary>
    Private Sub Eingabe3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe3.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "3"
        Else
            If GegebenAktiv Then 'Eingabe Bezahlmodus
                If Festwert Then
                    Wert = 3
                    Festwert = False
                Else
                    Wert = Wert & 3
                End If
                Label3.Text = Wert
            Else
                If Tischnrgedrueckt Then
                    Label2.Text = Label2.Text & "3"
                Else
                    If Anzahl_Eingabe < 1 Then
                        Anzahl_Eingabe = 3
                    End If
                    Label1.Text = Anzahl_Eingabe 'Eingabe Anzahl
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key 4 uses the same routing; without a preset each digit is appended to Wert, and Label3
    ''' shows the result.
    ''' </summary>
    Private Sub Eingabe4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe4.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "4"
        Else
            If GegebenAktiv Then 'Eingabe Bezahlmodus
                If Festwert Then
                    Wert = 4
                    Festwert = False
                Else
                    Wert = Wert & 4
                End If
                Label3.Text = Wert
            Else
                If Tischnrgedrueckt Then
                    Label2.Text = Label2.Text & "4"
                Else
                    If Anzahl_Eingabe < 1 Then
                        Anzahl_Eingabe = 4
                    End If
                    Label1.Text = Anzahl_Eingabe 'Eingabe Anzahl
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key 5 uses the same routing; with a table number in progress it is appended to Label2, so
    ''' "1" then "5" gives table 15.
    ''' </summary>
    Private Sub Eingabe5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Eingabe5.Click
        If Passworteingabe = True Then
            Label2.Text = Label2.Text & "o"
            Passwort = Passwort & "5"
        Else
            If GegebenAktiv Then 'Eingabe Bezahlmodus
                If Festwert Then
                    Wert = 5
                    Festwert = False
                Else
                    Wert = Wert & 5
                End If
                Label3.Text = Wert
            Else
                If Tischnrgedrueckt Then
                    Label2.Text = Label2.Text & "5"
                Else
                    If Anzahl_Eingabe < 1 Then
                        Anzahl_Eingabe = 5
                    End If
                    Label1.Text = Anzahl_Eingabe 'Eingabe Anzahl
                End If
            End If
        End If
    End Sub

End Class
