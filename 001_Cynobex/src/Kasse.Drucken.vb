' Builds the ESC/POS receipts for the current sale and sends them to up to three raw printers: a
' counter printer, a kitchen printer and a further printer, each switched on by its own setting.
' Drucken first reads a per-article summary of the Bon table through con. For each enabled printer
' it then prints either one ticket per position (or per unit) from the rows in dsBon, or one
' summary ticket from a grouped query. The counter part opens the cash drawer, logs the sale
' through Protokoll_Txt and prints the shared total GDSumme. The kitchen and third-printer
' summaries recompute GDSumme from their own rows, so the counter part has to run first. An
' OleDbException is shown in a message box and ends the printing of any printers not reached yet.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Data
Imports System.Runtime.InteropServices
Partial Public Class Kasse
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads form state (BedienungsNr, RegStatus, Testbetrieb, Tischnr, BonID, GDSumme) and many
    ''' settings, and writes BonImageNr and GDSumme. Each printer builds its commands in its own
    ''' EscPosPrinter instance and sends them to its own printer name.
    ''' </summary>
    Private Sub Drucken()
        '---==== drucken =========================================================================
        Dim Bon_TK As EscPosPrinter = New EscPosPrinter() 'Bon Theke
        Dim Bon_KG As EscPosPrinter = New EscPosPrinter() 'Bon Kueche
        Dim Bon_SO As EscPosPrinter = New EscPosPrinter() 'Bon SonstigeBonDrucker
        Dim Rechnungsfuss As DataTable, Zwischenraum As String  ' Rechnungsfuss
        Dim Dr_Zeile As DataRow        'Printpuffer
        ' TableRx holds the individual positions of the current sale in memory. The single-ticket
        ' modes read it row by row, while the summary modes use SQL results from the database
        ' instead.
        Dim TableRx As DataTable = dsBon.Tables("Bon") 'Rechnungstable
        Dim Zeile As Integer
        Dim iDr_Anzahl, ii As Integer 'Drucker Anzahl
        Dim iAuth As Array
        Dim sSQLString As String
        ' Groups the database Bon table by article only, so each line sums every position of that
        ' article whatever its printer or BonNichtDrucken value. This result feeds the printer-1
        ' summary ticket.
        sSQLString = "Select sum(Anzahl) as Anzahl, Artikel, Sum(Preis)as Preis from Bon group by Artikel "
        Dim AddAdapter9 As New OleDbDataAdapter(sSQLString, con)
        Dim AuswertAdp As New DataSet
        Dim AddComand9 As New OleDbCommand(sSQLString, con)
        ' The connection is opened by hand and closed in Finally, so a failing Fill still leaves
        ' con closed while the exception leaves Drucken, since this first query sits outside the
        ' outer Try.
        con.Open()
        Try
            AuswertAdp.Clear()
            AddAdapter9.Fill(AuswertAdp)
        Finally
            con.Close()
        End Try
        Dim Rechnungszeile As DataRow
        ' Fill names its first result table "Table" in a DataSet, which is why the result is
        ' looked up under that name here and after each later query.
        Rechnungsfuss = AuswertAdp.Tables("Table")

        Try
            ' Fetched once and reused by all printers; element 1 is the text printed after
            ' "Mitarbeiter:" for any operator number other than 100.
            iAuth = Schluesseldaten(BedienungsNr)


            '--------------------------------------------------------------------------------------------------------------- drucken order printing Allgemein
            If My.Settings.Drucker1 = True Then

                ' Code page 1252 is selected on the counter buffer before anything else is queued.
                Bon_TK.SetCodepage(EscPosPrinter.PrinterCodepage.Cp1252)

                ' The drawer pulse uses the same threshold of 10 as the header choice below. It is
                ' sent as its own raw document named "Kasse oeffnen" before any receipt bytes are
                ' queued.
                If RegStatus > 9 Then
                    Bon_TK.SendDrawerKickoutPulse(False, 50, 50)
                    Dim cbuffer() As Byte = Bon_TK.GetCurrentBuffer()
                    Using printer As New RawPrinter(My.Settings.DruckerName1)
                        Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Kasse oeffnen")
                            docstream.Write(cbuffer, 0, cbuffer.Length)
                        End Using
                    End Using
                End If


                ' The sale total is logged once per call, before the positions, and only when
                ' printer 1 is on.
                Protokoll_Txt("-----------------------------------------------------")
                Protokoll_Txt("Summe: " & Format(GDSumme, "##0.00"))


                '' AllgemeinDrucker  drucken printing order
                '----------------------------------------------------Drucker 1 -Einzelbon
                Zeile = 1
                ' Zeile is the number of tickets per row; it starts at 1 and changes only in
                ' single-article mode, where it becomes the row's quantity. Example: a row with
                ' Anzahl 3 gives three tickets reading "1 x Artikel" with the unit price EPreis;
                ' without single-article mode it gives one ticket "3x Artikel" with the line price
                ' Preis.
                If My.Settings.Dr1Einzelbon = True Then
                    ' Every row of TableRx goes to printer 1 here; unlike printers 2 and 3 there
                    ' is no DruckerID or GV_Typ filter.
                    For Each Dr_Zeile In TableRx.Rows
                        If My.Settings.Dr1Einartikelbon = True Then
                            Zeile = CInt(Dr_Zeile("Anzahl"))
                            ' A row marked BonNichtDrucken is held to one pass so it is logged
                            ' once rather than once per unit.
                            If CInt(Dr_Zeile("BonNichtDrucken")) = 1 Then Zeile = 1
                        End If
                        For ii = 1 To Zeile
                            ' Suppressed rows produce only two log lines and no printer output.
                            If CInt(Dr_Zeile("BonNichtDrucken")) = 1 Then
                                Protokoll_Txt("ID " & Dr_Zeile("Bonid") & " " & Dr_Zeile("Anzahl") & "x " & Dr_Zeile("Artikel") & " " & Format(Dr_Zeile("Preis"), "##0.00") & " €")
                                Protokoll_Txt("Kein Bondruck gewählt")
                            Else

                                Bon_TK.SetEmphasized(True)
                                Bon_TK.SetAlignment(EscPosPrinter.Alignment.Center)
                                BonImageNr = My.Settings.BonImageNr
                                ' A logo number of 0 means no logo is printed.
                                If BonImageNr <> 0 Then
                                    Bon_TK.PrintLogo(BonImageNr)
                                End If
                                ' Below a RegStatus of 10 the fixed freeware banner replaces the
                                ' four configurable header lines.
                                If RegStatus < 10 Then
                                    Bon_TK.WriteLine(" CYNOBEX FREEWARE ")
                                    Bon_TK.WriteLine(" VERSION ")
                                Else
                                    If My.Settings.Bonkopf1aktiv Then Bon_TK.WriteLine(My.Settings.Bonkopf1)
                                    If My.Settings.Bonkopf2aktiv Then Bon_TK.WriteLine(My.Settings.Bonkopf2)
                                    If My.Settings.Bonkopf3aktiv Then Bon_TK.WriteLine(My.Settings.Bonkopf3)
                                    If My.Settings.Bonkopf4aktiv Then
                                        Bon_TK.WriteLine(My.Settings.Bonkopf4)
                                        Bon_TK.WriteLine()
                                    End If
                                End If
                                ' Testbetrieb 1 marks every ticket with TESTBON; the log gets a
                                ' separate "Testbetrieb:" line after the positions.
                                If Testbetrieb = 1 Then
                                    Bon_TK.SetFontSize(2, 2)
                                    Bon_TK.WriteLine("TESTBON")
                                    Bon_TK.SetFontSize(0, 0)
                                End If
                                If My.Settings.BonKopf5aktiv = True Then
                                    Bon_TK.SetFontSize(1, 0)
                                    Bon_TK.WriteLine(My.Settings.BonKopf5)
                                End If
                                Bon_TK.SetFontSize(0, 0)
                                Bon_TK.SetEmphasized(False)
                                Bon_TK.WriteLine("------------------------------------------")

                                Bon_TK.SetEmphasized(True)   ' Einzelbon drucken
                                Bon_TK.SetFontSize(1, 0)
                                ' In single-article mode each ticket stands for one unit, so it
                                ' prints the unit price EPreis. The log line carries Bonid, Bon_Nr
                                ' and Pos_Zeile so each unit ticket can be traced to its position.
                                If My.Settings.Dr1Einartikelbon = True Then
                                    Bon_TK.WriteLine("1 x " & Dr_Zeile("Artikel"))
                                    Bon_TK.WriteLine(Format(Dr_Zeile("EPreis"), "##0.00") & " " & My.Settings.Währung)
                                    Protokoll_Txt("ID " & Dr_Zeile("Bonid").ToString & "/" & Dr_Zeile("Bon_Nr").ToString & "- Pos" & Dr_Zeile("Pos_Zeile").ToString & "  1 x " & Dr_Zeile("Artikel").ToString & " " & Format(Dr_Zeile("EPreis"), "##0.00") & " €")
                                    Protokoll_Txt("Einartikelbon")
                                Else
                                    Bon_TK.WriteLine(Dr_Zeile("Anzahl") & "x " & Dr_Zeile("Artikel"))
                                    Bon_TK.WriteLine(Format(Dr_Zeile("Preis"), "##0.00") & " " & My.Settings.Währung)
                                    Protokoll_Txt("ID " & Dr_Zeile("Bonid").ToString & "/" & Dr_Zeile("Bon_Nr").ToString & "- Pos" & Dr_Zeile("Pos_Zeile").ToString & "  " & Dr_Zeile("Anzahl").ToString & "x " & Dr_Zeile("Artikel").ToString & " " & Format(Dr_Zeile("Preis"), "##0.00") & " €")
                                End If
                                Bon_TK.SetEmphasized(False)
                                Bon_TK.SetFontSize(0, 0)
                                Bon_TK.WriteLine("------------------------------------------")
                                Bon_TK.SetAlignment(EscPosPrinter.Alignment.Center)
                                If My.Settings.BonFussIDTime = True Then
                                    ' Builds an id of the form Bonid/Bon_Nr-Pos_Zeile. For Bonid
                                    ' 17, Bon_Nr 3 and Pos_Zeile 2 the line starts "BonId 17/3-2",
                                    ' followed by the current time and the short date.
                                    Bon_TK.WriteLine("BonId " & Dr_Zeile("Bonid").ToString & "/" & Dr_Zeile("Bon_Nr").ToString & "-" & Dr_Zeile("Pos_Zeile").ToString & "  " & TimeString & " " & Now.ToShortDateString)

                                End If
                                If My.Settings.BonFussKellner = True Then
                                    ' Operator number 100 is printed as Hauptkasse instead of the
                                    ' name taken from Schluesseldaten.
                                    If BedienungsNr = 100 Then
                                        Bon_TK.WriteLine("Mitarbeiter: Hauptkasse" & "   Tischnr: " & Tischnr)
                                    Else
                                        Bon_TK.WriteLine("Mitarbeiter: " & iAuth(1).ToString & "   Tischnr: " & Tischnr)
                                    End If

                                End If
                                If My.Settings.Bonfuss1aktiv Then
                                    Bon_TK.WriteLine()
                                    Bon_TK.WriteLine(My.Settings.Bonfuss1)
                                End If
                                If My.Settings.Bonfuss2aktiv Then
                                    Bon_TK.WriteLine(My.Settings.Bonfuss2)
                                End If
                                Bon_TK.WriteLine()
                                Bon_TK.WriteLine()
                                Bon_TK.WriteLine()
                                Bon_TK.WriteLine()
                                Bon_TK.CutPaper(True)


                                ' Each ticket is sent as a separate raw document named "Bon" to
                                ' the printer in DruckerName1, so one position's ticket is written
                                ' out before the next row is built.
                                Dim buffer() As Byte = Bon_TK.GetCurrentBuffer()
                                Using printer As New RawPrinter(My.Settings.DruckerName1)
                                    Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Bon")
                                        docstream.Write(buffer, 0, buffer.Length)
                                    End Using
                                End Using

                            End If

                        Next ii
                    Next
                    ' In single-ticket mode the "Testbetrieb:" marker is logged once, after all
                    ' positions.
                    If Testbetrieb = 1 Then Protokoll_Txt("Testbetrieb:")

                End If

                ' Summary mode prints the whole sale on one ticket from the grouped query read at
                ' the start. Unlike printers 2 and 3 there is no row-count check, so this ticket
                ' is printed even when that query returned no rows.
                If My.Settings.Dr1Einzelbon = False Then
                    Bon_TK.SetAlignment(EscPosPrinter.Alignment.Center)
                    BonImageNr = My.Settings.BonImageNr
                    If BonImageNr <> 0 Then
                        Bon_TK.PrintLogo(BonImageNr)
                    End If
                    If RegStatus < 10 Then
                        Bon_TK.WriteLine(" CYNOBEX FREEWARE ")
                        ' The summary banner adds an extra line feed after VERSION, which the
                        ' single tickets do not.
                        Bon_TK.WriteLine(" VERSION " & vbLf)
                    Else
                        If My.Settings.Bonkopf1aktiv Then Bon_TK.WriteLine(My.Settings.Bonkopf1)
                        If My.Settings.Bonkopf2aktiv Then Bon_TK.WriteLine(My.Settings.Bonkopf2)
                        If My.Settings.Bonkopf3aktiv Then Bon_TK.WriteLine(My.Settings.Bonkopf3)
                        If My.Settings.Bonkopf4aktiv Then
                            Bon_TK.WriteLine(My.Settings.Bonkopf4)
                            Bon_TK.WriteLine()
                        End If
                    End If
                    If Testbetrieb = 1 Then
                        Bon_TK.SetFontSize(2, 2)
                        Bon_TK.WriteLine("TESTBON")
                        Bon_TK.SetFontSize(0, 0)
                    End If
                    If My.Settings.BonKopf5aktiv = True Then
                        Bon_TK.SetFontSize(1, 0)
                        Bon_TK.WriteLine(My.Settings.BonKopf5)
                    End If

                    Bon_TK.SetFontSize(0, 0)
                    Bon_TK.SetEmphasized(False)
                    ' Right alignment applies to the separator, the table line and the article
                    ' lines that follow.
                    Bon_TK.SetAlignment(EscPosPrinter.Alignment.Right)
                    Bon_TK.WriteLine("------------------------------------------")
                    If My.Settings.BonFussKellner = True Then
                        Bon_TK.WriteLine("Tischnr: " & Tischnr)
                    End If
                    Bon_TK.SetAlignment(EscPosPrinter.Alignment.Right)

                    For Each Rechnungszeile In Rechnungsfuss.Rows
                        ' Zwischenraum holds the spacer that goes between the article and
                        ' the price. Its length comes from Leerzeichen applied to the
                        ' article-and-price text.
                        Zwischenraum = Leerzeichen(Rechnungszeile("Artikel") & Format(Rechnungszeile("Preis"), "##0.00") & " " & My.Settings.Währung)
                        ' The spacer is sized from article, price and currency, without the
                        ' quantity prefix. For Anzahl 2, Artikel "Cola" and Preis 5 the line is "2
                        ' x Cola", then the spacer, then "5.00 " and the currency setting; the
                        ' decimal separator follows the current culture.
                        Bon_TK.WriteLine(Rechnungszeile("Anzahl") & " x " & Rechnungszeile("Artikel") & Zwischenraum & Format(Rechnungszeile("Preis"), "##0.00") & " " & My.Settings.Währung)
                        ' Each summary line is logged with the sale-level BonID rather than
                        ' per-position ids.
                        If My.Settings.Dr1Einzelbon = False Then Protokoll_Txt("ID " & BonID & " " & Rechnungszeile("Anzahl") & "x " & Rechnungszeile("Artikel") & " " & Format(Rechnungszeile("Preis"), "##0.00") & My.Settings.Währung)
                    Next
                    If Testbetrieb = 1 Then Protokoll_Txt("Testbetrieb:")
                    Bon_TK.WriteLine("------------------------------------------")
                    ' GDSumme is read here as it stood when Drucken was called, since nothing
                    ' above changes it; the printer-2 and printer-3 summaries overwrite it later.
                    Bon_TK.WriteLine("Summe: " & Format(GDSumme, "##0.00") & " " & My.Settings.Währung)
                    Bon_TK.SetAlignment(EscPosPrinter.Alignment.Center)
                    Bon_TK.WriteLine()
                    If My.Settings.BonFussIDTime = True Then
                        ' Summary footers carry the single BonID of the sale instead of the
                        ' per-position id used on single tickets.
                        Bon_TK.WriteLine(TimeString & " " & "BonId " & BonID & "  " & Now.ToShortDateString)
                    End If
                    Bon_TK.SetAlignment(EscPosPrinter.Alignment.Center)
                    If My.Settings.BonFussKellner = True Then
                        If BedienungsNr = 100 Then
                            Bon_TK.WriteLine("Mitarbeiter: Hauptkasse")
                        Else
                            Bon_TK.WriteLine("Mitarbeiter: " & iAuth(1).ToString)
                        End If
                        Bon_TK.WriteLine()
                    End If
                    If My.Settings.Bonfuss1aktiv Then Bon_TK.WriteLine(My.Settings.Bonfuss1)
                    If My.Settings.Bonfuss2aktiv Then Bon_TK.WriteLine(My.Settings.Bonfuss2)
                    Bon_TK.WriteLine()
                    Bon_TK.WriteLine()
                    Bon_TK.WriteLine()
                    Bon_TK.WriteLine()
                    Bon_TK.CutPaper(True)

                    Dim buffer() As Byte = Bon_TK.GetCurrentBuffer()
                    ' The whole summary ticket goes to DruckerName1 as one raw document.
                    Using printer As New RawPrinter(My.Settings.DruckerName1)
                        Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Bon")
                            docstream.Write(buffer, 0, buffer.Length)
                        End Using
                    End Using

                End If
            End If

            '------------------------------------------------------------------------------------------------------------------------------------------------------------------Drucker 2

            sSQLString = "Select Artikel, EPreis, Sum(Anzahl) as Anzahl, Sum(Preis) as Preis  from Bon where DruckerId = 2 and BonNichtDrucken = 0 group by Artikel, EPreis, DruckerId "
            ' Groups the printer-2 positions by article and unit price, leaving out rows marked
            ' BonNichtDrucken, so one article sold at two prices yields two lines. The query runs
            ' even when printer 2 is switched off.
            AddAdapter9 = New OleDbDataAdapter(sSQLString, con)

            ' Unlike the first query, these opens and fills have no Finally; an OleDbException
            ' jumps to the Catch, which closes con.
            con.Open()
            ' Clear empties the DataSet before the refill, so Rechnungsfuss holds only this
            ' query's rows under the reused name "Table".
            AuswertAdp.Clear()
            AddAdapter9.Fill(AuswertAdp)
            con.Close()
            Rechnungsfuss = AuswertAdp.Tables("Table")

            ' Printer 2 builds into its own buffer Bon_KG and sends to DruckerName2.
            If My.Settings.Drucker2 = True Then
                Bon_KG.SetCodepage(EscPosPrinter.PrinterCodepage.Cp1252)

                '---------------------------------------------------------------------------------------------------------------- drucken ORDER PRINTING Küche ID2
                Zeile = 1

                If My.Settings.Dr2Einzelbon = True Then
                    For Each Dr_Zeile In TableRx.Rows
                        ' Only rows routed to printer 2 get a ticket, and rows whose GV_Typ
                        ' contains "Pfand" are skipped.
                        If CInt(Dr_Zeile("DruckerID")) = 2 AndAlso Not Dr_Zeile("GV_Typ").ToString.Contains("Pfand") Then

                            If My.Settings.Dr2Einartikelbon = True Then
                                Zeile = CInt(Dr_Zeile("Anzahl"))
                                If CInt(Dr_Zeile("BonNichtDrucken")) = 1 Then Zeile = 1
                            End If
                            For ii = 1 To Zeile

                                ' Suppressed rows are skipped here without a log entry, unlike
                                ' printer 1.
                                If CInt(Dr_Zeile("BonNichtDrucken")) = 1 Then Continue For
                                Bon_KG.SetEmphasized(True)    ' Einzelbon drucken
                                Bon_KG.SetAlignment(EscPosPrinter.Alignment.Center)
                                BonImageNr = My.Settings.BonImageNr
                                If BonImageNr <> 0 Then
                                    Bon_KG.PrintLogo(BonImageNr)
                                End If
                                If RegStatus < 10 Then
                                    Bon_KG.WriteLine(" CYNOBEX FREEWARE ")
                                    Bon_KG.WriteLine(" VERSION ")
                                Else
                                End If
                                If Testbetrieb = 1 Then
                                    Bon_KG.SetFontSize(2, 2)
                                    Bon_KG.WriteLine("TESTBON")
                                    Bon_KG.SetFontSize(0, 0)
                                End If
                                ' The printer-2 header text Dr2Bonkopf is switched by the same
                                ' BonKopf5aktiv flag as the counter's BonKopf5.
                                If My.Settings.BonKopf5aktiv = True Then
                                    Bon_KG.SetFontSize(1, 0)
                                    Bon_KG.WriteLine(My.Settings.Dr2Bonkopf)
                                End If
                                Bon_KG.SetFontSize(0, 0)
                                Bon_KG.SetEmphasized(False)
                                Bon_KG.WriteLine("------------------------------------------")

                                Bon_KG.SetEmphasized(True)    ' Einzelbon drucken

                                Bon_KG.SetFontSize(1, 0)
                                ' Printer-2 tickets show quantity and article only, with no price.
                                If My.Settings.Dr2Einartikelbon = True Then
                                    Bon_KG.WriteLine("1 x " & Dr_Zeile("Artikel"))
                                    Protokoll_Txt("Einartikelbon")
                                Else
                                    Bon_KG.WriteLine(Dr_Zeile("Anzahl") & "x " & Dr_Zeile("Artikel"))
                                End If
                                Bon_KG.SetEmphasized(False)
                                Bon_KG.SetFontSize(0, 0)
                                Bon_KG.WriteLine("------------------------------------------")
                                Bon_KG.SetAlignment(EscPosPrinter.Alignment.Center)
                                If My.Settings.BonFussIDTime = True Then
                                    Bon_KG.WriteLine("BonId " & Dr_Zeile("Bonid").ToString & "/" & Dr_Zeile("Bon_Nr").ToString & "-" & Dr_Zeile("Pos_Zeile").ToString & "  " & TimeString & " " & Now.ToShortDateString)
                                End If
                                If My.Settings.BonFussKellner = True Then
                                    If BedienungsNr = 100 Then
                                        Bon_KG.WriteLine("Mitarbeiter: Hauptkasse" & "   Tischnr: " & Tischnr)
                                    Else
                                        Bon_KG.WriteLine("Mitarbeiter: " & iAuth(1).ToString & "   Tischnr: " & Tischnr)
                                    End If
                                End If
                                Bon_KG.WriteLine()
                                Bon_KG.WriteLine()
                                Bon_KG.WriteLine()
                                Bon_KG.WriteLine()
                                Bon_KG.CutPaper(True)

                                Dim buffer() As Byte = Bon_KG.GetCurrentBuffer()
                                Using printer As New RawPrinter(My.Settings.DruckerName2)
                                    Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Bon")
                                        docstream.Write(buffer, 0, buffer.Length)
                                    End Using
                                End Using
                            Next ii
                        End If
                    Next
                End If

                ' The summary ticket is printed only when the grouped query found rows, so a sale
                ' with nothing for printer 2 produces no ticket. The summary query filters on
                ' DruckerId and BonNichtDrucken only, not on GV_Typ.
                If (My.Settings.Dr2Einzelbon = False) And (Rechnungsfuss.Rows.Count > 0) Then

                    Bon_KG.SetAlignment(EscPosPrinter.Alignment.Center)
                    BonImageNr = My.Settings.BonImageNr
                    If BonImageNr <> 0 Then
                        Bon_KG.PrintLogo(BonImageNr)
                    End If
                    If RegStatus < 10 Then
                        Bon_KG.WriteLine(" CYNOBEX FREEWARE ")
                        Bon_KG.WriteLine(" VERSION " & vbLf)
                    Else
                    End If
                    If Testbetrieb = 1 Then
                        Bon_KG.SetFontSize(2, 2)
                        Bon_KG.WriteLine("TESTBON")
                        Bon_KG.SetFontSize(0, 0)
                    End If
                    If My.Settings.BonKopf5aktiv = True Then
                        Bon_KG.SetFontSize(1, 0)
                        Bon_KG.WriteLine(My.Settings.Dr2Bonkopf)

                    End If
                    Bon_KG.SetFontSize(0, 0)
                    Bon_KG.SetEmphasized(False)
                    ' The kitchen summary is left-aligned, while the counter summary is
                    ' right-aligned.
                    Bon_KG.SetAlignment(EscPosPrinter.Alignment.Left)
                    Bon_KG.WriteLine("------------------------------------------")
                    If My.Settings.BonFussKellner = True Then
                        Bon_KG.WriteLine("Tischnr: " & Tischnr)
                    End If
                    Bon_KG.SetAlignment(EscPosPrinter.Alignment.Left)
                    ' The article list uses font size 0, 1; size 0, 0 is restored before the
                    ' footer.
                    Bon_KG.SetFontSize(0, 1)
                    ' GDSumme is reset and summed from this printer's rows with CSng. Lines of
                    ' 4.50 and 3.00 leave 7.50, and the sale total it held before is gone.
                    GDSumme = 0
                    For Each Rechnungszeile In Rechnungsfuss.Rows

                        Zwischenraum = Leerzeichen(Rechnungszeile("Artikel") & Format(Rechnungszeile("Preis"), "##0.00") & " " & My.Settings.Währung)
                        ' Kitchen lines print only quantity and article, for example "2 x Cola".
                        Bon_KG.WriteLine(Rechnungszeile("Anzahl") & " x " & Rechnungszeile("Artikel"))
                        GDSumme += CSng(Rechnungszeile("Preis"))
                    Next
                    If Testbetrieb = 1 Then Protokoll_Txt("Testbetrieb:")
                    Bon_KG.WriteLine("------------------------------------------")

                    Bon_KG.SetAlignment(EscPosPrinter.Alignment.Center)
                    Bon_KG.SetFontSize(0, 0)
                    If My.Settings.BonFussIDTime = True Then
                        ' The footer uses the sale's BonID, not a per-position id.
                        Bon_KG.WriteLine(TimeString & " " & "BonId " & BonID & "  " & Now.ToShortDateString)
                    End If
                    Bon_KG.SetAlignment(EscPosPrinter.Alignment.Center)
                    If My.Settings.BonFussKellner = True Then
                        If BedienungsNr = 100 Then
                            Bon_KG.WriteLine("Mitarbeiter: Hauptkasse")
                        Else
                            Bon_KG.WriteLine("Mitarbeiter: " & iAuth(1).ToString)
                        End If
                    End If
                    Bon_KG.WriteLine()
                    Bon_KG.WriteLine()
                    Bon_KG.WriteLine()
                    Bon_KG.WriteLine()
                    Bon_KG.CutPaper(True)
                    ' The summary goes to DruckerName2 as a single raw document.
                    Dim buffer() As Byte = Bon_KG.GetCurrentBuffer()
                    Using printer As New RawPrinter(My.Settings.DruckerName2)
                        Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Bon")
                            docstream.Write(buffer, 0, buffer.Length)
                        End Using
                    End Using

                End If
            End If
            '------------------------------------------------------------------------------------------------------------------------------------------------------------------Drucker 3

            sSQLString = "Select Artikel, EPreis, Sum(Anzahl) as Anzahl, Sum(Preis) as Preis  " & _
                         "from Bon where (DruckerId = 3 AND BonNichtDrucken=0) group by Artikel, EPreis, DruckerId "
            ' Same grouping as for printer 2, for rows routed to printer 3 and not marked
            ' BonNichtDrucken; it also runs whether or not printer 3 is on.
            AddAdapter9 = New OleDbDataAdapter(sSQLString, con)

            con.Open()
            AuswertAdp.Clear()
            AddAdapter9.Fill(AuswertAdp)
            con.Close()
            Rechnungsfuss = AuswertAdp.Tables("Table")

            ' Printer 3 follows the printer-2 pattern: buffer Bon_SO, printer DruckerName3, header
            ' text Dr3Bonkopf, and the same choice between single-ticket and summary modes.
            If My.Settings.Drucker3 = True Then
                Bon_SO.SetCodepage(EscPosPrinter.PrinterCodepage.Cp1252)
                '---------------------------------------------------------------------------------------------------------------- Drucker 3 ORDER_PRINT_TABLE


                Zeile = 1
                If My.Settings.Dr3Einzelbon = True Then
                    For Each Dr_Zeile In TableRx.Rows
                        ' Only rows routed to printer 3 get a ticket, and "Pfand" rows are skipped
                        ' as on printer 2.
                        If CInt(Dr_Zeile("DruckerID")) = 3 AndAlso Not Dr_Zeile("GV_Typ").ToString.Contains("Pfand") Then

                            If My.Settings.Dr3Einartikelbon = True Then
                                Zeile = CInt(Dr_Zeile("Anzahl"))
                                If CInt(Dr_Zeile("BonNichtDrucken")) = 1 Then Zeile = 1
                            End If
                            For ii = 1 To Zeile
                                ' Suppressed rows produce neither a ticket nor a log entry.
                                If CInt(Dr_Zeile("BonNichtDrucken")) = 1 Then Continue For
                                Bon_SO.SetEmphasized(True)
                                Bon_SO.SetAlignment(EscPosPrinter.Alignment.Center)
                                BonImageNr = My.Settings.BonImageNr
                                If BonImageNr <> 0 Then
                                    Bon_SO.PrintLogo(BonImageNr)
                                End If
                                If RegStatus < 10 Then
                                    Bon_SO.WriteLine(" CYNOBEX FREEWARE ")
                                    Bon_SO.WriteLine(" VERSION ")
                                Else
                                End If
                                If Testbetrieb = 1 Then
                                    Bon_SO.SetFontSize(2, 2)
                                    Bon_SO.WriteLine("TESTBON")
                                    Bon_SO.SetFontSize(0, 0)
                                End If
                                If My.Settings.BonKopf5aktiv = True Then
                                    Bon_SO.SetFontSize(1, 0)
                                    Bon_SO.WriteLine(My.Settings.Dr3Bonkopf)

                                End If
                                Bon_SO.SetFontSize(0, 0)
                                Bon_SO.SetEmphasized(False)
                                Bon_SO.WriteLine("------------------------------------------")  ' einzelbon oder nicht drucken

                                Bon_SO.SetEmphasized(True)
                                Bon_SO.SetFontSize(1, 0)
                                If My.Settings.Dr3Einartikelbon = True Then
                                    ' As on printer 2, single tickets carry no price.
                                    Bon_SO.WriteLine("1 x " & Dr_Zeile("Artikel"))

                                Else
                                    Bon_SO.WriteLine(Dr_Zeile("Anzahl") & "x " & Dr_Zeile("Artikel"))
                                End If
                                Bon_SO.SetEmphasized(False)
                                Bon_SO.SetFontSize(0, 0)
                                Bon_SO.WriteLine("------------------------------------------")
                                Bon_SO.SetAlignment(EscPosPrinter.Alignment.Center)
                                If My.Settings.BonFussIDTime = True Then
                                    Bon_SO.WriteLine("BonId " & Dr_Zeile("Bonid").ToString & "/" & Dr_Zeile("Bon_Nr").ToString & "-" & Dr_Zeile("Pos_Zeile").ToString & "  " & TimeString & " " & Now.ToShortDateString)
                                End If
                                If My.Settings.BonFussKellner = True Then
                                    If BedienungsNr = 100 Then
                                        Bon_SO.WriteLine("Mitarbeiter: Hauptkasse" & "   Tischnr: " & Tischnr)
                                    Else
                                        Bon_SO.WriteLine("Mitarbeiter: " & iAuth(1).ToString & "   Tischnr: " & Tischnr)
                                    End If
                                End If
                                Bon_SO.WriteLine()
                                Bon_SO.WriteLine()
                                Bon_SO.WriteLine()
                                Bon_SO.WriteLine()
                                Bon_SO.CutPaper(True)

                                Dim buffer() As Byte = Bon_SO.GetCurrentBuffer()
                                Using printer As New RawPrinter(My.Settings.DruckerName3)
                                    Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Bon")
                                        docstream.Write(buffer, 0, buffer.Length)
                                    End Using
                                End Using
                            Next
                        End If
                    Next

                    ' In single-ticket mode printer 3 logs "Testbetrieb:" once after all rows;
                    ' printer 2 does not.
                    If Testbetrieb = 1 Then Protokoll_Txt("Testbetrieb:")
                End If
                ' No summary ticket is printed when no rows are routed to printer 3.
                If (My.Settings.Dr3Einzelbon = False) And (Rechnungsfuss.Rows.Count > 0) Then
                    Bon_SO.SetAlignment(EscPosPrinter.Alignment.Center)
                    BonImageNr = My.Settings.BonImageNr
                    If BonImageNr <> 0 Then
                        Bon_SO.PrintLogo(BonImageNr)
                    End If
                    If RegStatus < 10 Then
                        Bon_SO.WriteLine(" CYNOBEX FREEWARE ")
                        Bon_SO.WriteLine(" VERSION " & vbLf)
                    Else

                    End If
                    If Testbetrieb = 1 Then
                        Bon_SO.SetFontSize(2, 2)
                        Bon_SO.WriteLine("TESTBON")
                        Bon_SO.SetFontSize(0, 0)
                    End If
                    If My.Settings.BonKopf5aktiv = True Then
                        Bon_SO.SetFontSize(1, 0)
                        Bon_SO.WriteLine(My.Settings.Dr3Bonkopf)
                    End If
                    Bon_SO.SetFontSize(0, 0)
                    Bon_SO.SetEmphasized(False)
                    Bon_SO.SetAlignment(EscPosPrinter.Alignment.Left)
                    Bon_SO.WriteLine("------------------------------------------")
                    If My.Settings.BonFussKellner = True Then
                        Bon_SO.WriteLine("Tischnr: " & Tischnr)
                    End If
                    Bon_SO.SetAlignment(EscPosPrinter.Alignment.Left)
                    Bon_SO.SetFontSize(0, 1)
                    ' GDSumme is overwritten again, so after Drucken returns it holds the
                    ' printer-3 total whenever this summary ran.
                    GDSumme = 0
                    For Each Rechnungszeile In Rechnungsfuss.Rows

                        Bon_SO.WriteLine(Rechnungszeile("Anzahl") & " x " & Rechnungszeile("Artikel"))

                        GDSumme += CSng(Rechnungszeile("Preis"))
                    Next

                    ' Ausgabe Drucker 3
                    If Testbetrieb = 1 Then Protokoll_Txt("Testbetrieb:")
                    ' Font size goes back to 0, 0 before the footer, as on the other tickets.
                    Bon_SO.SetFontSize(0, 0)
                    Bon_SO.WriteLine("------------------------------------------")
                    Bon_SO.SetAlignment(EscPosPrinter.Alignment.Center)
                    If My.Settings.BonFussIDTime = True Then
                        Bon_SO.WriteLine(TimeString & " " & "BonId " & BonID & "  " & Now.ToShortDateString)
                    End If
                    Bon_SO.SetAlignment(EscPosPrinter.Alignment.Center)
                    If My.Settings.BonFussKellner = True Then
                        If BedienungsNr = 100 Then
                            Bon_SO.WriteLine("Mitarbeiter: Hauptkasse")
                        Else
                            Bon_SO.WriteLine("Mitarbeiter: " & iAuth(1).ToString)
                        End If
                    End If
                    Bon_SO.WriteLine()
                    Bon_SO.WriteLine()
                    Bon_SO.WriteLine()
                    Bon_SO.WriteLine()
                    Bon_SO.CutPaper(True)

                    ' The summary goes to DruckerName3 as a single raw document.
                    Dim buffer() As Byte = Bon_SO.GetCurrentBuffer()
                    Using printer As New RawPrinter(My.Settings.DruckerName3)
                        Using docstream As RawPrinter.RawDocumentStream = printer.CreateDocument("Bon")
                            docstream.Write(buffer, 0, buffer.Length)
                        End Using
                    End Using

                End If
            End If


        Catch ex As OleDbException
            ' Only OleDbException is caught. con is closed here because the later opens have no
            ' Finally, and printers not reached yet get nothing; other exception types are not
            ' caught here.
            con.Close()
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Try
        End Try

    End Sub
End Class
