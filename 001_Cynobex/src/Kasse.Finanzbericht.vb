' Builds the Z closing report as a PDF with MigraDoc and PDFsharp from the booking table whose
' name is passed in. Z_PDF_Gesamtfinanzbericht first writes a header from My.Settings and from the
' first and last rows of dsGesamt's Gesamt table. It then runs one grouped query after another
' against con, each into the same DataTable DT, and turns each result into a bordered table that
' ends in a totals row. The sections cover overall sales, the cash opening and closing balances,
' cash and non-cash sales with their deposit shares, sales per tax rate, optional per-waiter
' sales, test bookings and the key layout. The finished document is rendered, saved under My
' Documents and handed to a viewer.
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering

Partial Public Class Kasse
    Inherits Form

    ''' <summary>
    ''' BTabelle is concatenated into every FROM clause as a table name. It must therefore name a
    ''' table with the columns Artikel, Anzahl, EPreis, Preis, MwSt, Test_Bit, Tastennr,
    ''' Zahlart_Typ, GV_TYP, Bednr and USt_ID used below. Rows with Test_Bit = 0 are the real
    ''' bookings in every figure; Test_Bit = 1 rows appear only in the test section near the end.
    ''' </summary>
    Private Sub Z_PDF_Gesamtfinanzbericht(BTabelle As String)
        ' PDFsharp's font resolver is process-wide. The Nothing check installs a PdfSchriften
        ' instance only on the first report, and later reports reuse it. It must be in place
        ' before RenderDocument measures any text.
        If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfSchriften()
        'Abfrage für die Datenzeilen
        Dim sql As String = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where (Test_Bit = 0) and (Tastennr > 0) Group By Artikel, EPreis"
        ' Every article query in this method selects the same five columns in the same order:
        ' Artikel, Anzahl, EPreis, Preis, MwSt. The loops therefore read I(1) as the count, I(3)
        ' as the price sum and I(4) as the tax sum. Tastennr > 0 selects key bookings, while
        ' Tastennr = 0 rows are the ones the cash section later reports as opening change.
        Dim sql2 As String = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where (Test_Bit = 0) and (Tastennr = 0) Group By Artikel, EPreis"
        Dim da As New OleDb.OleDbDataAdapter(sql, con)
        Dim DTSbuch As New DataSet
        Dim da2 As New OleDb.OleDbDataAdapter(sql2, con)
        Dim DTSbuch2 As New DataSet
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(sql, con)
        Dim I As DataRow
        ' summgehtnet accumulates the Preis column I(3) and summ the MwSt column I(4). Both are
        ' reset before each summing section, and each totals row prints summ under USt and
        ' summgehtnet under Preis.
        Dim summgehtnet As Double = 0.0
        Dim summ As Double = 0.0

        ' DataAdapter.Fill opens con itself when it is closed and closes it again afterwards, so
        ' this first query needs no Open. The later queries open and close con explicitly around
        ' each Fill.
        da.Fill(DTSbuch)
        ' Fill names its first result table "Table". DT then stays the single working table for
        ' every later section, which clears its rows and fills it again.
        Dim DT As DataTable = DTSbuch.Tables("Table")
        ' dsGesamt must already hold a Gesamt table. Its first and last rows supply the receipt
        ' range in the header, so the row order decides which receipt counts as first and which as
        ' last.
        Dim dt_g2 As DataTable = dsGesamt.Tables("Gesamt")

        'MigraDoc
        Dim doc As New Document()
        ' Only this one section is ever added, so Section and doc.LastSection refer to the same
        ' object throughout the method, and all blocks follow each other in it.
        Dim Section As Section = doc.AddSection()
        Dim Bon_ID_end As String = ""
        Dim ErsteBon_ID As String = ""
        Dim uhrzeit_ende As String = ""
        Dim uhrzeit_anfang As String = ""
        Dim datum_ende As String = ""
        Dim datum_anfang As String = ""

        ' With no rows in Gesamt the six strings stay empty, and the header prints only the
        ' labels, e.g. "Erste Bon_ID:  vom  um ".
        If dt_g2.Rows.Count <> 0 Then
            Dim letzteSpalte As Integer = dt_g2.Rows.Count - 1
            Bon_ID_end = dt_g2.Rows(letzteSpalte).Item("Bon_ID").ToString
            ErsteBon_ID = dt_g2.Rows(0).Item("Bon_ID").ToString
            uhrzeit_ende = dt_g2.Rows(letzteSpalte).Item("Uhrzeit").ToString
            uhrzeit_anfang = dt_g2.Rows(0).Item("Uhrzeit").ToString
            datum_ende = dt_g2.Rows(letzteSpalte).Item("Datum").ToString
            datum_anfang = dt_g2.Rows(0).Item("Datum").ToString
        End If

        '_____________________________
        doc.Info.Title = "Z-Gesamtfinanzbericht"
        doc.Info.Subject = "Z-Gesamtfinanzbericht"
        doc.Info.Author = "CynoBex-Bonkassensystem von www.pos-anbieter.example"

        'Styles
        Dim style As Style = doc.Styles("Normal")
        style.Font.Name = "Arial"

        ' Heading1 is used for the title paragraph. Heading2 is passed by name to each
        ' AddParagraph call that starts a block below.
        style = doc.Styles("Heading1")
        style.Font.Name = "Arial"
        style.Font.Size = 16
        style.Font.Bold = True

        style = doc.Styles("Heading2")
        style.Font.Name = "Arial"
        style.Font.Size = 10
        style.Font.Bold = True

        style = doc.Styles("Heading3")
        style.Font.Name = "Arial"
        style.Font.Size = 10
        style.Font.Bold = True

        ' Paragraph is never reassigned, so it refers to this title paragraph for the whole
        ' method, including each later Paragraph.Format.Shading line.
        Dim Paragraph As Paragraph = Section.AddParagraph("Z-Gesamtfinanzbericht")
        Paragraph.Format.Shading.Color = Colors.LightGray
        Paragraph.Style = "Heading1"
        Paragraph.Format.Alignment = ParagraphAlignment.Center
        '_____________________________
        doc.LastSection.AddParagraph("Z-Abschluß Nr. " & My.Settings.Z_NR & " vom " & Now.ToShortDateString & " " & TimeString, "Heading2")
        ' Empty AddParagraph calls here and throughout insert blank lines between blocks.
        Section.AddParagraph()
        Section.AddParagraph("Erste Bon_ID: " + ErsteBon_ID + " vom " + datum_anfang + " um " + uhrzeit_anfang)
        Section.AddParagraph("Letzte Bon_ID: " + Bon_ID_end + " vom " + datum_ende + " um " + uhrzeit_ende)
        Section.AddParagraph()
        ' The TSE block depends only on My.Settings.TSEaktiv. The serial number comes from the
        ' TSESeriennummer member of this class and is printed only in the active case.
        If My.Settings.TSEaktiv = True Then
            Section.AddParagraph("TSE aktiv!")
            Section.AddParagraph("TSE SerNr. " & TSESeriennummer)
        Else
            Section.AddParagraph("TSE inaktiv!")
        End If

        Section.AddParagraph()
        doc.LastSection.AddParagraph(My.Settings.Unternehmen, "Heading2")
        doc.LastSection.AddParagraph(My.Settings.Straße, "Heading2")
        doc.LastSection.AddParagraph(My.Settings.Postleitzahl + " " + My.Settings.Ort, "Heading2")
        doc.LastSection.AddParagraph()

        doc.LastSection.AddParagraph("Steuernr: " + My.Settings.Steuernr)
        doc.LastSection.AddParagraph("UStID: " + My.Settings.USTID)
        doc.LastSection.AddParagraph()
        doc.LastSection.AddParagraph()



        doc.LastSection.AddParagraph("Kassendaten:", "Heading2")
        Dim table As Table = Section.AddTable()
        table.Style = "table"

        ' Every table in the report repeats this border setup: 0.25 pt silver lines with 0.5 pt
        ' left and right edges, and no left indent. A plain Double converts to a MigraDoc Unit in
        ' points.
        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Two 5 cm columns, 10 cm in all, hold a label and its value. Seven rows follow, each
        ' filled straight from My.Settings without formatting.
        Dim column As Column = table.AddColumn("5cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("5cm")
        column.Format.Alignment = ParagraphAlignment.Left

        Dim row As Row = table.AddRow()
        row.HeadingFormat = False

        row.Cells(0).AddParagraph("DFKA Taxonomie Version:")
        row.Cells(1).AddParagraph(My.Settings.DFKA_Version)

        row = table.AddRow()
        row.Cells(0).AddParagraph("Kassenmarke:")
        row.Cells(1).AddParagraph(My.Settings.Kassenmarke)

        row = table.AddRow()
        row.Cells(0).AddParagraph("Kassenmodel:")
        row.Cells(1).AddParagraph(My.Settings.Kassenmodel)
        row = table.AddRow()
        row.Cells(0).AddParagraph("Kassen Seriennr:")
        row.Cells(1).AddParagraph(My.Settings.KassenSerNr)
        row = table.AddRow()
        row.Cells(0).AddParagraph("Z-Kassen ID:")
        row.Cells(1).AddParagraph(My.Settings.Z_KASSE_ID)
        row = table.AddRow()
        row.Cells(0).AddParagraph("Kassen-Software:")
        row.Cells(1).AddParagraph(My.Settings.Softwaremarke)
        row = table.AddRow()
        row.Cells(0).AddParagraph("Softwareversion:")
        row.Cells(1).AddParagraph(My.Settings.Softwareversion)

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        ' Gesamtumsatz lists key bookings grouped by article and unit price. The same article sold
        ' at two prices therefore yields two rows.
        doc.LastSection.AddParagraph("Gesamtumsatz in " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        ' The widths 2 + 8 + 2 + 2 + 2 add up to 16 cm. Each article table below reuses this
        ' five-column layout in the order Anzahl, Artikel, E-Preis, USt, Preis.
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Anzahl")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("E-Preis")
        row.Cells(3).AddParagraph("USt")
        row.Cells(4).AddParagraph("Preis")
        row.HeadingFormat = False

        ' Each DT row becomes one table row. The result order and the column order differ: I(4),
        ' the tax sum, goes to the USt cell 3, and I(3), the price sum, goes to the Preis cell 4.
        For Each I In DT.Rows
            row = table.AddRow()
            row.Cells(0).AddParagraph(I(1))
            row.Cells(1).AddParagraph(I("Artikel"))
            ' The format ##0.00 pads to two decimals without thousands grouping and uses the
            ' current culture's decimal separator. For example, 1234.5 prints as 1234.50 and 0.456
            ' as 0.46.
            row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
            row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
            row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)

        Next I
        ' The unlabeled last row carries the totals under USt and Preis. With no rows in DT it
        ' shows 0.00 in both cells.
        row = table.AddRow()
        row.Cells(3).AddParagraph(Format(summ, "##0.00"))
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))


        'Barumsatz

        sql = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where Test_Bit = 0 AND Zahlart_Typ = 'Bar' AND Tastennr = 0 Group By Artikel, EPreis"

        ' The opening change is taken from cash rows with Tastennr = 0. The connection is opened
        ' explicitly here and closed right after Fill, and the same pattern repeats for every
        ' later query.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        ' Clear empties DT but keeps its columns; without it, the previous section's rows would be
        ' listed and summed again. Fill then maps the result columns onto DT's columns by name.
        DT.Clear()
        da.Fill(DT)
        con.Close()

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        doc.LastSection.AddParagraph("BAR Anfangsbestand (Wechselgeld) " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        row.HeadingFormat = False

        ' Both sums restart at zero. summgehtnet ends as the opening balance, e.g. change bookings
        ' of 100.00 and 50.00 give 150.00.
        summgehtnet = 0.0
        summ = 0.0
        For Each I In DT.Rows
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I
        ' The opening-balance table has no heading row and only this one row, with the label in
        ' cell 1 and the amount in cell 4.
        row = table.AddRow()
        row.Cells(1).AddParagraph("Barkassenanfangsstand")
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))

        'Kassenendstand BAR

        sql = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where Test_Bit = 0 AND Zahlart_Typ = 'Bar'  Group By Artikel, EPreis"

        ' The closing-balance query takes every cash row regardless of Tastennr, so it adds
        ' opening change and cash sales. With 150.00 opening change and 320.40 of cash key sales,
        ' it prints 470.40.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        DT.Clear()
        da.Fill(DT)
        con.Close()

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        doc.LastSection.AddParagraph("BAR Kassenendstand " + My.Settings.Währung + ":", "Heading2")

        summgehtnet = 0.0
        summ = 0.0

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        row.HeadingFormat = False

        For Each I In DT.Rows
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I
        ' As with the opening balance, only the Preis sum is printed, here with explicitly empty
        ' cells around the label and amount.
        row = table.AddRow()
        row.Cells(0).AddParagraph("")
        row.Cells(1).AddParagraph("Barkassenendstand")
        row.Cells(2).AddParagraph("")
        row.Cells(3).AddParagraph("")
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))

        'BarUmsatz ohne Wechselgeld

        sql = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where Test_Bit = 0 AND Zahlart_Typ = 'Bar' AND Tastennr > 0 Group By Artikel, EPreis"

        ' BAR Umsatz keeps only Tastennr > 0, which leaves out the opening change that the closing
        ' balance above includes. It is listed item by item with a heading row and totals.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        DT.Clear()
        da.Fill(DT)
        con.Close()

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        doc.LastSection.AddParagraph("BAR Umsatz in " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Anzahl")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("E-Preis")
        row.Cells(3).AddParagraph("USt")
        row.Cells(4).AddParagraph("Preis")
        row.HeadingFormat = False

        summgehtnet = 0.0
        summ = 0.0
        For Each I In DT.Rows
            row = table.AddRow()
            row.Cells(0).AddParagraph(I(1))
            row.Cells(1).AddParagraph(I("Artikel"))
            row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
            row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
            row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I
        row = table.AddRow()
        row.Cells(3).AddParagraph(Format(summ, "##0.00"))
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))
        '____________________________________________________________________

        'Davon BAR Pfand

        sql = "Select Artikel, sum(Anzahl) As Anzahl, EPreis, sum(Preis) As Preis, sum(MwSt) As MwSt From " + BTabelle + " where Test_Bit = 0 And Zahlart_Typ = 'Bar' AND (GV_TYP = 'Pfand' OR GV_TYP = 'PfandRueckzahlung') Group By Artikel, EPreis"

        ' The deposit block filters on GV_TYP instead of Tastennr. Its rows are a subset of the
        ' cash rows, already counted in the closing balance, and not an extra amount.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        DT.Clear()
        da.Fill(DT)
        con.Close()

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        doc.LastSection.AddParagraph("davon BAR Pfand in " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Anzahl")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("E-Preis")
        row.Cells(3).AddParagraph("USt")
        row.Cells(4).AddParagraph("Preis")
        row.HeadingFormat = False

        ' The sums restart here, so this totals row covers only Pfand and PfandRueckzahlung rows
        ' paid in cash.
        summgehtnet = 0.0
        summ = 0.0
        For Each I In DT.Rows
            row = table.AddRow()
            row.Cells(0).AddParagraph(I(1))
            row.Cells(1).AddParagraph(I("Artikel"))
            row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
            row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
            row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I

        row = table.AddRow()

        row.Cells(3).AddParagraph(Format(summ, "##0.00"))
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))
        '___________________________________________________
        'UNBAR Umsatz Gesamt

        sql = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where Test_Bit = 0 And Zahlart_Typ = 'Unbar' Group By Artikel, EPreis"
        ' The UNBAR query has no Tastennr filter, so every non-test row with Zahlart_Typ 'Unbar'
        ' is counted, whatever its key number.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        DT.Clear()
        da.Fill(DT)
        con.Close()

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        doc.LastSection.AddParagraph("UNBAR Umsatz in " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Anzahl")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("E-Preis")
        row.Cells(3).AddParagraph("USt")
        row.Cells(4).AddParagraph("Preis")
        row.HeadingFormat = False

        summgehtnet = 0.0
        summ = 0.0
        For Each I In DT.Rows
            row = table.AddRow()
            row.Cells(0).AddParagraph(I(1))
            row.Cells(1).AddParagraph(I("Artikel"))
            row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
            row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
            row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I
        row = table.AddRow()

        row.Cells(3).AddParagraph(Format(summ, "##0.00"))
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))
        '____________________________________________________________
        'Davon UNBAR Pfand
        sql = "Select Artikel, sum(Anzahl) As Anzahl, EPreis, sum(Preis) As Preis, sum(MwSt) As MwSt From " + BTabelle + " where Test_Bit = 0 And Zahlart_Typ = 'Unbar' AND (GV_TYP = 'Pfand' OR GV_TYP = 'PfandRueckzahlung') Group By Artikel, EPreis"
        ' The rows listed here come from the same Unbar rows as the total above, narrowed to the
        ' two deposit transaction types.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        DT.Clear()
        da.Fill(DT)
        con.Close()

        Section.AddParagraph()
        Section.AddParagraph()

        Paragraph.Format.Shading.Color = Colors.LightGray
        doc.LastSection.AddParagraph("davon UNBAR Pfand in " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Anzahl")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("E-Preis")
        row.Cells(3).AddParagraph("USt")
        row.Cells(4).AddParagraph("Preis")
        row.HeadingFormat = False

        summgehtnet = 0.0
        summ = 0.0
        For Each I In DT.Rows
            row = table.AddRow()
            row.Cells(0).AddParagraph(I(1))
            row.Cells(1).AddParagraph(I("Artikel"))
            row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
            row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
            row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I

        row = table.AddRow()

        row.Cells(3).AddParagraph(Format(summ, "##0.00"))
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))

        '__________________________________________________________
        'Umsatz nach Steuersätzen
        sql = "Select USt_ID, Prozent ," + _
              "Round(Sum(Preis), 5) as Z_UMS_BRUTTO, " + _
              "Round(Round(Sum(Preis), 5) - Round(Sum(MwSt),5),5) as Z_UMS_NETTO ," + _
              "Round(Sum(MwSt),5) as Z_UST From " + _
              BTabelle + " inner join USt on " + BTabelle + ".USt_ID = USt.UStID " + _
              "where Test_Bit=0 AND Tastennr > 0 group by  USt_ID, Prozent"
        ' The query groups key bookings by tax ID and percentage, joining USt on USt_ID = UStID,
        ' so bookings whose USt_ID has no match in USt drop out of this table. Netto is gross
        ' minus tax, each rounded to five places first, e.g. 119.00 gross and 19.00 tax give
        ' 100.00 netto.
        con.Open()
        da = New OleDb.OleDbDataAdapter(sql, con)
        DT.Clear()
        ' Fill adds USt_ID, Prozent and the three amount columns to DT's schema, after the article
        ' columns already in place. This loop therefore reads by name, and the later article loops
        ' still find Anzahl, Preis and MwSt at positions 1, 3 and 4.
        da.Fill(DT)
        con.Close()


        ' In this section, summUms_Brutto sums the gross column, summUst_Prozent sums the netto
        ' column and summ sums the tax column.
        Dim summUms_Brutto As Double = 0.0
        Dim summUst_Prozent As Double = 0.0
        summ = 0.0

        Section.AddParagraph()
        Section.AddParagraph()

        doc.LastSection.AddParagraph("Umsatz nach USt Sätze " + My.Settings.Währung + ":", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' The widths 2 + 3 + 5 + 3 + 3 again add up to 16 cm, with every column right-aligned for
        ' figures.
        column = table.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("5cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("USt-Satz")
        row.Cells(1).AddParagraph("USt-Prozent")
        row.Cells(2).AddParagraph("Umsatz-Brutto")
        row.Cells(3).AddParagraph("Umsatz-Netto")
        row.Cells(4).AddParagraph("USt")
        row.HeadingFormat = False

        For Each I In DT.Rows

            row = table.AddRow()
            row.Cells(0).AddParagraph(I("USt_ID"))
            ' Prozent is printed as stored with " %" appended, e.g. 19 becomes "19 %". The amounts
            ' use three decimals, so 7.4567 prints as 7.457.
            row.Cells(1).AddParagraph(I("Prozent") & " %")
            row.Cells(2).AddParagraph(Format(I("Z_UMS_BRUTTO"), "##0.000"))
            row.Cells(3).AddParagraph(Format(I("Z_UMS_NETTO"), "##0.000"))
            row.Cells(4).AddParagraph(Format(I("Z_UST"), "##0.000"))
            summUms_Brutto += I("Z_UMS_BRUTTO")
            summUst_Prozent += I("Z_UMS_NETTO")
            summ = summ + I("Z_UST")
        Next I

        ' The totals row has no label and fills only the three amount cells, also with three
        ' decimals.
        row = table.AddRow()
        row.Cells(2).AddParagraph(Format(summUms_Brutto, "##0.000"))
        row.Cells(3).AddParagraph(Format(summUst_Prozent, "##0.000"))
        row.Cells(4).AddParagraph(Format(summ, "##0.000"))

        ' Per-waiter sections appear only when KellnerAnz is above 1. Waiter numbers run from 1 to
        ' KellnerAnz inclusive and are compared with Bednr.
        If KellnerAnz > 1 Then
            For KellnerNr As Integer = 1 To KellnerAnz
                ' Schluesseldaten returns an array for the waiter number. Only element 1 is used,
                ' in the section caption.
                Dim Array1 As Array = Schluesseldaten(KellnerNr)

                'Umsatz Kellner
                sql = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where Test_Bit = 0 AND Bednr = " & KellnerNr & " Group By Artikel, EPreis"
                ' The waiter query has no Tastennr or payment-type filter, so it includes every
                ' non-test row booked under that number.
                con.Open()
                da = New OleDb.OleDbDataAdapter(sql, con)
                DT.Clear()
                da.Fill(DT)
                con.Close()

                ' A waiter without bookings gets no section at all; the empty Then branch only
                ' skips to the next number.
                If DT.Rows.Count = 0 Then
                Else

                    Section.AddParagraph()
                    Section.AddParagraph()

                    Paragraph.Format.Shading.Color = Colors.LightGray
                    doc.LastSection.AddParagraph("davon Kellner " & KellnerNr & " - " & Array1(1) & " Umsatz in " & My.Settings.Währung & ":", "Heading2")

                    table = Section.AddTable()
                    table.Style = "table"

                    table.Borders.Color = Colors.Silver
                    table.Borders.Width = 0.25
                    table.Borders.Left.Width = 0.5
                    table.Borders.Right.Width = 0.5
                    table.Rows.LeftIndent = 0

                    ' Before you can add a row, you must define the columns
                    column = table.AddColumn("2cm")
                    column.Format.Alignment = ParagraphAlignment.Right

                    column = table.AddColumn("8cm")
                    column.Format.Alignment = ParagraphAlignment.Left

                    column = table.AddColumn("2cm")
                    column.Format.Alignment = ParagraphAlignment.Right

                    column = table.AddColumn("2cm")
                    column.Format.Alignment = ParagraphAlignment.Right

                    column = table.AddColumn("2cm")
                    column.Format.Alignment = ParagraphAlignment.Right

                    ' Überschrift
                    row = table.AddRow()
                    row.HeadingFormat = True
                    row.Cells(0).AddParagraph("Anzahl")
                    row.Cells(1).AddParagraph("Artikel")
                    row.Cells(2).AddParagraph("E-Preis")
                    row.Cells(3).AddParagraph("USt")
                    row.Cells(4).AddParagraph("Preis")
                    row.HeadingFormat = False

                    ' The sums restart for each waiter, so each totals row covers only that
                    ' waiter's rows.
                    summgehtnet = 0.0
                    summ = 0.0

                    For Each I In DT.Rows
                        row = table.AddRow()
                        row.Cells(0).AddParagraph(I(1))
                        row.Cells(1).AddParagraph(I("Artikel"))
                        row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
                        row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
                        row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
                        summgehtnet = summgehtnet + I(3)
                        summ = summ + I(4)


                    Next I
                    row = table.AddRow()

                    row.Cells(3).AddParagraph(Format(summ, "##0.00"))
                    row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))
                End If

            Next KellnerNr

        End If

        ' A database error here shows a warning box instead of ending the report. The handler
        ' closes con, so the next Open does not meet an already open connection.
        Try

            'Teststornos aufrufen
            sql = "Select Artikel, sum(Anzahl) as Anzahl, EPreis, sum(Preis) as Preis, sum(MwSt) as MwSt From " + BTabelle + " where Test_Bit = 1 Group By Artikel, EPreis"
            ' Test_Bit = 1 rows, which every figure above excludes, are listed here with their own
            ' totals.
            con.Open()
            da = New OleDb.OleDbDataAdapter(sql, con)
            DT.Clear()
            da.Fill(DT)
            con.Close()

        Catch ex As Exception

            MessageBox.Show(ex.Message, "SQL-Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            con.Close()
        End Try

        summgehtnet = 0.0
        summ = 0.0


        Section.AddParagraph()
        Section.AddParagraph()

        ' The test section is always added. Without test rows it shows only the heading row and a
        ' totals row of 0.00.
        doc.LastSection.AddParagraph("Artikel im Testbetrieb!", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("8cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Anzahl")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("E-Preis")
        row.Cells(3).AddParagraph("USt")
        row.Cells(4).AddParagraph("Preis")
        row.HeadingFormat = False

        For Each I In DT.Rows
            row = table.AddRow()
            row.Cells(0).AddParagraph(I(1))
            row.Cells(1).AddParagraph(I("Artikel"))
            row.Cells(2).AddParagraph(Format(I("EPreis"), "##0.00"))
            row.Cells(3).AddParagraph(Format(I(4), "##0.00"))
            row.Cells(4).AddParagraph(Format(I(3), "##0.00"))
            summgehtnet = summgehtnet + I(3)
            summ = summ + I(4)


        Next I
        row = table.AddRow()

        row.Cells(3).AddParagraph(Format(summ, "##0.00"))
        row.Cells(4).AddParagraph(Format(summgehtnet, "##0.00"))

        Try

            ' The key layout comes from Tastenbelegung, not from BTabelle. The alias GehtNet
            ' places the key price in a column of its own, while Artikel and MwSt fill DT's
            ' existing columns of those names.
            sql = "Select Taste, Artikel, Preis as GehtNet, Farbe, Aktiv, BonNichtDrucken, MwSt, UStID, Pfand from Tastenbelegung"
            con.Open()
            Dim daTasten As New OleDb.OleDbDataAdapter(sql, con)
            DT.Clear()
            daTasten.Fill(DT)
            con.Close()

        Catch ex As Exception
            ' As above, the handler closes con and lets the report go on to the key table.
            MessageBox.Show(ex.Message, "SQL-Fehler", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            con.Close()
        End Try

        summgehtnet = 0.0
        summ = 0.0


        Section.AddParagraph()
        Section.AddParagraph()

        doc.LastSection.AddParagraph("Tastenbelegung", "Heading2")

        table = Section.AddTable()
        table.Style = "table"

        table.Borders.Color = Colors.Silver
        table.Borders.Width = 0.25
        table.Borders.Left.Width = 0.5
        table.Borders.Right.Width = 0.5
        table.Rows.LeftIndent = 0

        ' Before you can add a row, you must define the columns
        column = table.AddColumn("1cm")
        ' Nine columns, 1 + 3 + 1.5 + 2 + 1.5 + 2 + 2 + 1.5 + 2 = 16.5 cm, match the nine selected
        ' fields one to one.
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("3cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("1.5cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Left

        column = table.AddColumn("1.5cm")
        column.Format.Alignment = ParagraphAlignment.Center

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Right

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Center

        column = table.AddColumn("1.5cm")
        column.Format.Alignment = ParagraphAlignment.Center

        column = table.AddColumn("2cm")
        column.Format.Alignment = ParagraphAlignment.Center

        ' Überschrift
        row = table.AddRow()
        row.HeadingFormat = True
        row.Cells(0).AddParagraph("Taste")
        row.Cells(1).AddParagraph("Artikel")
        row.Cells(2).AddParagraph("Preis")
        row.Cells(3).AddParagraph("Farbe")
        row.Cells(4).AddParagraph("Aktiv")
        row.Cells(5).AddParagraph("Steuer-Satz")
        row.Cells(6).AddParagraph("Nicht drucken")
        row.Cells(7).AddParagraph("UStID")
        row.Cells(8).AddParagraph("Pfand")
        row.HeadingFormat = False

        ' One row per key is added and no totals row follows, since these values are settings and
        ' not sums.
        For Each I In DT.Rows


            row = table.AddRow()
            row.Cells(0).AddParagraph(I("Taste"))
            row.Cells(1).AddParagraph(I("Artikel"))
            ' Calling ToString turns a DBNull in GehtNet, Farbe or UStID into an empty cell.
            ' Taste, Artikel, Aktiv, BonNichtDrucken and Pfand are passed as stored.
            row.Cells(2).AddParagraph(I("GehtNet").ToString)
            row.Cells(3).AddParagraph(I("Farbe").ToString)
            row.Cells(4).AddParagraph(I("Aktiv"))
            ' MwSt is printed with #0.0 and a percent sign, so 7 becomes 7.0% with the current
            ' culture's separator. A NULL leaves the cell empty.
            If IsDBNull(I("MwSt")) Then
                row.Cells(5).AddParagraph()
            Else
                row.Cells(5).AddParagraph(Format(I("MwSt"), "#0.0") + "%")
            End If
            row.Cells(6).AddParagraph(I("BonNichtDrucken"))
            row.Cells(7).AddParagraph(I("UStID").ToString)
            row.Cells(8).AddParagraph(I("Pfand"))

        Next I


        'Rendering

        Dim renderer As New PdfDocumentRenderer()
        renderer.Document = doc
        ' RenderDocument lays out the whole MigraDoc document into renderer.PdfDocument, which is
        ' then saved under My Documents\Cynobex2\Finanzberichte. The file name joins Z_NR,
        ' DateString and the unpadded hour, minute and second. For example, Z number 42 at 9:05:03
        ' ends in "_9-5-3.pdf" after the date.
        renderer.RenderDocument()

        'my computer
        Dim Filename As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\Cynobex2\" + "Finanzberichte\" + "Z-Abschluß_Nr_" & My.Settings.Z_NR & "_" & DateString & "_" & Hour(Now) & "-" & Minute(Now) & "-" & Second(Now) & ".pdf"
        ' Save the document...
        renderer.PdfDocument.Save(Filename)
        '...and start a viewer. Mono cannot hand a document to a viewer and throws; the report is saved all the same.
        Try
            ' Process.Start with a file path asks the shell to open the PDF in the program
            ' associated with it. A Win32Exception is logged through Protokoll_Txt, and the method
            ' then ends normally.
            Process.Start(Filename)
        Catch ex As System.ComponentModel.Win32Exception
            Protokoll_Txt("PDF-Anzeige: " & ex.Message)
        End Try
    End Sub
End Class
