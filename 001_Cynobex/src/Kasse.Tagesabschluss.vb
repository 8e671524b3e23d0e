' Performs the daily closing (Z report) of the register. Z_BerichtGesamt writes the PDF finance
' report first. It then has Z_Drucken print a grouped sales receipt for each waiter table, for the
' main register and for the overall Gesamt table, and after each print it empties that database
' table and refills its bound DataSet. Z_Drucken reads through the shared OleDb connection con and
' sends the receipt either as an ESC/POS buffer to a Windows raw printer or as control codes over
' SerialPort1. When the TSE setting is on, the closing ends with the admin on se1 exporting stored
' TSE data and purging what was exported, using the serial key chosen by GetSerialNumberKey.
' Printing must precede each delete, because the receipt is built from the rows the delete
' removes.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO.Ports
Imports System.Management

Partial Public Class Kasse
    Inherits Form

    ''' <summary>
    ''' Runs the whole closing. Z_Drucken shows its own error and rethrows, so a print failure jumps
    ''' to the Catch here; the table being printed and every later one keep their rows. The TSE part
    ''' runs only after all tables are cleared, so an Exit Sub inside it leaves the database already
    ''' reset.
    ''' </summary>
    Public Sub Z_BerichtGesamt()

        Dim dtga As DataTable = dsGesamt.Tables("Gesamt")
        Dim sCommand As String
        Dim transactionNr As UInteger
        Dim res As TSE.AuthenticateUserResult
        ' Filled by GetSerialNumberKey and passed to every TSE export, counter and purge call
        ' below.
        Dim serialNumberKey(31) As Byte

        Try
            ' The PDF report runs before any delete, so it still sees the full day's data.
            Z_PDF_Gesamtfinanzbericht("Gesamt")

            ' Only tables up to KellnerAnz are printed, but tables 1 to 10 are always emptied.
            ' With KellnerAnz = 3, Bedienung4 to Bedienung10 are cleared without a receipt.
            If Me.KellnerAnz >= 1 Then
                Z_Drucken("Bedienung1", 1)
                Protokoll_Txt(" *** Z-Bericht Kellner 1 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung1")
            ExecNQuery(sCommand)
            ' Clearing the DataSet and refilling it from the now empty table keeps the bound data
            ' in step with the database. Each of the following waiter blocks repeats this pattern.
            dsBed1.Clear()
            Me.daBed1.Fill(dsBed1, "Bedienung1")

            If Me.KellnerAnz >= 2 Then
                Z_Drucken("Bedienung2", 2)
                Protokoll_Txt(" *** Z-Bericht Kellner 2 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung2")
            ExecNQuery(sCommand)
            dsBed2.Clear()
            Me.daBed2.Fill(dsBed2, "Bedienung2")

            If Me.KellnerAnz >= 3 Then
                Z_Drucken("Bedienung3", 3)
                Protokoll_Txt(" *** Z-Bericht Kellner 3 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung3")
            ExecNQuery(sCommand)
            dsBed3.Clear()
            Me.daBed3.Fill(dsBed3, "Bedienung3")

            If Me.KellnerAnz >= 4 Then
                Z_Drucken("Bedienung4", 4)
                Protokoll_Txt(" *** Z-Bericht Kellner 4 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung4")
            ExecNQuery(sCommand)
            dsBed4.Clear()
            Me.daBed4.Fill(dsBed4, "Bedienung4")

            If Me.KellnerAnz >= 5 Then
                Z_Drucken("Bedienung5", 5)
                Protokoll_Txt(" *** Z-Bericht Kellner 5 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung5")
            ExecNQuery(sCommand)
            dsBed5.Clear()
            Me.daBed5.Fill(dsBed5, "Bedienung5")

            If Me.KellnerAnz >= 6 Then
                Z_Drucken("Bedienung6", 6)
                Protokoll_Txt(" *** Z-Bericht Kellner 6 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung6")
            ExecNQuery(sCommand)
            dsBed6.Clear()
            Me.daBed6.Fill(dsBed6, "Bedienung6")

            If Me.KellnerAnz >= 7 Then
                Z_Drucken("Bedienung7", 7)
                Protokoll_Txt(" *** Z-Bericht Kellner 7 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung7")
            ExecNQuery(sCommand)
            dsBed7.Clear()
            Me.daBed7.Fill(dsBed7, "Bedienung7")

            If Me.KellnerAnz >= 8 Then
                Z_Drucken("Bedienung8", 8)
                Protokoll_Txt(" *** Z-Bericht Kellner 8 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung8")
            ExecNQuery(sCommand)
            dsBed8.Clear()
            Me.daBed8.Fill(dsBed8, "Bedienung8")

            If Me.KellnerAnz >= 9 Then
                Z_Drucken("Bedienung9", 9)
                Protokoll_Txt(" *** Z-Bericht Kellner 9 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung9")
            ExecNQuery(sCommand)
            dsBed9.Clear()
            Me.daBed9.Fill(dsBed9, "Bedienung9")

            If Me.KellnerAnz >= 10 Then
                Z_Drucken("Bedienung10", 10)
                Protokoll_Txt(" *** Z-Bericht Kellner 10 ***")
            End If
            sCommand = ("DELETE * FROM Bedienung10")
            ExecNQuery(sCommand)
            dsBed10.Clear()
            Me.daBed10.Fill(dsBed10, "Bedienung10")


            ' Receipt headers and table assignments are deleted without any printout.
            sCommand = ("DELETE * FROM BonKopf")
            ExecNQuery(sCommand)
            dsBonKopf.Clear()
            Me.daBonKopf.Fill(dsBonKopf, "BonKopf")
            Protokoll_Txt(" *** Transaction gelöscht ***")

            sCommand = ("DELETE * FROM Tisch")
            ExecNQuery(sCommand)
            dsTisch.Clear()
            Me.daTisch.Fill(dsTisch, "Tischnr")
            DataGridView3.Refresh()

            Protokoll_Txt(" *** Tischnrdaten gelöscht ***")

            ' Hauptkasse drucken und danach den Datensatz löschen
            Z_Drucken("Hauptkasse", 100)

            ' BedNr 100 makes Z_Drucken query Bedienung100, the same table that is deleted here.
            sCommand = ("DELETE * FROM Bedienung100")
            ExecNQuery(sCommand)
            dsHauptkasse.Clear()
            Me.daHauptkasse.Fill(dsHauptkasse, "Bedienung100")
            GesamteinnahmeHauptk = 0
            Protokoll_Txt(" *** Z-Bericht Hauptkasse ***")

            GesamteinnahmeHauptk = 0
            ' drucken und danach die Datei Gesamt löschen
            Z_Drucken("Gesamt", 0)
            ' Gesamt is cleared only after Z_Drucken has printed it with BedNr 0. That value
            ' selects the GESAMTEINNAHMEN heading and the payment and tax sections.
            sCommand = ("DELETE * FROM Gesamt")
            ExecNQuery(sCommand)

            dsGesamt.Clear()
            Me.daGesamt.Fill(dsGesamt, "Gesamt")
            Gesamteinnahme = 0
            ' Receipt numbering restarts at 1 for the next business day.
            BonNr = 1
            Protokoll_Txt(" *** Z-Bericht Gesamt ***")

            If My.Settings.TSEaktiv = True Then
                TSE_Txt("TSE Z_TAR ***********************************************************************")
                ' A failed time update is only logged, and the closing continues.
                se1.UpdateTimeIfRequired(timeAdminPin, False)
                If se1.SeError = True Then
                    TSE_Txt("TSE-Fehler Timeupdate: " & se1.ReturnCode.ToString)
                End If

                serialNumberKey = GetSerialNumberKey(se1)

                Dim cloudTar() As Byte
                Dim startTransactionNumber As UInt32

                startTransactionNumber = 0

                ' Admin login is needed before export and purge. On a call error or a non-zero
                ' result the method leaves at once, so the later LogOut is not reached.
                res = se1.AuthenticateUser("Admin", Einstellung.adminPin)
                If se1.SeError = True Then
                    TSE_Txt("AuthenticateUserAdmin Error: " & se1.ReturnCode.ToString)
                    Exit Sub
                End If
                TSE_Txt("AdminAuthenticationResult: " & res.authenticationResult.ToString)
                If res.authenticationResult <> 0 Then
                    TSE_Txt("AdminRemainingRetries: " & res.remainingRetries.ToString)
                    Exit Sub
                End If


                ' With Nothing as the target, the archive comes back as bytes. It is only unpacked
                ' here to log the name and size of each entry.
                cloudTar = se1.ExportMoreData(serialNumberKey, startTransactionNumber, 0, Nothing)
                If se1.SeError = True Then
                    TSE_Txt("ExportMoreData Error: " & se1.ReturnCode.ToString)
                Else
                    TSE_Txt("ExportMoreDataLength: " & cloudTar.Length.ToString)
                    Dim tarFileList As List(Of TSE.TarFile)
                    tarFileList = TSE.Untar(cloudTar)
                    TSE_Txt("ExportMoreDataCount: " & tarFileList.Count.ToString)

                    For Each bla In tarFileList
                        TSE_Txt(bla.name + " " + bla.value.Length.ToString)
                    Next
                End If
                ' The file goes to Documents\Cynobex2\DSFinV_K2.4, in a folder per DateString
                ' and then per Z_NR.
                se1.ExportMoreData(serialNumberKey, startTransactionNumber, 0, My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Cynobex2\DSFinV_K2.4\" & DateString & "\" & My.Settings.Z_NR & "\ExportMoreData.tar")
                ' The result is captured at once, because the following TSE calls overwrite
                ' SeError.
                Dim Exportiert As Boolean = Not se1.SeError
                If se1.SeError = True Then
                    TSE_Txt("ExportMoreDataToFile: " & se1.ReturnCode.ToString)
                Else
                    TSE_Txt("ExportMoreDataToFile: " & "Complete")
                End If

                ' This signature counter is the upper bound passed to the purge below.
                transactionNr = se1.GetSignatureCounter(serialNumberKey)
                If se1.SeError = True Then
                    TSE_Txt("GetSignatureCounter: " & se1.ReturnCode.ToString)
                Else
                    TSE_Txt("SignatureCounter: " & CStr(transactionNr))
                End If

                ' This runs after both export attempts and the counter read, so data up to the
                ' current signature counter has been written out before it is purged. It is
                ' skipped when the export to file failed, so nothing is purged that was not saved.
                If Exportiert Then
                    se1.DeleteStoredDataUpTo(serialNumberKey, transactionNr)
                    If se1.SeError = True Then
                        TSE_Txt("DeleteStoredDataUpTo: " & se1.ReturnCode.ToString)
                    Else
                        TSE_Txt("DeleteStoredDataUpTo: " & CStr(transactionNr))
                    End If
                    startTransactionNumber = transactionNr
                End If

                ' Logout runs whether or not export and purge succeeded.
                se1.LogOut("Admin")
                If se1.SeError = True Then
                    TSE_Txt("LogOutAdmin: " & se1.ReturnCode.ToString)
                Else
                    TSE_Txt("LogOutAdmin")
                End If
            End If
        Catch ex As Exception
            ' Any exception, including one rethrown by Z_Drucken, ends the closing here with a
            ' message box. Steps not yet done are skipped.
            MsgBox(ex.Message, , "Fehler beim Z-Bericht löschen")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reads all serial-number records known to the TSE, logs each key in hex and its log fields,
    ''' and returns the key of the first record. On an export error, or when the list is empty, the
    ''' freshly allocated 32-byte array is returned unchanged.
    ''' </summary>
    Public Function GetSerialNumberKey(se1 As TSE) As Byte()
        GetSerialNumberKey = New Byte(31) {}
        Dim SNRList As List(Of TSE.SerialNumberRecord)
        'Let´s first export and save all serialNumbers known by the used TSE
        SNRList = se1.ExportSerialNumbersAsList()
        TSE_Txt("TSE SerialnrKey:")
        If se1.SeError = True Then
            TSE_Txt("ExportSerialNumbersAsList: " & se1.ReturnCode.ToString)
            Exit Function
        Else
            For Each SNR In SNRList

                TSE_Txt("SerialNumberKey  " + TSE.BytesToHex(SNR.serialNumberKey, True, ""))
                TSE_Txt("SerialNumberTransactionLog" + SNR.transactionLog.ToString)
                TSE_Txt("SerialNumberSytemLog      " + SNR.sytemLog.ToString)
                TSE_Txt("SerialNumberAuditLog      " + SNR.auditLog.ToString)

            Next

            ' With several TSEs the first one listed is used; the others are only logged.
            If SNRList.Count > 0 Then
                'Let use the simple "first TSE is default" approach only for this example
                GetSerialNumberKey = SNRList(0).serialNumberKey

            End If
        End If
    End Function

    ''' <summary>
    ''' Prints the Z receipt for one table. BTabelle = "Gesamt" selects the overall report;
    ''' otherwise the table name is built from BedNr, with 100 for the main register. Rows are
    ''' grouped by key number, item and unit price. If the query returns no rows, nothing is printed
    ''' on either path.
    ''' </summary>
    Private Sub Z_Drucken(ByVal BTabelle As String, ByVal BedNr As Integer)

        Dim leerzeichen(1) As String
        Dim sCommand As String
        Dim GesamtPreis As Double
        Dim BarPreis As String = "0,00"


        ' Z_Bericht drucken
        If BTabelle = "Gesamt" Then
            ' The overall report leaves out test bookings and the Anfangsbestand entry. The
            ' starting cash is printed separately from Wechselgeld().
            sCommand = "Select Tastennr, Artikel, sum(Anzahl), EPreis, sum(Preis) From " & BTabelle & " where (Test_Bit = 0) AND (GV_Typ <> 'Anfangsbestand') " & " Group By Tastennr, Artikel, EPreis Order By Tastennr"
        Else
            ' The waiter and main-register queries use "Bedienung" & BedNr and have no test or
            ' transaction-type filter.
            sCommand = "Select Tastennr, Artikel, sum(Anzahl), EPreis, sum(Preis) From Bedienung" & CStr(BedNr) & " Group By Tastennr, Artikel, EPreis Order By Tastennr"
        End If


        Dim daListe As New OleDbDataAdapter(sCommand, con)
        Dim dsListe As New DataSet
        Dim dcListe As New OleDbCommand(sCommand, con)

        GesamtPreis = 0
        '_________Bestellung anzeigen________________________
        daListe.Fill(dsListe)
        Dim dtro As DataRow
        Dim dtta As DataTable = dsListe.Tables("Table")
        If dtta.Rows.Count = 0 Then Exit Sub

        If My.Settings.Drucker1 = True Then
            Dim textBuffer As EscPosPrinter
            textBuffer = New EscPosPrinter()
            Try

                ' Code page 1252 lets the buffer path send accented text directly. The serial path
                ' passes text through Umlaut instead.
                textBuffer.SetCodepage(EscPosPrinter.PrinterCodepage.Cp1252)

                textBuffer.SetAlignment(EscPosPrinter.Alignment.Center)

                BonImageNr = My.Settings.BonImageNr
                ' A BonImageNr of 0 means no logo.
                If BonImageNr <> 0 Then
                    textBuffer.PrintLogo(BonImageNr)
                End If

                ' Below RegStatus 10 a freeware notice replaces the company header and the Bonkopf
                ' lines.
                If RegStatus < 10 Then
                    textBuffer.WriteLine(" CYNOBEX FREEWARE ")
                    textBuffer.WriteLine(" VERSION " & vbLf)
                Else
                    ' Wenn Gesamtabschluss Kopfdaten setzen
                    If BTabelle = "Gesamt" Then
                        textBuffer.WriteLine(My.Settings.Unternehmen)
                        textBuffer.WriteLine(My.Settings.Straße)
                        textBuffer.WriteLine(My.Settings.Postleitzahl & " " & My.Settings.Ort)
                        textBuffer.WriteLine("Steuer-Nr: " & My.Settings.Steuernr)
                        textBuffer.WriteLine("USt-ID: " & My.Settings.USTID)
                        textBuffer.WriteLine()
                    End If
                    textBuffer.SetEmphasized(True)
                    If My.Settings.Bonkopf1aktiv = True Then textBuffer.WriteLine(My.Settings.Bonkopf1)
                    If My.Settings.Bonkopf2aktiv = True Then textBuffer.WriteLine(My.Settings.Bonkopf2)
                    If My.Settings.Bonkopf3aktiv = True Then textBuffer.WriteLine(My.Settings.Bonkopf3)
                    If My.Settings.Bonkopf4aktiv = True Then textBuffer.WriteLine(My.Settings.Bonkopf4)

                End If
                textBuffer.WriteLine("")

                textBuffer.SetFontSize(1, 0)

                textBuffer.WriteLine("Z-Abschluß Nr. " & My.Settings.Z_NR)
                textBuffer.SetEmphasized(True)
                If BedNr = 0 Then textBuffer.WriteLine("GESAMTEINNAHMEN")
                textBuffer.WriteLine("")
                If BedNr = 100 Then
                    textBuffer.WriteLine("Hauptkasse")
                ElseIf BedNr = 0 Then
                Else
                    textBuffer.WriteLine("Kellner : " & CStr(BedNr))
                End If

                textBuffer.SetEmphasized(False)
                textBuffer.SetFontSize(0, 0)
                textBuffer.SetAlignment(EscPosPrinter.Alignment.Left)
                textBuffer.WriteLine("__________________________________________")
                textBuffer.WriteLine("Anz   Artikel               E-Preis  Preis")
                textBuffer.WriteLine("")

                textBuffer.SetAlignment(EscPosPrinter.Alignment.Right)


                ' The aggregate columns have no alias, so they are read by position: index 2 is
                ' sum(Anzahl) and index 4 is sum(Preis). Leerz1 and Leerz2 supply the spacing
                ' placed between the item, unit-price and total columns.
                For Each dtro In dtta.Rows
                    leerzeichen(0) = Leerz1(dtro("Artikel"), Format(dtro("EPreis"), "##0.00"))
                    leerzeichen(1) = Leerz2(Format(dtro(4), "##0.00"))

                    textBuffer.WriteLine(CStr(dtro(2)) & " x " & dtro("Artikel") & leerzeichen(0) & Format(dtro("EPreis"), "##0.00") & leerzeichen(1) & Format(dtro(4), "##0.00"))
                    ' The total adds the two-decimal formatted line totals. Lines of 3.50 and 7.25
                    ' give 10.75.
                    GesamtPreis += Format(dtro(4), "##0.00")

                Next
                textBuffer.WriteLine("__________________________________________")
                textBuffer.WriteLine()

                textBuffer.SetEmphasized(True)

                ' Nur beim Gesamtabschluss Anfangsbestand drucken
                If BTabelle = "Gesamt" Then

                    textBuffer.WriteLine("Barkasse Anfangsbestand: " & Format(Wechselgeld(), "##0.00") & " " & My.Settings.Währung)
                    textBuffer.WriteLine("Gesamteinnahmen: " & Format(GesamtPreis, "##0.00") & " " & My.Settings.Währung)
                Else
                    textBuffer.WriteLine("UMSATZ: " & Format(GesamtPreis, "##0.00") & " " & My.Settings.Währung)
                End If

                textBuffer.SetEmphasized(False)
                textBuffer.SetAlignment(EscPosPrinter.Alignment.Right)


                ' Nur drucken, wenn Gesamtberichte
                If BTabelle = "Gesamt" Then

                    ' Bei Bar-Umsatz Anfangsbestand aufrechnen
                    sCommand = ("Select Zahlart_Typ, Round(Sum(Preis), 5) as Z_UMS_BRUTTO from Gesamt where Test_Bit=0 AND (GV_Typ = '" & "Umsatz" & "' or GV_TYP = '" & "Pfand" & "' OR GV_TYP = '" & "PfandRueckzahlung" & "' " & " OR GV_TYP = '" & "EinzweckgutscheinEinloesung'" & ")" & " group by Zahlart_Typ")

                    ' The connection is opened explicitly for these follow-up queries. Refilling
                    ' dtta replaces the item rows, which have already been printed at this point.
                    con.Open()
                    daListe = New OleDbDataAdapter(sCommand, con)
                    dtta.Clear()
                    daListe.Fill(dtta)
                    con.Close()

                    For Each dtro In dtta.Rows
                        textBuffer.WriteLine("davon " & dtro("Zahlart_Typ").ToString & ":  " & (Format(dtro("Z_UMS_Brutto"), "##0.00") & " " & My.Settings.Währung))
                        ' Only the Bar row is kept for the cash end balance. Without such a row,
                        ' BarPreis keeps its initial "0,00".
                        If dtro("Zahlart_Typ").ToString = "Bar" Then
                            BarPreis = Format(dtro("Z_UMS_Brutto"), "##0.00")
                        End If
                    Next

                    ' Groups the day's non-test rows by tax rate through the USt table, computing
                    ' gross, net and tax. Only the rate and the tax amount are printed.
                    sCommand = ("Select USt_ID, Prozent ,Round(Sum(Preis), 5) as Z_UMS_BRUTTO" & ", Round(Round(Sum(Preis), 5) - Round(Sum(MwSt),5),5) as Z_UMS_NETTO ,Round(Sum(MwSt),5) as Z_UST From " & BTabelle & " inner join USt on " & BTabelle & ".USt_ID = USt.UStID where Test_Bit=0 group by  USt_ID, Prozent")
                    con.Open()
                    daListe = New OleDbDataAdapter(sCommand, con)
                    dtta.Clear()
                    daListe.Fill(dtta)
                    con.Close()
                    textBuffer.WriteLine()

                    For Each dtro In dtta.Rows
                        textBuffer.WriteLine("davon " & Format(dtro("Prozent"), "##0.00") & "%  " & (Format(dtro("Z_UST"), "##0.000") & " " & My.Settings.Währung))
                    Next
                    textBuffer.SetEmphasized(True)

                    ' The ending cash is the starting cash plus cash takings. Wechselgeld() = 100
                    ' and a Bar sum of 250.40 print 350.40.
                    textBuffer.WriteLine("Barkasse Endstand: " & Format(Wechselgeld() + CSng(BarPreis), "##0.00") & " " & My.Settings.Währung)
                    textBuffer.SetEmphasized(False)
                End If

                textBuffer.SetAlignment(EscPosPrinter.Alignment.Left)
                textBuffer.WriteLine("__________________________________________")
                ' Each receipt ends with the print time and date, several blank lines and a paper
                ' cut.
                textBuffer.WriteLine(TimeString & "                        " & Now.ToShortDateString())
                textBuffer.WriteLine("")
                textBuffer.WriteLine("")
                textBuffer.WriteLine("")
                textBuffer.WriteLine("")
                textBuffer.WriteLine("")
                textBuffer.CutPaper(True)

                Dim bytesBuffer As Byte()
                ' The complete ESC/POS byte sequence is collected first and then written to the
                ' printer queue as one raw document named "Bon".
                bytesBuffer = textBuffer.GetCurrentBuffer()

                Using printer = New RawPrinter(My.Settings.DruckerName1)
                    Using stream = printer.CreateDocument("Bon")
                        Dim line = bytesBuffer
                        stream.Write(line, 0, line.Length)
                    End Using
                End Using

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Fehler beim Senden ...")
                ' The error is shown and then rethrown, so Z_BerichtGesamt stops before deleting
                ' this table.
                Throw
            End Try

        End If

        ' The serial path runs only when the buffer printer is off, so at most one path prints per
        ' call.
        If My.Settings.DruckerSeriell = True And My.Settings.Drucker1 = False Then
            With SerialPort1
                Try
                    .Write(Chr(27) & "M" & Chr(0))  ' Auswahl des ersten Zeichensatzes
                    .Write(Chr(27) & "a1") ' zentriert

                    BonImageNr = My.Settings.BonImageNr
                    If BonImageNr <> 0 Then
                        ' FS p prints the logo stored in the printer under number BonImageNr.
                        .WriteLine(Chr(28) & "p" & Chr(BonImageNr) & "0") ' Bild Nr. drucken
                    End If

                    If RegStatus < 10 Then
                        .WriteLine(" CYNOBEX FREEWARE ")
                        .WriteLine(" VERSION " & vbLf)
                    Else
                        ' Wenn Gesamtabschluss Kopfdaten setzen
                        If BTabelle = "Gesamt" Then
                            ' Header and item text pass through Umlaut before being sent over the
                            ' serial line.
                            .WriteLine(Umlaut(My.Settings.Unternehmen))
                            .WriteLine(Umlaut(My.Settings.Straße))
                            .WriteLine(Umlaut(My.Settings.Postleitzahl & " " & My.Settings.Ort))
                            .WriteLine(Umlaut("Steuer-Nr:  " & My.Settings.Steuernr))
                            .WriteLine(Umlaut("USt-ID: " & My.Settings.USTID))
                            .WriteLine("")
                        End If

                        .Write(Chr(27) & "E" & Chr(1)) ' fett
                        If My.Settings.Bonkopf1aktiv = True Then .WriteLine(Umlaut(My.Settings.Bonkopf1))
                        If My.Settings.Bonkopf2aktiv = True Then .WriteLine(Umlaut(My.Settings.Bonkopf2))
                        If My.Settings.Bonkopf3aktiv = True Then .WriteLine(Umlaut(My.Settings.Bonkopf3))
                        If My.Settings.Bonkopf4aktiv = True Then .WriteLine(Umlaut(My.Settings.Bonkopf4))

                    End If
                    .WriteLine("")
                    ' In ESC/POS, GS ! 16 selects double-width characters for the report number
                    ' and heading.
                    .Write(Chr(29) & Chr(33) & Chr(16))
                    .WriteLine(Umlaut("Z-Abschluß Nr. " & My.Settings.Z_NR))
                    If BedNr = 0 Then .WriteLine("GESAMTEINNAHMEN")
                    .WriteLine("")
                    If BedNr = 100 Then
                        .WriteLine("Hauptkasse")
                    ElseIf BedNr = 0 Then
                    Else
                        .WriteLine("Kellner: " & CStr(BedNr))
                    End If

                    .Write(Chr(29) & Chr(33) & Chr(0)) ' normale Schrift

                    .Write(Chr(27) & "a0") ' linksbündig
                    .WriteLine("__________________________________________")
                    .WriteLine("Anz   Artikel               E-Preis  Preis")
                    .WriteLine("")

                    .Write(Chr(27) & "a2") ' rechtsbündig

                    ' dtta still holds the item rows here, because the buffer block that reuses it
                    ' did not run.
                    For Each dtro In dtta.Rows

                        leerzeichen(0) = Leerz1(dtro("Artikel"), Format(dtro("EPreis"), "##0.00"))
                        leerzeichen(1) = Leerz2(Format(dtro(4), "##0.00"))

                        .WriteLine(CStr(dtro(2)) & " x " & Umlaut(dtro("Artikel")) & leerzeichen(0) & Format(dtro("EPreis"), "##0.00") & leerzeichen(1) & Format(dtro(4), "##0.00"))
                        GesamtPreis += Format(dtro(4), "##0.00")
                    Next
                    .WriteLine("__________________________________________")
                    .WriteLine("")
                    .Write(Chr(27) & "E" & Chr(1)) ' fett
                    ' Unlike the buffer path, the serial receipt prints no starting-cash or
                    ' ending-cash line. It shows only the total and, for Gesamt, the payment and
                    ' tax breakdowns.
                    If BTabelle = "Gesamt" Then
                        .WriteLine("Gesamteinnahmen: " & Format(GesamtPreis, "##0.00") & " " & My.Settings.Währung)
                    Else
                        .WriteLine("UMSATZ: " & Format(GesamtPreis, "##0.00") & " " & My.Settings.Währung)
                    End If

                    .Write(Chr(27) & "E" & Chr(0)) ' normal

                    .Write(Chr(27) & "a2") ' rechtsbündig

                    ' Nur drucken, wenn Gesamtberichte
                    If BTabelle = "Gesamt" Then

                        ' Bei Bar-Umsatz Anfangsbestand aufrechnen
                        sCommand = ("Select Zahlart_Typ, Round(Sum(Preis), 5) as Z_UMS_BRUTTO from Gesamt where Test_Bit=0 AND (GV_Typ = '" & "Umsatz" & "' or GV_TYP = '" & "Pfand" & "' OR GV_TYP = '" & "PfandRueckzahlung" & "' " & " OR GV_TYP = '" & "EinzweckgutscheinEinloesung'" & ")" & " group by Zahlart_Typ")

                        con.Open()
                        daListe = New OleDbDataAdapter(sCommand, con)
                        dtta.Clear()
                        daListe.Fill(dtta)
                        con.Close()

                        For Each dtro In dtta.Rows
                            .WriteLine("davon " & dtro("Zahlart_Typ").ToString & ":  " & (Format(dtro("Z_UMS_Brutto"), "##0.00") & " " & My.Settings.Währung))
                        Next

                        sCommand = ("Select USt_ID, Prozent ,Round(Sum(Preis), 5) as Z_UMS_BRUTTO" & ", Round(Round(Sum(Preis), 5) - Round(Sum(MwSt),5),5) as Z_UMS_NETTO ,Round(Sum(MwSt),5) as Z_UST From " & BTabelle & " inner join USt on " & BTabelle & ".USt_ID = USt.UStID where Test_Bit=0 group by  USt_ID, Prozent")
                        con.Open()
                        daListe = New OleDbDataAdapter(sCommand, con)
                        dtta.Clear()
                        daListe.Fill(dtta)
                        con.Close()
                        .WriteLine("")

                        For Each dtro In dtta.Rows
                            .WriteLine("davon " & Format(dtro("Prozent"), "##0.00") & "%  " & (Format(dtro("Z_UST"), "##0.000") & " " & My.Settings.Währung))
                        Next
                    End If

                    .Write(Chr(27) & "a0") ' linksbündig
                    .WriteLine("__________________________________________")
                    .WriteLine(TimeString & "                        " & Now.ToShortDateString())
                    ' ESC d 4 feeds four lines, and GS V 1 then cuts the paper.
                    .WriteLine(Chr(27) & "d" & Chr(4))
                    .WriteLine(Chr(29) & "V1")

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Fehler beim Senden ...")
                    ' As on the buffer path, the error is shown and then rethrown to the caller.
                    Throw
                End Try
            End With
        End If


    End Sub
End Class
