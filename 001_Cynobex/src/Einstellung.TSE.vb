' Settings-form logic for a signing device (Kasse.se1) and for cash-register setup. TSEInfo_Click
' queries the device and writes each result as a line into the TSEDaten text box through the
' Write* helpers, which all funnel into TSEText. Depending on the certification ID and the
' life-cycle state, it then hands off to FirstBoot, GetSerialNumberKey, UpdateTimeIfRequired and
' Information in a fixed order. The other handlers limit keystrokes in input boxes, save settings,
' push edited VAT rows back to the database, and book an opening cash balance.
Imports System.Data.OleDb
Imports System.Management

Partial Public Class Einstellung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Logs every serial-number record, then returns the first record's key. If the export reports
    ''' an error or the list is empty, the preallocated 32-byte array is returned as it is.
    ''' </summary>
    Public Function GetSerialNumberKey(ByVal se1 As TSE) As Byte()
        Dim result(31) As Byte
        Dim serialNumbers As List(Of TSE.SerialNumberRecord) = Kasse.se1.ExportSerialNumbersAsList()
        If (Kasse.se1.SeError()) Then
            WriteString("ExportSerialNumbersAsList", Kasse.se1.ReturnCode.ToString())
        Else
            For Each serialNumber In serialNumbers
                WriteHexBytes("SerialNumberKey  ", serialNumber.serialNumberKey)
                WriteString("SerialNumberTransactionLog", serialNumber.transactionLog.ToString())
                WriteString("SerialNumberSytemLog      ", serialNumber.sytemLog.ToString())
                WriteString("SerialNumberAuditLog      ", serialNumber.auditLog.ToString())
            Next
            If serialNumbers.Count > 0 Then
                result = serialNumbers(0).serialNumberKey
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Appends one CRLF-terminated line to TSEDaten; every Write* helper except the console part of
    ''' WriteTxtBytes ends up here.
    ''' </summary>
    Sub TSEText(ByVal Textdaten As String)
        TSEDaten.Text &= Textdaten & vbCrLf
    End Sub
    ''' <summary>
    ''' Prints the value in decimal and hex, e.g. 255 gives "Name: 255 (0xFF)"; for Int64 -1 the hex
    ''' part is the two's-complement FFFFFFFFFFFFFFFF.
    ''' </summary>
    Public Sub WriteInteger(ByVal Name As String, ByVal Value As Int64)
        TSEText(String.Format("{0}: {1:D} (0x{2:X})", Name, Value, Value))
    End Sub
    Public Sub WriteInteger(ByVal Name As String, ByVal Value As UInt64)
        TSEText(String.Format("{0}: {1:D} (0x{2:X})", Name, Value, Value))
    End Sub
    Public Sub WriteString(ByVal Name As String, ByVal Value As String)
        TSEText(String.Format("{0}: {1}", Name, Value))
    End Sub
    ''' <summary>
    ''' A null array gets its own "is nothing" line, so BytesToHex is only reached with a real
    ''' array.
    ''' </summary>
    Public Sub WriteHexBytes(ByVal Name As String, ByVal Bytes() As Byte)
        If (Bytes Is Nothing) Then
            TSEText(String.Format("{0} is nothing.", Name))
        Else
            TSEText(String.Format("{0} {1} Bytes: ", Name, Bytes.Length) + TSE.BytesToHex(Bytes, True) + ".")
        End If
    End Sub
    ''' <summary>
    ''' Bytes 32–127 are written to the console as characters and all others as dots, so {72, 0,
    ''' 105} prints "H.i". Afterwards TSEDaten receives an empty line.
    ''' </summary>
    Public Sub WriteTxtBytes(ByVal Name As String, ByVal Bytes() As Byte)
        If (Bytes Is Nothing) Then
            TSEText(String.Format("{0} is nothing.", Name))
        Else
            Console.Write(String.Format("{0} {1} Bytes:", Name, Bytes.Length))
            For Each aByte As Byte In Bytes
                If ((aByte >= 32) And (aByte < 128)) Then
                    Console.Write(Convert.ToChar(aByte))
                Else
                    Console.Write(".")
                End If
            Next
            TSEText(String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' UTF-16 little-endian encoding, two bytes per BMP character: "ab" becomes 61 00 62 00.
    ''' </summary>
    Private Function UnicodeStringToBytes(ByVal str As String) As Byte()
        Return System.Text.Encoding.Unicode.GetBytes(str)
    End Function

    Private Sub TSEInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSEInfo.Click
        Dim uniqueid() As Byte
        Dim certid As String
        Dim serialNumberKey(31) As Byte

        ' Nothing happens, and TSEDaten is not cleared, unless a device object exists and
        ' OpenDrive returns more than one character.
        If Not Kasse.se1 Is Nothing Then
            Dim OpenDrive As String = Kasse.se1.OpenDrive
            If OpenDrive.Length > 1 Then
                TSEDaten.Text = ""
                WriteInteger("Current UnixTime             ", TSE.GetCurrentUnixtime())
                WriteString("Current GeneralizedTime      ", TSE.UnixtimeToGeneralizedTimeString(TSE.GetCurrentUnixtime()))
                WriteInteger("Current UnixTime             ", TSE.TimeStringToUnixtime(TSE.UnixtimeToGeneralizedTimeString(TSE.GetCurrentUnixtime())))
                WriteString("Current LocalTime            ", TSE.UnixtimeToLocalTimeString(TSE.GetCurrentUnixtime()))
                WriteInteger("Current UnixTime             ", TSE.TimeStringToUnixtime(TSE.UnixtimeToLocalTimeString(TSE.GetCurrentUnixtime())))
                WriteString("Current PrintableTimeString  ", TSE.UnixtimeToPrintableTimeString(TSE.GetCurrentUnixtime()))
                WriteInteger("Current UnixTime             ", TSE.TimeStringToUnixtime(TSE.UnixtimeToPrintableTimeString(TSE.GetCurrentUnixtime())))
                WriteString("ApiVersionString             ", TSE.GetApiVersionString())
                ' lbTSEStatus is built up separately from TSEDaten as a short summary: API
                ' version, drive, certification ID and PIN status.
                lbTSEStatus.Text = "ApiVersion: " + TSE.GetApiVersionString() + vbCrLf
                WriteHexBytes("ApiVersion           ", TSE.GetApiVersion())
                WriteString("ImplementationVersionString  ", TSE.GetImplementationVersionString())
                WriteHexBytes("ImplementationVersion", TSE.GetImplementationVersion())
                WriteString("TSE Device        ", Kasse.se1.OpenDrive())
                lbTSEStatus.Text &= "TSE-Drive: " + Kasse.se1.OpenDrive + vbCrLf

                uniqueid = Kasse.se1.GetUniqueId
                WriteHexBytes("UniqueId ", uniqueid)
                certid = Kasse.se1.GetCertificationId()
                lbTSEStatus.Text &= "Cert-ID: " + Kasse.se1.GetCertificationId() + vbCrLf
                lbTSEStatus.Text &= "Pin-Status: " + Kasse.se1.GetPinStatus.ToString + vbCrLf

                If Kasse.se1.SeError() Then
                    WriteString("GetCertificationId", Kasse.se1.ReturnCode.ToString())
                Else
                    WriteString("CertificationId   ", certid)
                End If
                Dim FirmwareId As String
                FirmwareId = Kasse.se1.GetFirmwareId()
                WriteString("FirmwareId        ", FirmwareId)
                ' Each query is followed by a SeError check; on error the ReturnCode is logged in
                ' place of the value.
                Dim TotalLogMemory As UInt64 = Kasse.se1.GetTotalLogMemory()
                If Kasse.se1.SeError() Then
                    WriteString("GetTotalLogMemory", Kasse.se1.ReturnCode.ToString())
                Else
                    WriteInteger("TotalLogMemory    ", TotalLogMemory)
                End If
                Dim AvailableLogMemory As UInt64 = Kasse.se1.GetAvailableLogMemory()
                If Kasse.se1.SeError() Then
                    WriteString("GetAvailableLogMemory", Kasse.se1.ReturnCode.ToString())
                Else
                    WriteInteger("AvailableLogMemory", AvailableLogMemory)
                End If
                Dim WearIndicator As UInt32 = Kasse.se1.GetWearIndicator()
                If Kasse.se1.SeError() Then
                    WriteString("GetWearIndicator", Kasse.se1.ReturnCode.ToString())
                Else
                    WriteInteger("WearIndicator     ", WearIndicator)
                End If
                Dim PinStatus As TSE.SePinStateFlags = Kasse.se1.GetPinStatus
                If Kasse.se1.SeError() Then
                    WriteString("GetPinStatus", Kasse.se1.ReturnCode.ToString())
                Else
                    WriteString("PinStatus         ", PinStatus.ToString())
                End If
                Dim LifeCycleState As TSE.SeLCS
                LifeCycleState = Kasse.se1.GetLifeCycleState()
                If Kasse.se1.SeError() Then
                    WriteString("GetLifeCycleState", Kasse.se1.ReturnCode.ToString())
                Else
                    WriteString("LifeCycleState    ", LifeCycleState.ToString())
                End If

                ' Certification IDs containing "-0000-" take the full path: a not-initialized
                ' device goes through FirstBoot, and a noTime or active device supplies its serial
                ' key. If the state is anything else, serialNumberKey keeps its preallocated 32
                ' bytes.
                If certid.Contains("-0000-") Then
                    If TSE.SeLCS.lcsNotInitialized = LifeCycleState Then
                        serialNumberKey = FirstBoot(se1)
                    ElseIf TSE.SeLCS.lcsNoTime = LifeCycleState Or TSE.SeLCS.lcsActive = LifeCycleState Then
                        serialNumberKey = GetSerialNumberKey(se1)
                    End If
                    Kasse.se1.UpdateTimeIfRequired(timeAdminPin, True)
                    If Kasse.se1.SeError() Then
                        WriteString("UpdateTimeIfRequired AutoPinCache", Kasse.se1.ReturnCode.ToString())
                    End If
                    LifeCycleState = Kasse.se1.GetLifeCycleState()
                    If Kasse.se1.SeError() Then
                        WriteString("GetLifeCycleState", Kasse.se1.ReturnCode.ToString())
                    Else
                        WriteString("LifeCycleState", LifeCycleState.ToString())
                    End If
                    If TSE.SeLCS.lcsNoTime = LifeCycleState Or TSE.SeLCS.lcsActive = LifeCycleState Then
                        Call Information(se1, serialNumberKey)
                    End If
                Else
                    ' Other certification IDs skip first boot and the time update; Information
                    ' runs only when the device is already in noTime or active.
                    If TSE.SeLCS.lcsNoTime = LifeCycleState Or TSE.SeLCS.lcsActive = LifeCycleState Then
                        serialNumberKey = GetSerialNumberKey(se1)
                        Call Information(se1, serialNumberKey)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TSEStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSEAktivate.Click
        If Not Kasse.se1 Is Nothing Then
            ' Compares the enum's name as text, so any PIN state other than stateInitialized leads
            ' to FirstBoot.
            If Kasse.se1.GetPinStatus.ToString = "stateInitialized" Then
                TSEDaten.Text = ""
                TSEText("TSE ist schon initalisiert")
            Else
                Call FirstBoot(Kasse.se1)
            End If
        End If
    End Sub

    Private Sub TSEaktiv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSEaktiv.CheckedChanged
        Dim dtgesamt As DataTable = Kasse.dsGesamt.Tables("Gesamt")
        ' Enabling is refused while the Gesamt table has rows, but only when Startmerker is True.
        ' Because And does not short-circuit, all three operands are always evaluated.
        If dtgesamt.Rows.Count > 0 And TSEaktiv.Checked And Startmerker = True Then
            MsgBox("Die TSE kann nur mit Kassenstand NULL aktiviert werden. Machen sie zuerst einen Z-Abschluß! ")
            ' Setting Checked to False raises CheckedChanged again. That second pass skips the
            ' guard, saves False to the settings and disables both TSE buttons, then this call
            ' exits.
            TSEaktiv.Checked = False
            Exit Sub
        End If
        ' The setting is saved on every change that gets past the guard, in both directions.
        My.Settings.TSEaktiv = TSEaktiv.Checked
        If TSEaktiv.Checked Then
            TSEAktivate.Enabled = True
            TSEInfo.Enabled = True
            TSEDaten.Text = "ACHTUNG. Falls sie die TSE in Betrieb nehmen wollen!" & vbCrLf & _
             "- Setzen sie zuerst denn Hacken TSE aktiv" & vbCrLf & _
             "- Beenden sie CynoBex und setzen sie die TSE mit einem USB-Adapter ein" & vbCrLf & _
             "- Starten sie dann CynoBex neu" & vbCrLf & _
             "- Nun können sie hier die TSE in Betrieb setzen!" & vbCrLf & _
             "- Bedingung: Umsatz null!"
        Else
            TSEAktivate.Enabled = False
            TSEInfo.Enabled = False
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The command builder derives INSERT, UPDATE and DELETE from this SELECT, so dtdgv's
        ' pending row changes are written to USt. Generated UPDATE and DELETE need a key column in
        ' the table.
        adapter = New OleDb.OleDbDataAdapter("Select * from USt", Kasse.con)
        Dim dscom As New OleDb.OleDbCommandBuilder(adapter)
        ' The connection is opened explicitly and closed in Finally, so it is released even when
        ' Update throws and the message box is shown.
        Kasse.con.Open()
        Try
            adapter.Update(dtdgv)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Kasse.con.Close()
        End Try
    End Sub

    Private Sub TxPasswortNeu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxPasswortNeu.KeyPress
        Dim taste As Integer
        taste = Asc(e.KeyChar)

        ' Accepts only ASCII digits 0–9 (48–57) and backspace (8). Everything else is swallowed,
        ' including pasted-by-keystroke shortcuts that arrive as control characters.
        If (taste >= 48 And taste <= 57) Or taste = 8 Then
            Exit Sub
        End If
        e.Handled = True

    End Sub

    Private Sub TxPasswortWiederh_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxPasswortWiederh.KeyPress
        Dim taste As Integer
        taste = Asc(e.KeyChar)

        ' Same filter as TxPasswortNeu, written with an explicit Handled = False for accepted
        ' keys.
        If (taste >= 48 And taste <= 57) Or taste = 8 Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub BtPwUebernahme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPwUebernahme.Click
        ' The password is stored only when non-empty and identical in both boxes. The value saved
        ' is Testz.Verschlüsseln's output, not the typed text, and Save persists it at once.
        If TxPasswortNeu.TextLength > 0 Then
            If TxPasswortNeu.Text = TxPasswortWiederh.Text Then
                My.Settings.Startwort = Testz.Verschlüsseln(TxPasswortWiederh.Text, "21")
                My.Settings.Save()
                LbPasswAktiv.Text = "Passwort aktiviert!"
            Else
                MsgBox("Passwort stimmt nicht überein")
            End If
        Else
            MsgBox("Kein Passwort eingegeben!")
        End If
    End Sub

    Private Sub btChangeErrMapKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btChangeErrMapKey.Click
        TSEDaten.Text = ""
        Call ChangeClientID(Kasse.se1, txtErrMapKey2.Text, txtErrMapKey3.Text)
    End Sub

    Private Sub txtSerNr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerNr.KeyPress
        ' 47 is '/' and 95 is '_'; blocking them per keystroke does not stop them arriving by
        ' paste.
        Select Case Asc(e.KeyChar)
            Case 47, 95
                MsgBox(" Die Zeichen: '/' und '_' sind aus technischen Gründen der DSFinV-K Schnittstelle nicht erlaubt!")
                e.Handled = True
            Case Else
                e.Handled = False
        End Select
    End Sub

    Private Sub BtAnfBestBuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnfBestBuchen.Click
        ' CSng parses with the current culture, so under German settings "12,50" gives 12.5. An
        ' empty box, or one holding only a comma, counts as 0.
        If IsNumeric(TxtAnfangsBest.Text) AndAlso CSng(TxtAnfangsBest.Text) > 0 Then
            ' The amount goes in twice, together with the current BonNr and a UTC timestamp in ISO
            ' form without offset, e.g. 2024-05-01T08:30:00. Istgleichfunktion("Bar") then runs
            ' for the cash payment type.
            Kasse.INSERT_Bon_Datarow(1, "Anfangsbestand", CSng(TxtAnfangsBest.Text), CSng(TxtAnfangsBest.Text), 0, 0, 0, 1, "0", 0, DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), 0, Kasse.BonNr, 1, "Beleg", "Wechselgeld", "Anfangsbestand", "Bar", "1", 1)
            Kasse.Istgleichfunktion("Bar")
        Else
            MsgBox("Wert darf nicht 0 sein!")
        End If
    End Sub

    Private Sub TxtAnfangsBest_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAnfangsBest.KeyPress
        ' Only digits, control keys such as backspace, and the comma get through this first test.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) AndAlso e.KeyChar <> "," Then
            e.Handled = True
        Else
            If e.KeyChar = "," Then
                ' ist ein Komma schon vorhanden, erneute Eingabe Sperren 
                If TxtAnfangsBest.Text.Contains(",") Then
                    e.Handled = True
                End If
            ElseIf Char.IsDigit(e.KeyChar) Then
                ' wird versucht, eine Nachkommastelle zu viel setzen:
                Dim s() As String = TxtAnfangsBest.Text.Split(",")
                If s.Length > 1 Then
                    ' Nachkommastelle erreicht und es wird nicht gerade oder Text markiert und eingefügt?
                    If s(1).Length >= 2 AndAlso TxtAnfangsBest.SelectionStart > TxtAnfangsBest.Text.IndexOf(",") Then
                        ' A non-empty selection lets the digit through, because it replaces the
                        ' selected text instead of adding a decimal.
                        If TxtAnfangsBest.SelectionLength = 0 Then
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TxtAnfangsBest_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtAnfangsBest.MouseClick
        ' Selecting everything on click means the next keystroke replaces the whole amount. Since
        ' the selection is non-empty, this also bypasses the two-decimal limit.
        Me.TxtAnfangsBest.SelectAll()
    End Sub

    Private Sub BtSuSEinrichten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSuSEinrichten.Click
        ' The form is closed before Kasse takes over, with a fixed "0,01" argument.
        Me.Close()
        Call Kasse.SumUp("0,01")
    End Sub

    Private Sub BtZVTEinrichten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtZVTEinrichten.Click
        Me.Close()
        Call Kasse.ZVT("0,01")
    End Sub

End Class
