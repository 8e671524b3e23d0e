Imports System
Imports Cynobex.KasseninterfaceWin
Imports System.IO.Ports
Imports System.Data.OleDb
Imports MigraDoc.DocumentObjectModel
Imports MigraDoc.DocumentObjectModel.Tables
Imports System.Management
Imports System.Net.NetworkInformation
Imports MigraDoc.Rendering
Imports System.Threading.Thread
Imports Cynobex.Bondrucker



Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Parameterless Sub delegate. An instance can be passed to Control.Invoke or BeginInvoke to
    ''' run code on the thread that owns the form's controls.
    ''' </summary>
    Private Delegate Sub DelegateSub()

    ''' <summary>
    ''' Completes the open sale: card payment first for "Unbar", then the payment type on the
    ''' rows, the TSE finish, printing, the Beleg copy, the ledgers and the counters. The sale
    ''' total stays in GDSumme so that Gegeben can give change.
    ''' </summary>
    Friend Sub Istgleichfunktion(ByVal Zahlart As String)
        Dim TableBon As DataTable = dsBon.Tables("Bon")
        Dim drBon, drGesamt As DataRow
        Dim Spalte As DataColumn

        If TableBon.Rows.Count = 0 Then Exit Sub
        ' Drucken overwrites GDSumme with station totals, so the sale total is kept here.
        G_Summe = GDSumme

        ' Card payment runs only for a positive total. A zero or negative Unbar total skips both
        ' terminals and is booked straight away.
        If Zahlart = "Unbar" And G_Summe > 0 Then
            ' With "0.00" and de-DE, 12.5 becomes "12,50", the form that ZvtPay.exe and the SumUp
            ' prompt are given.
            Dim betrag As String = G_Summe.ToString("0.00", Globalization.CultureInfo.GetCultureInfo("de-DE"))
            ' If both ZVT and SumUpSolo are set, both run in turn. A failure or a "No" at either
            ' one leaves the sale open, because nothing has been written, counted or printed yet.
            If My.Settings.ZVT AndAlso Not ZVT(betrag) Then Exit Sub
            If My.Settings.SumUpSolo AndAlso Not SumUp(betrag) Then Exit Sub
        End If
        strZahlart = Zahlart

        ' The builder has to exist before Update at 412, because it derives the update commands
        ' from daBon's SELECT.
        Dim cbBon As New OleDbCommandBuilder(daBon)
        Try
            con.Open()
            ' Refilled first, so that the rows carry the Autowert keys the database gave them.
            dsBon.Clear()
            daBon.Fill(dsBon, "Bon")
            For Each drBon In TableBon.Rows
                ' Every line of the receipt gets the same payment type, so a receipt is never
                ' split across payment types.
                drBon("Zahlart_Typ") = Zahlart
            Next
            daBon.Update(dsBon, "Bon")
        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try

        ' BonEnde is UTC, written without a zone suffix, the same form as the Anfangsbestand
        ' timestamp.
        BonEnde = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss")
        ' A TSE transaction is finished only when one was started for this sale. The flag is
        ' cleared only on success at 448, so after a TSE error TSEStartgesetzt stays True.
        If My.Settings.TSEaktiv = True And TSEStartgesetzt = True Then
            ' Gross amounts per VAT rate in the order of Kassenbeleg-V1: 19, 7, 10.7, 5.5 and 0 %.
            Dim Umsatz(4) As Double
            For Each drBon In TableBon.Rows
                ' For example, a 19 % row at 10.00 and a 7 % row at 3.50 give Umsatz = {10, 3.5,
                ' 0, 0, 0}. Any rate not listed, including 0, adds to the last slot.
                Select Case CDbl(drBon("USt_Proz"))
                    Case 19 : Umsatz(0) += CDbl(drBon("Preis"))
                    Case 7 : Umsatz(1) += CDbl(drBon("Preis"))
                    Case 10.7 : Umsatz(2) += CDbl(drBon("Preis"))
                    Case 5.5 : Umsatz(3) += CDbl(drBon("Preis"))
                    Case Else : Umsatz(4) += CDbl(drBon("Preis"))
                End Select
            Next
            Dim clientID As String = My.Settings.Z_KASSE_ID
            se1.UpdateTimeIfRequired(Me.timeAdminPin, False)
            If se1.SeError Then TSE_Txt("TSE-Fehler Timeupdate: " & se1.ReturnCode.ToString)
            ' Format follows the current culture, so Bon_Typ "Beleg" with the totals above, a sum
            ' of 13.5 and Bar builds "Beleg^10,00_3,50_0,00_0,00_0,00^13,50:Bar".
            Dim ProcessData As String = CStr(TableBon.Rows(0)("Bon_Typ")) & "^" & String.Join("_", Umsatz.Select(Function(u) Format(u, "0.00"))) &
                "^" & Format(G_Summe, "0.00") & ":" & Zahlart
            ' Turns the example into "Beleg^10.00_3.50_0.00_0.00_0.00^13.50:Bar". Any comma inside
            ' Bon_Typ or Zahlart is replaced too.
            ProcessData = ProcessData.Replace(",", ".")
            TSE_Txt("FinishTransaction: " & clientID)
            TSE_Txt("processData: " & ProcessData)
            ' The transaction number comes from startTransactionResult, which is set outside this
            ' method, and the process data is sent as UTF-8 bytes.
            Dim transStatus As TSE.FinishTransactionResult = se1.FinishTransaction(clientID, Me.startTransactionResult.transactionNumber, System.Text.Encoding.UTF8.GetBytes(ProcessData), "Kassenbeleg-V1", Nothing)
            If se1.SeError Then
                TSE_Txt("FinishTransactionError: " & se1.ReturnCode.ToString)
            Else
                ' The serial number is kept as hex with an empty separator.
                TSESeriennummer = TSE.BytesToHex(transStatus.serialNumber, True, "").ToString
                TSE_Txt("LogTime: " & TSE.UnixtimeToGeneralizedTimeString(transStatus.logTime))
                TSE_Txt("SignatureCounter: " & transStatus.signatureCounter)
                TSE_Txt("SignatureValue: " & Convert.ToBase64String(transStatus.signatureValue))
                TSEStartgesetzt = False
            End If
        End If

        ' The serial printer is used only when Drucker1 is off.
        If My.Settings.DruckerSeriell And Not My.Settings.Drucker1 Then SeriellDrucken()
        If My.Settings.Drucker1 Or My.Settings.Drucker2 Or My.Settings.Drucker3 Then Drucken()
        Protokoll_Txt("Zahlart: " & Zahlart & "  Summe: " & Format(G_Summe, "##0.00"))

        ' The Beleg of this sale stays in BelegDruck for btBeleg until the next sale.
        DELETE_BelegDrucktabelle()
        ' This copies from the database table Bon, which holds the rows written back at 412.
        ExecNQuery("INSERT INTO BelegDruck (Anzahl, Artikel, Preis) SELECT Anzahl, Artikel, Preis FROM Bon")

        Dim cbGesamt As New OleDbCommandBuilder(daGesamt)
        Try
            con.Open()
            ' Each receipt line becomes one Gesamt row. Columns are copied by name, and Autowert
            ' is skipped so that Gesamt assigns its own key.
            For Each drBon In TableBon.Rows
                drGesamt = dsGesamt.Tables("Gesamt").NewRow()
                For Each Spalte In TableBon.Columns
                    If Spalte.ColumnName <> "Autowert" And dsGesamt.Tables("Gesamt").Columns.Contains(Spalte.ColumnName) Then
                        drGesamt(Spalte.ColumnName) = drBon(Spalte)
                    End If
                Next
                ' Bednr, Bon_ID, Uhrzeit and Datum are set after the copy, so they override Bon
                ' columns of the same name. Uhrzeit and Datum are local time, while BonEnde is
                ' UTC.
                drGesamt("Bednr") = BedienungsNr
                drGesamt("Bon_ID") = BonID
                drGesamt("Uhrzeit") = Now.ToLongTimeString()
                drGesamt("Datum") = Now.ToShortDateString()
                dsGesamt.Tables("Gesamt").Rows.Add(drGesamt)
            Next
            daGesamt.Update(dsGesamt, "Gesamt")
        Catch ex As OleDbException
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            con.Close()
        End Try

        ' BedienungsNr 1 to 10 update the matching operator total. Any other number, including 0,
        ' books to the main till.
        Select Case BedienungsNr
            Case 1 : UpdateBed1()
            Case 2 : UpdateBed2()
            Case 3 : UpdateBed3()
            Case 4 : UpdateBed4()
            Case 5 : UpdateBed5()
            Case 6 : UpdateBed6()
            Case 7 : UpdateBed7()
            Case 8 : UpdateBed8()
            Case 9 : UpdateBed9()
            Case 10 : UpdateBed10()
            Case Else : UpdateHauptkasse()
        End Select

        ' BonID and BonNr rise only here, so a sale that returns early at 392 or 398 keeps its
        ' numbers.
        Gesamteinnahme += G_Summe
        BonID += 1
        BonNr += 1
        PosZeile = 0
        DELETE_Bontabelle()

        For Each Taste As Button In {Istgleich, Istgleich2, btUnbar, btUnbar1, Storno, Storno2, BtStorno, btStorno2, BtGutschein, btGutschein2, BtRueckpfand, BtRueckpfand2}
            Taste.BackColor = System.Drawing.Color.LightGray
        Next
        Istgleich.Enabled = False
        Istgleich2.Enabled = False
        btUnbar.Enabled = False
        btUnbar1.Enabled = False
        Storno.Enabled = False
        Storno2.Enabled = False
        StornoAktiv = False
        GutscheinAktiv = False
        RückpfandAktiv = False
        Anzahl_Eingabe = 0
        ' Change can be given only for cash, so Gegeben is enabled for Bar alone.
        If Zahlart = "Bar" Then
            GegebenButton.Enabled = True
            GegebenButton.BackColor = System.Drawing.Color.Yellow
            GegebenButton2.Enabled = True
            GegebenButton2.BackColor = System.Drawing.Color.Yellow
        End If
        btBeleg.Visible = True
        btBeleg.Enabled = True
        btBeleg1.Visible = True
        btBeleg1.Enabled = True

        ' This restores the sale total that Drucken overwrote, so Gegeben and the displays show
        ' the amount that was paid.
        GDSumme = G_Summe
        Label1.Text = ""
        Label2.Text = "Summe " & Zahlart
        Label3.Text = Format(GDSumme, "##0.00")
        If My.Settings.VirtualKundenDisplay = True Then
            Kundendisplay.Label1.Text = ""
            Kundendisplay.Label2.Text = "Summe "
            Kundendisplay.Label3.Text = Format(GDSumme, "##0.00")
            Kundendisplay.Label6.Text = "Summe: " + Format(GDSumme, "##0.00")
        End If
        If My.Settings.Kundendisplay And SerialPort3.IsOpen Then
            ' ChrW(12) is form feed and ChrW(13) is carriage return. The amount is written after
            ' the "Summe" line.
            SerialPort3.Write(ChrW(12))
            SerialPort3.WriteLine(UmlautDisplay("       Summe"))
            SerialPort3.Write(ChrW(13))
            SerialPort3.Write("      " & Label3.Text & " " & My.Settings.Währung)
        End If
    End Sub

    ''' <summary>
    ''' Pays betrag (German format, e.g. "12,50") with ZvtPay.exe beside the till and waits for it.
    ''' Only exit code 0 means paid.
    ''' </summary>
    Friend Function ZVT(ByVal betrag As String) As Boolean
        ' ZvtPay.exe is looked up in the application's base folder, and betrag is its only
        ' argument.
        Dim Zahlung As Process = Process.Start(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZvtPay.exe"), betrag)
        ' WaitForExit blocks the calling thread, here the form's UI thread, until the payment
        ' program ends.
        Zahlung.WaitForExit()
        Protokoll_Txt("ZVT " & betrag & " Ergebnis: " & Zahlung.ExitCode)
        ' Any non-zero exit code counts as not paid, and the caller then leaves the sale open.
        Return Zahlung.ExitCode = 0
    End Function

    ''' <summary>
    ''' The SumUp Solo takes the payment on its own: the operator keys in betrag there and says
    ''' whether it was paid.
    ''' </summary>
    Friend Function SumUp(ByVal betrag As String) As Boolean
        ' Only a Yes answer counts as paid. Every other answer leaves the sale open.
        Return MessageBox.Show("Bitte " & betrag & " " & My.Settings.Währung & " am SumUp Solo eingeben." & vbCrLf & "Wurde die Zahlung bestätigt?",
                               "SumUp Solo", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function
End Class
