' Copies the items of the current bon into a sales table for the main register or for one of ten
' waiters, and saves them through OleDb data adapters. Each method walks the rows of the "Bon"
' table in dsBon and skips any row whose Test_Bit is not 0. For each remaining row it builds a new
' row stamped with BedienungsNr and the current time and date, copies the item fields across, and
' then calls its adapter's Update to insert the new rows. UpdateHauptkasse also keeps the running
' total GesamteinnahmeHauptk and writes it into each row's Summe. All methods open and close the
' shared connection con, and Open throws if con is already open, so these methods must run one at
' a time.
Imports System
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
Imports System.Drawing.Printing.PrinterSettings
Imports MigraDoc.DocumentObjectModel   'Ergänzt wegen Bondruck !!!
Imports MigraDoc.DocumentObjectModel.Styles
Imports MigraDoc.DocumentObjectModel.Tables
Imports MigraDoc.Rendering

Partial Public Class Kasse
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Writes the bon to table Bedienung100 through daHauptkasse. Unlike UpdateBed1 to UpdateBed10,
    ''' it also adds each copied Preis to the class field GesamteinnahmeHauptk and stores the new
    ''' total in Summe, so the total carries over from one call to the next.
    ''' </summary>
    Private Sub UpdateHauptkasse()
        ' Creating the command builder attaches it to daHauptkasse, so that Update can generate
        ' the INSERT command from the adapter's select command. The variable is never read again,
        ' but the builder has to exist before Update runs.
        Dim cbMyDACommands As New OleDbCommandBuilder(daHauptkasse)
        ' The bon rows are only read here, neither changed nor removed, so the same bon can still
        ' be copied by another method afterwards.
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drHauptkasse As DataRow = Nothing

        Try
            ' If opening fails, the OleDbException goes to the Catch block, no rows are built, and
            ' GesamteinnahmeHauptk stays unchanged.
            con.Open()

            For Each drBon In ds_Bon.Rows

                ' Only rows with Test_Bit = 0 are stored. For example, a bon with three rows, one
                ' of them with Test_Bit = 1, adds two rows here and raises the total by the Preis
                ' of those two only.
                If CInt(drBon("Test_Bit")) = 0 Then
                    drHauptkasse = dsHauptkasse.Tables("Bedienung100").NewRow()
                    ' Every row of one call gets the same BedienungsNr, whatever its value is at
                    ' the time of the call.
                    drHauptkasse("Bednr") = BedienungsNr
                    ' The bon's BonId becomes the running number, so a row in the target table can
                    ' be matched to its bon row.
                    drHauptkasse("LaufNr") = drBon("BonId")
                    ' Time and date are stored as strings in the current culture's format, and Now
                    ' is read for each row, so rows of one bon can differ by a second.
                    drHauptkasse("Uhrzeit") = Now.ToLongTimeString()
                    drHauptkasse("Datum") = Now.ToShortDateString()
                    drHauptkasse("Anzahl") = drBon("Anzahl")
                    drHauptkasse("Tastennr") = drBon("Tastennr")
                    drHauptkasse("Artikel") = drBon("Artikel")
                    drHauptkasse("EPreis") = drBon("EPreis")
                    drHauptkasse("Preis") = drBon("Preis")
                    drHauptkasse("MwSt") = drBon("MwSt")
                    ' Running total, for example: with GesamteinnahmeHauptk at 12.50 and rows
                    ' priced 3.00 and 2.00, the first row gets Summe 15.50 and the second 17.50.
                    ' Each Summe includes its own row.
                    GesamteinnahmeHauptk = GesamteinnahmeHauptk + CDbl(drBon("Preis"))
                    drHauptkasse("Summe") = GesamteinnahmeHauptk
                    ' Rows.Add marks the row as Added, and only Added rows become INSERTs in
                    ' Update. Until then nothing has been written to the database.
                    dsHauptkasse.Tables("Bedienung100").Rows.Add(drHauptkasse)

                End If

            Next

            ' Update inserts the Added rows and marks each saved row Unchanged, so the next call
            ' does not insert it again. If an OleDbException stops it partway, rows not yet saved
            ' stay Added and are sent along with the next call's rows, while GesamteinnahmeHauptk
            ' keeps the amounts already added.
            daHauptkasse.Update(dsHauptkasse, "Bedienung100")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Copies the bon into Bedienung1 through daBed1. The steps are the same as in
    ''' UpdateHauptkasse, but there is no running total and Summe is not set, so that column keeps
    ''' whatever default the table gives it.
    ''' </summary>
    Private Sub UpdateBed1()
        ' As in every method here, the unused-looking builder supplies the INSERT command for
        ' Update. Removing it would leave daBed1 without generated commands, unless they are set
        ' elsewhere.
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed1)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed1 As DataRow = Nothing
        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                ' Rows with Test_Bit other than 0 are left out here too, so each waiter table gets
                ' the same subset of the bon as the main register table.
                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed1 = dsBed1.Tables("Bedienung1").NewRow()
                    drBed1("Bednr") = BedienungsNr
                    drBed1("LaufNr") = drBon("BonId")
                    drBed1("Uhrzeit") = Now.ToLongTimeString()
                    drBed1("Datum") = Now.ToShortDateString()
                    drBed1("Anzahl") = drBon("Anzahl")
                    drBed1("Tastennr") = drBon("Tastennr")
                    drBed1("Artikel") = drBon("Artikel")
                    drBed1("EPreis") = drBon("EPreis")
                    drBed1("Preis") = drBon("Preis")
                    drBed1("MwSt") = drBon("MwSt")
                    ' The new row stays in dsBed1 after saving, so the table grows by one row per
                    ' stored item for as long as dsBed1 is kept.
                    dsBed1.Tables("Bedienung1").Rows.Add(drBed1)

                End If

            Next

            ' Only rows added since the last successful Update are inserted. Older rows are
            ' already Unchanged.
            daBed1.Update(dsBed1, "Bedienung1")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub


    ''' <summary>
    ''' Same copy into Bedienung2 through daBed2 and dsBed2. Only this trio of names differs between
    ''' the waiter methods, so a change to the copied columns has to be made in all eleven methods
    ''' to keep the tables alike.
    ''' </summary>
    Private Sub UpdateBed2()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed2)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed2 As DataRow = Nothing

        Try
            con.Open()

            ' An empty Bon table adds no rows. Update then has nothing to insert, and the call
            ' only opens and closes con.
            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed2 = dsBed2.Tables("Bedienung2").NewRow()
                    drBed2("Bednr") = BedienungsNr
                    drBed2("LaufNr") = drBon("BonId")
                    drBed2("Uhrzeit") = Now.ToLongTimeString()
                    drBed2("Datum") = Now.ToShortDateString()
                    drBed2("Anzahl") = drBon("Anzahl")
                    drBed2("Tastennr") = drBon("Tastennr")
                    drBed2("Artikel") = drBon("Artikel")
                    drBed2("EPreis") = drBon("EPreis")
                    drBed2("Preis") = drBon("Preis")
                    drBed2("MwSt") = drBon("MwSt")
                    dsBed2.Tables("Bedienung2").Rows.Add(drBed2)

                End If

            Next

            ' Only OleDbException is caught here. Other exceptions pass to the caller, after
            ' Finally has closed the connection.
            daBed2.Update(dsBed2, "Bedienung2")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same copy into Bedienung3 through daBed3 and dsBed3, with no total and no Summe.
    ''' </summary>
    Private Sub UpdateBed3()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed3)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed3 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed3 = dsBed3.Tables("Bedienung3").NewRow()
                    drBed3("Bednr") = BedienungsNr
                    ' BonId is copied unchecked. If the table has a key on LaufNr, an
                    ' OleDbException from a second copy of the same bon appears as a message box.
                    drBed3("LaufNr") = drBon("BonId")
                    drBed3("Uhrzeit") = Now.ToLongTimeString()
                    drBed3("Datum") = Now.ToShortDateString()
                    drBed3("Anzahl") = drBon("Anzahl")
                    drBed3("Tastennr") = drBon("Tastennr")
                    drBed3("Artikel") = drBon("Artikel")
                    drBed3("EPreis") = drBon("EPreis")
                    drBed3("Preis") = drBon("Preis")
                    drBed3("MwSt") = drBon("MwSt")
                    dsBed3.Tables("Bedienung3").Rows.Add(drBed3)

                End If

            Next

            ' An OleDbException from this Update is shown as a message box with its text, and the
            ' method returns normally, so the caller does not learn that saving failed.
            daBed3.Update(dsBed3, "Bedienung3")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same copy into Bedienung4 through daBed4 and dsBed4.
    ''' </summary>
    Private Sub UpdateBed4()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed4)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed4 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed4 = dsBed4.Tables("Bedienung4").NewRow()
                    drBed4("Bednr") = BedienungsNr
                    drBed4("LaufNr") = drBon("BonId")
                    drBed4("Uhrzeit") = Now.ToLongTimeString()
                    drBed4("Datum") = Now.ToShortDateString()
                    drBed4("Anzahl") = drBon("Anzahl")
                    drBed4("Tastennr") = drBon("Tastennr")
                    drBed4("Artikel") = drBon("Artikel")
                    drBed4("EPreis") = drBon("EPreis")
                    drBed4("Preis") = drBon("Preis")
                    drBed4("MwSt") = drBon("MwSt")
                    ' The row must be added to the same table that Update is given next,
                    ' Bedienung4 of dsBed4, or it would not be saved.
                    dsBed4.Tables("Bedienung4").Rows.Add(drBed4)

                End If

            Next

            daBed4.Update(dsBed4, "Bedienung4")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same copy into Bedienung5 through daBed5 and dsBed5.
    ''' </summary>
    Private Sub UpdateBed5()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed5)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed5 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed5 = dsBed5.Tables("Bedienung5").NewRow()
                    drBed5("Bednr") = BedienungsNr
                    drBed5("LaufNr") = drBon("BonId")
                    ' Time and date are built separately with two reads of Now, each formatted by
                    ' the current culture.
                    drBed5("Uhrzeit") = Now.ToLongTimeString()
                    drBed5("Datum") = Now.ToShortDateString()
                    drBed5("Anzahl") = drBon("Anzahl")
                    drBed5("Tastennr") = drBon("Tastennr")
                    drBed5("Artikel") = drBon("Artikel")
                    drBed5("EPreis") = drBon("EPreis")
                    drBed5("Preis") = drBon("Preis")
                    drBed5("MwSt") = drBon("MwSt")
                    dsBed5.Tables("Bedienung5").Rows.Add(drBed5)

                End If

            Next

            daBed5.Update(dsBed5, "Bedienung5")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub


    ''' <summary>
    ''' Same copy into Bedienung6 through daBed6 and dsBed6.
    ''' </summary>
    Private Sub UpdateBed6()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed6)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed6 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed6 = dsBed6.Tables("Bedienung6").NewRow()
                    drBed6("Bednr") = BedienungsNr
                    drBed6("LaufNr") = drBon("BonId")
                    drBed6("Uhrzeit") = Now.ToLongTimeString()
                    drBed6("Datum") = Now.ToShortDateString()
                    drBed6("Anzahl") = drBon("Anzahl")
                    drBed6("Tastennr") = drBon("Tastennr")
                    drBed6("Artikel") = drBon("Artikel")
                    drBed6("EPreis") = drBon("EPreis")
                    drBed6("Preis") = drBon("Preis")
                    drBed6("MwSt") = drBon("MwSt")
                    dsBed6.Tables("Bedienung6").Rows.Add(drBed6)

                End If

            Next

            ' The connection closes in Finally whether Update succeeds or fails.
            daBed6.Update(dsBed6, "Bedienung6")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub


    ''' <summary>
    ''' Same copy into Bedienung7 through daBed7 and dsBed7.
    ''' </summary>
    Private Sub UpdateBed7()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed7)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed7 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed7 = dsBed7.Tables("Bedienung7").NewRow()
                    drBed7("Bednr") = BedienungsNr
                    drBed7("LaufNr") = drBon("BonId")
                    drBed7("Uhrzeit") = Now.ToLongTimeString()
                    drBed7("Datum") = Now.ToShortDateString()
                    drBed7("Anzahl") = drBon("Anzahl")
                    drBed7("Tastennr") = drBon("Tastennr")
                    drBed7("Artikel") = drBon("Artikel")
                    drBed7("EPreis") = drBon("EPreis")
                    ' Preis is copied as stored in the bon. Only UpdateHauptkasse adds it to a
                    ' total.
                    drBed7("Preis") = drBon("Preis")
                    drBed7("MwSt") = drBon("MwSt")
                    dsBed7.Tables("Bedienung7").Rows.Add(drBed7)

                End If

            Next

            daBed7.Update(dsBed7, "Bedienung7")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub


    ''' <summary>
    ''' Same copy into Bedienung8 through daBed8 and dsBed8.
    ''' </summary>
    Private Sub UpdateBed8()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed8)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed8 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed8 = dsBed8.Tables("Bedienung8").NewRow()
                    drBed8("Bednr") = BedienungsNr
                    drBed8("LaufNr") = drBon("BonId")
                    drBed8("Uhrzeit") = Now.ToLongTimeString()
                    drBed8("Datum") = Now.ToShortDateString()
                    drBed8("Anzahl") = drBon("Anzahl")
                    drBed8("Tastennr") = drBon("Tastennr")
                    drBed8("Artikel") = drBon("Artikel")
                    drBed8("EPreis") = drBon("EPreis")
                    drBed8("Preis") = drBon("Preis")
                    drBed8("MwSt") = drBon("MwSt")
                    dsBed8.Tables("Bedienung8").Rows.Add(drBed8)

                End If

            Next

            ' New rows reach the database only with this call, not when they are added to dsBed8.
            daBed8.Update(dsBed8, "Bedienung8")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same copy into Bedienung9 through daBed9 and dsBed9.
    ''' </summary>
    Private Sub UpdateBed9()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed9)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed9 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed9 = dsBed9.Tables("Bedienung9").NewRow()
                    ' All rows of this call get the waiter number that BedienungsNr holds at the
                    ' moment of the call.
                    drBed9("Bednr") = BedienungsNr
                    drBed9("LaufNr") = drBon("BonId")
                    drBed9("Uhrzeit") = Now.ToLongTimeString()
                    drBed9("Datum") = Now.ToShortDateString()
                    drBed9("Anzahl") = drBon("Anzahl")
                    drBed9("Tastennr") = drBon("Tastennr")
                    drBed9("Artikel") = drBon("Artikel")
                    drBed9("EPreis") = drBon("EPreis")
                    drBed9("Preis") = drBon("Preis")
                    drBed9("MwSt") = drBon("MwSt")
                    dsBed9.Tables("Bedienung9").Rows.Add(drBed9)

                End If

            Next

            daBed9.Update(dsBed9, "Bedienung9")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Same copy into Bedienung10 through daBed10 and dsBed10, the last of the ten waiter tables
    ''' handled in this class.
    ''' </summary>
    Private Sub UpdateBed10()
        Dim cbMyDACommands As New OleDbCommandBuilder(daBed10)
        Dim ds_Bon As DataTable = dsBon.Tables("Bon")

        Dim drBon As DataRow
        Dim drBed10 As DataRow = Nothing

        Try
            con.Open()

            For Each drBon In ds_Bon.Rows

                ' As in the other methods, CInt converts Test_Bit before the comparison with 0.
                If CInt(drBon("Test_Bit")) = 0 Then
                    drBed10 = dsBed10.Tables("Bedienung10").NewRow()
                    drBed10("Bednr") = BedienungsNr
                    drBed10("LaufNr") = drBon("BonId")
                    drBed10("Uhrzeit") = Now.ToLongTimeString()
                    drBed10("Datum") = Now.ToShortDateString()
                    drBed10("Anzahl") = drBon("Anzahl")
                    drBed10("Tastennr") = drBon("Tastennr")
                    drBed10("Artikel") = drBon("Artikel")
                    drBed10("EPreis") = drBon("EPreis")
                    drBed10("Preis") = drBon("Preis")
                    drBed10("MwSt") = drBon("MwSt")
                    dsBed10.Tables("Bedienung10").Rows.Add(drBed10)

                End If

            Next

            ' Afterwards the saved rows are Unchanged, so calling UpdateBed10 again with the same
            ' bon inserts a second, separate set of rows.
            daBed10.Update(dsBed10, "Bedienung10")

        Catch exp As OleDbException
            ' Ein Fehler ist aufgetreten. Eine entsprechende Fehlermeldung wird zurückgegeben
            MessageBox.Show(exp.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Die Datenverbindung wird geschlossen
            con.Close()

        End Try
    End Sub

End Class
