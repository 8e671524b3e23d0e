Imports System.Linq
Imports System.Management
Imports System.Data.OleDb
Imports System.IO.Ports

Partial Public Class Einstellung
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Steps Index forward while it is below Kasse.KellnerAnz + 1 and then shows that row's fields.
    ''' Columns are read as follows: 1 is the key code, 2 the service number, 3 the colour and 4 the
    ''' name. Index is 1-based, so row Index - 1 is displayed.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ' Blättert im Schlüsselcodetext

        If Index < Kasse.KellnerAnz + 1 Then

            Index = Index + 1

            ' IndexNr is updated before the jump below, so it shows the stepped value rather than
            ' 23. For example, with KellnerAnz = 5 and Index = 5, Index becomes 6 and IndexNr
            ' shows 6. Index then equals KellnerAnz + 1 and is set to 23, so row 22 is displayed.
            IndexNr.Text = CStr(Index)
        End If
        ' Once Index is 23 it is no longer below KellnerAnz + 1 (for KellnerAnz below 22), so
        ' later clicks leave it at 23 and keep redisplaying row 22.
        If Index = Kasse.KellnerAnz + 1 Then Index = 23

        BedienungNr.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(2)
        ' The colour and name columns may hold DBNull; those are shown as empty text. The service
        ' number and key code columns are assigned without this check.
        If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(4)) Then
            BedName.Text = ""
        Else
            BedName.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(4)
        End If
        If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(3)) Then
            Farbe.Text = ""
        Else
            Farbe.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(3)
        End If
        Schluesselcode.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(1)


    End Sub

    ''' <summary>
    ''' Each checkbox and text handler writes its setting on every change event. That includes
    ''' changes made in code, for example when the form fills its controls from My.Settings.
    ''' </summary>
    Private Sub Zeile1aktiv_CheckedChanged(sender As Object, e As EventArgs) Handles Zeile1aktiv.CheckedChanged
        My.Settings.Bonkopf1aktiv = Zeile1aktiv.Checked
    End Sub

    Private Sub Zeile2aktiv_CheckedChanged(sender As Object, e As EventArgs) Handles Zeile2aktiv.CheckedChanged
        My.Settings.Bonkopf2aktiv = Zeile2aktiv.Checked
    End Sub

    Private Sub Zeile3aktiv_CheckedChanged(sender As Object, e As EventArgs) Handles Zeile3aktiv.CheckedChanged
        My.Settings.Bonkopf3aktiv = Zeile3aktiv.Checked
    End Sub

    Private Sub Zeile4aktiv_CheckedChanged(sender As Object, e As EventArgs) Handles Zeile4aktiv.CheckedChanged
        My.Settings.Bonkopf4aktiv = Zeile4aktiv.Checked
    End Sub

    Private Sub ZeileAbholbonAktiv_CheckedChanged(sender As Object, e As EventArgs) Handles ZeileAbholbonAktiv.CheckedChanged
        My.Settings.BonKopf5aktiv = ZeileAbholbonAktiv.Checked
    End Sub

    Private Sub TBKopfDr2_TextChanged(sender As Object, e As EventArgs) Handles TBKopfDr2.TextChanged
        My.Settings.Dr2Bonkopf = TBKopfDr2.Text
    End Sub

    Private Sub TBKopfDr3_TextChanged(sender As Object, e As EventArgs) Handles TBKopfDr3.TextChanged
        My.Settings.Dr3Bonkopf = TBKopfDr3.Text
    End Sub

    Private Sub ZeileBonID_CheckedChanged(sender As Object, e As EventArgs) Handles ZeileBonID.CheckedChanged
        My.Settings.BonFussIDTime = ZeileBonID.Checked
    End Sub

    Private Sub ZeileKellner_CheckedChanged(sender As Object, e As EventArgs) Handles ZeileKellner.CheckedChanged
        My.Settings.BonFussKellner = ZeileKellner.Checked
    End Sub

    ''' <summary>
    ''' The handler is bound to ZeileBonFuss1 through its Handles clause, so the method name does
    ''' not match the control it serves.
    ''' </summary>
    Private Sub Zeile5aktiv_CheckedChanged(sender As Object, e As EventArgs) Handles ZeileBonFuss1.CheckedChanged
        My.Settings.Bonfuss1aktiv = ZeileBonFuss1.Checked
    End Sub

    Private Sub Zeile6aktiv_CheckedChanged(sender As Object, e As EventArgs) Handles ZeileBonFuss2.CheckedChanged
        My.Settings.Bonfuss2aktiv = ZeileBonFuss2.Checked
    End Sub

    Private Sub StatusUmsatz_CheckedChanged(sender As Object, e As EventArgs) Handles StatusUmsatz.CheckedChanged
        My.Settings.StatusUmsatz = StatusUmsatz.Checked
    End Sub

    ''' <summary>
    ''' Writes the row selected by Index through Kasse.UPDATE_Schluessel and then reads that row
    ''' back from dsSchluessel. The displayed fields therefore show whatever the dataset holds after
    ''' the update.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Uebernehmen.Click
        'Übernehmen Schluessel
        Kasse.UPDATE_Schluessel(Index)

        BedienungNr.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(2)
        If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(4)) Then
            BedName.Text = ""
        Else
            BedName.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(4)
        End If
        If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(3)) Then
            Farbe.Text = ""
        Else
            Farbe.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(3)
        End If
        Schluesselcode.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1)(1)
    End Sub

    Private Sub CynoBexMaximiert_CheckedChanged(sender As Object, e As System.EventArgs) Handles CynoBexMaximiert.CheckedChanged
        ' CynoBex maximiert macht statt Normalfenster
        My.Settings.WinStateMax = CynoBexMaximiert.Checked
    End Sub

    ''' <summary>
    ''' Compares AktSchluessel.Text with the key-code column of the first ten rows only, so the
    ''' table must have at least ten rows. The loop never exits early, so if several rows match, the
    ''' last one wins. If no row matches, the fields and Index stay unchanged.
    ''' </summary>
    Private Sub Suche_Click(sender As System.Object, e As System.EventArgs) Handles Suche.Click
        ' Suche Schlüsselcode 
        Dim i As Integer

        For i = 1 To 10
            ' Column 1 is converted with CStr so that a numeric key code compares as text. For
            ' example, 123 matches the input "123".
            If AktSchluessel.Text = CStr(Kasse.dsSchluessel.Tables(0).Rows(i - 1)(1)) Then
                BedienungNr.Text = Kasse.dsSchluessel.Tables(0).Rows(i - 1)(2)
                If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(i - 1)(4)) Then
                    BedName.Text = ""
                Else
                    BedName.Text = Kasse.dsSchluessel.Tables(0).Rows(i - 1)(4)
                End If
                If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(i - 1)(3)) Then
                    Farbe.Text = ""
                Else
                    Farbe.Text = Kasse.dsSchluessel.Tables(0).Rows(i - 1)(3)
                End If
                Schluesselcode.Text = Kasse.dsSchluessel.Tables(0).Rows(i - 1)(1)
                IndexNr.Text = CStr(i)

                ' Setting Index here makes later Uebernehmen, loeschen or Button3 clicks act on
                ' the row that was found.
                Index = i
            End If
        Next




    End Sub

    ''' <summary>
    ''' Resets the name, colour and both key-code fields before calling UPDATE_Schluessel, for the
    ''' row currently selected by Index. BedienungNr is left as it is.
    ''' </summary>
    Private Sub Loeschen_Click(sender As System.Object, e As System.EventArgs) Handles loeschen.Click
        BedName.Text = ""
        Farbe.Text = ""
        Schluesselcode.Text = "xxx"
        AktSchluessel.Text = "xxx"
        Kasse.UPDATE_Schluessel(Index)

    End Sub

    ''' <summary>
    ''' Imagenr is clamped to the range 0 to 10. The setting and the label are rewritten even at the
    ''' limit, so a Plus click at 10 stores 10 again.
    ''' </summary>
    Private Sub PlusImnr_Click(sender As Object, e As EventArgs) Handles PlusImnr.Click
        If Imagenr < 10 Then Imagenr = Imagenr + 1
        My.Settings.BonImageNr = Imagenr
        LabelImagenr.Text = Imagenr.ToString
    End Sub

    Private Sub MinusImnr_Click(sender As Object, e As EventArgs) Handles MinusImnr.Click
        If Imagenr > 0 Then Imagenr = Imagenr - 1
        My.Settings.BonImageNr = Imagenr
        LabelImagenr.Text = Imagenr.ToString
    End Sub

    Private Sub Button5_Click_1(sender As System.Object, e As System.EventArgs)
        Kasse.Update()
    End Sub

    ''' <summary>
    ''' Rows.Count - 1 &gt; 0 requires at least two grid rows, for example one data row plus the
    ''' grid's new-entry row if that row is shown. Cell 1 of the current row is passed as the key to
    ''' delete.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        'Artikel löschen
        Dim Artikel As String

        If DataGridView1.Rows.Count - 1 > 0 Then

            Artikel = DataGridView1.CurrentRow.Cells(1).Value.ToString

            Kasse.DELETE_Artikel(Artikel)

            ' DataGridView.Refresh only repaints the grid; it does not reload its data source.
            DataGridView1.Refresh()
        End If

    End Sub

    Private Sub Button5_Click_2(sender As Object, e As EventArgs) Handles Button5.Click
        'Preise löschen
        Dim Artikelgruppe2 As String

        ' Follows the same two-row rule as the article deletion, using cell 1 of DataGridView2 as
        ' the price group key.
        If DataGridView2.Rows.Count - 1 > 0 Then

            Artikelgruppe2 = DataGridView2.CurrentRow.Cells(1).Value.ToString

            Kasse.DELETE_Preis(Artikelgruppe2)

            DataGridView2.Refresh()
        End If

    End Sub


    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        'Pfand löschen
        Dim Pfandgruppe As String


        ' Follows the same two-row rule again, using cell 1 of DataGridView4 as the deposit group
        ' key.
        If DataGridView4.Rows.Count - 1 > 0 Then

            Pfandgruppe = DataGridView4.CurrentRow.Cells(1).Value.ToString

            Kasse.DELETE_Pfand(Pfandgruppe)
            DataGridView4.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Stores the currency symbol and copies it into three labels: one on Kasse and two on
    ''' Kundendisplay.
    ''' </summary>
    Private Sub WaehrungAuswahl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles WaehrungAuswahl.SelectedIndexChanged
        My.Settings.Währung = WaehrungAuswahl.Text
        Kasse.Label4.Text = WaehrungAuswahl.Text  'Währungssymbol einsetzen
        Kundendisplay.Label4.Text = WaehrungAuswahl.Text  'Währungssymbol einsetzen
        Kundendisplay.Label5.Text = WaehrungAuswahl.Text  'Währungssymbol einsetzen
    End Sub

    ''' <summary>
    ''' Reads the Checked state as it is when the click handler runs and stores it in the
    ''' Kellnermodus setting before branching.
    ''' </summary>
    Private Sub Kellnermodus_Click(sender As System.Object, e As System.EventArgs) Handles Kellnermodus.Click
        Dim antwort
        Dim strstyle As Object = MsgBoxStyle.YesNo
        ' Kellnermodus Einstellung setzen oder löschen
        My.Settings.Kellnermodus = Kellnermodus.Checked
        ' Switching off resets BedienungsNr to 0, shows HK on both Kasse labels and re-enables
        ' TabControl1 and Kasse.GroupBox1.
        If Kellnermodus.Checked = False Then
            Kasse.BedienungsNr = 0
            Kasse.Label1.Text = "HK"  'Hauptkasse kurz
            Kasse.ToolStripStatusLabel4.Text = "HK"
            TabControl1.Enabled = True
            Kasse.GroupBox1.Enabled = True
            Protokoll_Txt(" Kellnermodus deaktiviert")

        Else
            ' The YesNoCancel prompt does not block activation. The log entry is written for any
            ' answer, and only Yes runs Kasse.Z_BerichtGesamt; No and Cancel both leave waiter
            ' mode on.
            antwort = MsgBox("Wenn Sie den Kellnermodus aktivieren sollten sie davor ein Z-Abschluß ausführen damit alle Beträge auf Null stehen! " & Chr(13) & Chr(10) & "Wollen Sie jetzt den Z-Abschluß ausführen? ", MsgBoxStyle.YesNoCancel, " ACHTUNG !!!")
            Protokoll_Txt(" Kellnermodus aktiviert")
            If antwort = MsgBoxResult.Yes Then Kasse.Z_BerichtGesamt()

        End If
    End Sub

    Private Sub CheckGesamtBonZus_CheckedChanged(sender As Object, e As EventArgs) Handles CheckGesamtBonZus.CheckedChanged
        My.Settings.GesamtbonZusaetzlich = CheckGesamtBonZus.Checked
    End Sub

    Private Sub CbUnbarSperren_CheckedChanged(sender As Object, e As EventArgs) Handles CbUnbarSperren.CheckedChanged
        My.Settings.UnbarSperren = CbUnbarSperren.Checked
    End Sub

    Private Sub cbGutschSperren_CheckedChanged(sender As Object, e As EventArgs) Handles cbGutschSperren.CheckedChanged
        My.Settings.GutscheinSperren = cbGutschSperren.Checked
    End Sub

    Private Sub cbPfandSperren_CheckedChanged(sender As Object, e As EventArgs) Handles cbPfandSperren.CheckedChanged
        My.Settings.PfandSperren = cbPfandSperren.Checked
    End Sub

    Private Sub cbPfandDrucken_CheckedChanged(sender As Object, e As EventArgs) Handles cbPfandDrucken.CheckedChanged
        My.Settings.PfandDrucken = cbPfandDrucken.Checked
    End Sub

    Private Sub TischnrErzw_CheckedChanged(sender As Object, e As EventArgs) Handles TischnrErzw.CheckedChanged
        My.Settings.TischnrEingabe = TischnrErzw.Checked
    End Sub

    Private Sub txtUnternehmen_TextChanged(sender As Object, e As EventArgs) Handles txtUnternehmen.TextChanged
        My.Settings.Unternehmen = txtUnternehmen.Text
    End Sub

    Private Sub txtStrasse_TextChanged(sender As Object, e As EventArgs) Handles txtStrasse.TextChanged
        My.Settings.Straße = txtStrasse.Text
    End Sub

    Private Sub txtPLZ_TextChanged(sender As Object, e As EventArgs) Handles txtPLZ.TextChanged
        My.Settings.Postleitzahl = txtPLZ.Text
    End Sub

    Private Sub txtOrt_TextChanged(sender As Object, e As EventArgs) Handles txtOrt.TextChanged
        My.Settings.Ort = txtOrt.Text
    End Sub

    ''' <summary>
    ''' Whatever is typed into txtLand, the stored country is always the fixed value DEU.
    ''' </summary>
    Private Sub txtLand_TextChanged(sender As Object, e As EventArgs) Handles txtLand.TextChanged
        My.Settings.Land = "DEU"
    End Sub

    Private Sub txtSteuernr_TextChanged(sender As Object, e As EventArgs) Handles txtSteuernr.TextChanged
        My.Settings.Steuernr = txtSteuernr.Text
    End Sub

    Private Sub txtUSTID_TextChanged(sender As Object, e As EventArgs) Handles txtUSTID.TextChanged
        My.Settings.USTID = txtUSTID.Text
    End Sub

    ''' <summary>
    ''' A click on the label stores the fixed string 2.4; it does not read any control.
    ''' </summary>
    Private Sub lbTaxVersion_Click(sender As Object, e As EventArgs) Handles lbTaxVersion.Click
        My.Settings.DFKA_Version = "2.4"
    End Sub

    Private Sub txtMarke_TextChanged(sender As Object, e As EventArgs) Handles txtMarke.TextChanged
        My.Settings.Kassenmarke = txtMarke.Text
    End Sub

    Private Sub txtModel_TextChanged(sender As Object, e As EventArgs) Handles txtModel.TextChanged
        My.Settings.Kassenmodel = txtModel.Text
    End Sub

    Private Sub txtSerNr_TextChanged(sender As Object, e As EventArgs) Handles txtSerNr.TextChanged
        My.Settings.KassenSerNr = txtSerNr.Text
    End Sub

    Private Sub txtSoftware_TextChanged(sender As Object, e As EventArgs) Handles txtSoftware.TextChanged
        My.Settings.Softwaremarke = txtSoftware.Text
    End Sub

    Private Sub txtKassenID_TextChanged(sender As Object, e As EventArgs) Handles txtKassenID.TextChanged
        My.Settings.Z_KASSE_ID = txtKassenID.Text
    End Sub

#Region "TSE"
    ''' <summary>
    ''' Queries Kasse.se1 rather than the se1 parameter, using serialNumberKey for the key-specific
    ''' calls. Each query is followed by an SeError check. On error the query name and ReturnCode
    ''' are written; otherwise the value is written. A failed query does not stop the ones after it.
    ''' </summary>
    Public Sub Information(se1 As TSE, serialNumberKey As Byte())
        Dim maxClients As UInteger = Kasse.se1.GetMaxNumberOfClients()
        If Kasse.se1.SeError Then
            WriteString("GetMaxNumberOfClients", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("MaxNumberClients    ", maxClients)
        End If

        Dim currentClients As UInteger = Kasse.se1.GetCurrentNumberOfClients()
        If Kasse.se1.SeError Then
            WriteString("GetCurrentNumberOfClients", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("CurrentNumberClients", currentClients)
        End If

        Dim suv As TSE.SeUpdateVariants = Kasse.se1.GetSupportedTransactionUpdateVariants()
        If Kasse.se1.SeError Then
            WriteString("GetSupportedTransactionUpdateVariants", Kasse.se1.ReturnCode.ToString())
        Else
            WriteString("SupportedTransactionUpdateVariants", suv.ToString())
        End If

        Dim maxTransactions As UInteger = Kasse.se1.GetMaxNumberOfTransactions()
        If Kasse.se1.SeError Then
            WriteString("GetMaxNumberOfTransactions", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("MaxNumberOfTransactions    ", maxTransactions)
        End If

        Dim currentTransactions As UInteger = Kasse.se1.GetCurrentNumberOfTransactions()
        If Kasse.se1.SeError Then
            WriteString("GetCurrentNumberOfTransactions", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("CurrentNumberOfTransactions", currentTransactions)
        End If

        Dim transactionCounter As UInteger = Kasse.se1.GetTransactionCounter()
        If Kasse.se1.SeError Then
            WriteString("GetTransactionCounter", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("TransactionCounter", transactionCounter)
        End If


        ' Writes the number of open transactions first, then one line for each open transaction
        ' number.
        Dim openTransactions As UInteger() = Kasse.se1.GetOpenTransactions()
        If Kasse.se1.SeError Then
            WriteString("GetOpenTransactions", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("OpenTransactionNumbers", openTransactions.Length)
            For Each openTransaction As UInteger In openTransactions
                WriteInteger("TransactionNumber", openTransaction)
            Next
        End If

        Dim signatureCounter As UInteger = Kasse.se1.GetSignatureCounter(serialNumberKey)
        If Kasse.se1.SeError Then
            WriteString("GetSignatureCounter", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("SignatureCounter", signatureCounter)
        End If

        Dim signatureAlgorithm As Byte() = Kasse.se1.GetSignatureAlgorithm()
        If Kasse.se1.SeError Then
            WriteString("GetSignatureAlgorithm", Kasse.se1.ReturnCode.ToString())
        Else
            WriteHexBytes("SignatureAlgorithm", signatureAlgorithm)
        End If

        Dim signatureAlgorithmString As String = Kasse.se1.GetSignatureAlgorithmAsString()
        If Kasse.se1.SeError Then
            WriteString("GetSignatureAlgorithmAsString", Kasse.se1.ReturnCode.ToString())
        Else
            WriteString("SignatureAlgorithmString", signatureAlgorithmString)
            ' lbTSEStatus is appended to with &= and not reset here, so each call of Information
            ' adds another algorithm line and another SyncVariant line.
            lbTSEStatus.Text &= "Signatur-Algorithm " & signatureAlgorithmString & vbCrLf
        End If

        Dim timeSyncVariant As TSE.SeSyncVariants = Kasse.se1.GetTimeSyncVariant()
        If Kasse.se1.SeError Then
            WriteString("GetTimeSyncVariant", Kasse.se1.ReturnCode.ToString())
        Else
            WriteString("TimeSyncVariant", timeSyncVariant.ToString())
            lbTSEStatus.Text &= "SyncVariant: " & timeSyncVariant.ToString & vbCrLf
        End If


        Dim timeSyncInterval As UInteger = Kasse.se1.GetTimeSyncInterval()
        If Kasse.se1.SeError Then
            WriteString("GetTimeSyncInterval", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("TimeSyncInterval", timeSyncInterval)
        End If

        ' The expiry value is a Unix time held in an Int64. The same value is written three times,
        ' once in each of TSE's time string formats.
        Dim certificateExpirationDate As Int64 = Kasse.se1.GetCertificateExpirationDate(serialNumberKey)
        If Kasse.se1.SeError Then
            WriteString("GetCertificateExpirationDate", Kasse.se1.ReturnCode.ToString())
        Else
            WriteString("CertificateExpirationDate", TSE.UnixtimeToGeneralizedTimeString(certificateExpirationDate))
            WriteString("CertificateExpirationDate", TSE.UnixtimeToLocalTimeString(certificateExpirationDate))
            WriteString("CertificateExpirationDate", TSE.UnixtimeToPrintableTimeString(certificateExpirationDate))
        End If

        Dim publicKey As Byte() = Kasse.se1.ExportPublicKey(serialNumberKey)
        If Kasse.se1.SeError Then
            WriteString("ExportPublicKey", Kasse.se1.ReturnCode.ToString())
        Else
            WriteHexBytes("PublicKey", publicKey)
        End If

        Dim certificates As Byte() = Kasse.se1.ExportCertificates()
        If Kasse.se1.SeError Then
            WriteString("ExportCertificates", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("ExportCertificatesLength", certificates.Length)
        End If

        ' For each tar entry from the certificate export, writes the entry name with its byte
        ' length.
        Dim certificatesList As List(Of TSE.TarFile) = Kasse.se1.ExportCertificatesAsList()
        If Kasse.se1.SeError Then
            WriteString("ExportCertificates", Kasse.se1.ReturnCode.ToString())
        Else
            WriteInteger("ExportCertificatesCount", certificatesList.Count)
            For Each entry As TSE.TarFile In certificatesList
                WriteInteger(entry.name, entry.value.Length)
            Next
        End If

        Dim certificate As Byte() = Kasse.se1.ExportCertificate(serialNumberKey)
        If Kasse.se1.SeError Then
            WriteString("ExportCertificates", Kasse.se1.ReturnCode.ToString())
        Else
            ' The certificate for serialNumberKey is written as Base64 text.
            WriteString("ExportCertificate", Convert.ToBase64String(certificate))
        End If

        Dim ersMappingData As Byte() = Kasse.se1.GetERSMappings()
        If Kasse.se1.SeError Then
            WriteString("GetERSMappings", Kasse.se1.ReturnCode.ToString())
        Else
            WriteHexBytes("ERSMappings", ersMappingData)
        End If

        Dim ersMappingList As List(Of TSE.ERSMapping) = Kasse.se1.GetERSMappingsAsList()
        If Kasse.se1.SeError Then
            WriteString("GetERSMappingsAsList", Kasse.se1.ReturnCode.ToString())
        Else
            ' Each ERS mapping is written with its client ID in the label and its serial number
            ' key as hex.
            For Each ersMapping As TSE.ERSMapping In ersMappingList
                WriteHexBytes("ERSMapping " & ersMapping.clientId, ersMapping.serialNumberKey)
            Next
        End If

        Dim logMessage As Byte() = Kasse.se1.ReadLogMessage()
        If Kasse.se1.SeError Then
            WriteString("ReadLogMessage", Kasse.se1.ReturnCode.ToString())
        Else
            ' The log message is written as text bytes; hex output is used for the signature
            ' algorithm, public key and ERS mappings.
            WriteTxtBytes("LogMessage", logMessage)
        End If

    End Sub


    ''' <summary>
    ''' Returns a new 32-byte array that GetSerialNumberKey replaces only if every earlier step
    ''' succeeds. Each step runs only inside the success branch of the one before: set PINs and
    ''' PUKs, authenticate admin, initialise, then read the key and map clients. Admin logout
    ''' happens only after a successful authentication, even if Initialize fails.
    ''' </summary>
    Public Function FirstBoot(se1 As TSE) As Byte()
        Dim serialNumberKey As Byte() = New Byte(31) {}

        TSEText("TSE wird initalisiert ...")

        Kasse.se1.InitializePinValues(adminPin, adminPuk, timeAdminPin, timeAdminPuk)
        If Kasse.se1.SeError Then
            WriteString("InitializePinValues", Kasse.se1.ReturnCode.ToString())
        Else
            Protokoll_Txt("TSE: InitializePinValues")
            TSEText("TSE: Pin PUK wurde gesetzt ...")


            Dim adminAuthenticationResult As TSE.AuthenticateUserResult = Kasse.se1.AuthenticateUser("Admin", adminPin)
            If Kasse.se1.SeError Then
                WriteString("AuthenticateUserAdmin", Kasse.se1.ReturnCode.ToString())
            Else
                WriteString("AdminAuthenticationResult", adminAuthenticationResult.authenticationResult.ToString())
                ' A rejected authentication writes the remaining retries and skips initialisation
                ' and logout. No further attempt is made.
                If adminAuthenticationResult.authenticationResult <> TSE.SeAuthenticationResult.authenticationOk Then
                    WriteInteger("AdminRemainingRetries", adminAuthenticationResult.remainingRetries)
                Else
                    'Initialize TSE
                    Kasse.se1.Initialize(Nothing)
                    If Kasse.se1.SeError Then
                        WriteString("Initialize", Kasse.se1.ReturnCode.ToString())
                    Else
                        Protokoll_Txt("Initialize")
                        ' A failed time update is only written out; the key read and client
                        ' mapping still follow.
                        Kasse.se1.UpdateTimeIfRequired(timeAdminPin, False)
                        If Kasse.se1.SeError Then
                            WriteString("UpdateTimeIfRequired", Kasse.se1.ReturnCode.ToString())
                        End If


                        ' The serial key is read after initialisation because the mappings below
                        ' need it. If SeError is set after this read, no client is mapped.
                        serialNumberKey = GetSerialNumberKey(se1)
                        If Not Kasse.se1.SeError Then
                            'Only if existing serialNumberKey
                            Kasse.se1.MapERStoKey(clientId, serialNumberKey)
                            If Kasse.se1.SeError Then
                                WriteString("MapERStoKey", Kasse.se1.ReturnCode.ToString())
                            Else
                                WriteString("MapERStoKey for clientId = ", clientId)
                            End If
                            If 0 < client02.Length Then
                                Kasse.se1.MapERStoKey(client02, serialNumberKey)
                                If Kasse.se1.SeError Then
                                    WriteString("MapERStoKey", Kasse.se1.ReturnCode.ToString())
                                Else
                                    WriteString("MapERStoKey for clientId = ", client02)
                                End If
                            End If
                            If 0 < client03.Length Then
                                Kasse.se1.MapERStoKey(client03, serialNumberKey)
                                If Kasse.se1.SeError Then
                                    WriteString("MapERStoKey", Kasse.se1.ReturnCode.ToString())
                                Else
                                    WriteString("MapERStoKey for clientId = ", client03)
                                End If
                            End If
                        End If
                    End If

                    ' Logout runs whether or not Initialize succeeded, because it sits outside the
                    ' initialisation branch.
                    Kasse.se1.LogOut("Admin")
                    If Kasse.se1.SeError Then
                        WriteString("LogOutAdmin", Kasse.se1.ReturnCode.ToString())
                    Else
                        Protokoll_Txt("LogOutAdmin")
                    End If
                End If
            End If

        End If


        Return serialNumberKey
    End Function

    ''' <summary>
    ''' Repeats the authentication, time sync and key read of FirstBoot without setting PINs or
    ''' initialising. It maps only ClientID2 and ClientID3, each only when non-empty, and returns
    ''' the key or the fresh 32-byte array.
    ''' </summary>
    Public Function ChangeClientID(se1 As TSE, ClientID2 As String, ClientID3 As String) As Byte()
        Dim serialNumberKey As Byte() = New Byte(31) {}

        TSEText("TSE: Admin anmelden")
        Dim adminAuthenticationResult As TSE.AuthenticateUserResult = Kasse.se1.AuthenticateUser("Admin", adminPin)
        If Kasse.se1.SeError Then
            WriteString("AuthenticateUserAdmin", Kasse.se1.ReturnCode.ToString())
        Else
            WriteString("AdminAuthenticationResult", adminAuthenticationResult.authenticationResult.ToString())
            If adminAuthenticationResult.authenticationResult <> TSE.SeAuthenticationResult.authenticationOk Then
                WriteInteger("AdminRemainingRetries", adminAuthenticationResult.remainingRetries)
            Else


                ' As in FirstBoot, a failed time update is only written out, and the key read
                ' still follows.
                Kasse.se1.UpdateTimeIfRequired(timeAdminPin, False)
                If Kasse.se1.SeError Then
                    WriteString("UpdateTimeIfRequired", Kasse.se1.ReturnCode.ToString())
                End If


                serialNumberKey = GetSerialNumberKey(se1)
                If Not Kasse.se1.SeError Then
                    'Only if existing serialNumberKey
                    If 0 < ClientID2.Length Then
                        Kasse.se1.MapERStoKey(ClientID2, serialNumberKey)
                        If Kasse.se1.SeError Then
                            WriteString("MapERStoKey", Kasse.se1.ReturnCode.ToString())
                        Else
                            WriteString("MapERStoKey for clientId = ", ClientID2)
                        End If
                    End If
                    If 0 < ClientID3.Length Then
                        Kasse.se1.MapERStoKey(ClientID3, serialNumberKey)
                        If Kasse.se1.SeError Then
                            WriteString("MapERStoKey", Kasse.se1.ReturnCode.ToString())
                        Else
                            WriteString("MapERStoKey for clientId = ", ClientID3)
                        End If
                    End If
                End If
            End If


            ' This logout sits outside the authentication-result check. It runs whenever
            ' AuthenticateUser raised no SeError, even when the result was not authenticationOk,
            ' which differs from FirstBoot.
            Kasse.se1.LogOut("Admin")
            If Kasse.se1.SeError Then
                WriteString("LogOutAdmin", Kasse.se1.ReturnCode.ToString())
            Else
                Protokoll_Txt("LogOutAdmin")
            End If
        End If
        Return serialNumberKey
    End Function


#End Region

End Class
