' Lets the user configure the register: printers, serial devices, receipt header and footer lines,
' payment and sales options, company and register data, and the tax, article, price and deposit
' tables. On load, each control is filled from My.Settings or from the shared data on the main
' form Kasse. Most change handlers then write straight back to My.Settings and, for the serial
' devices, open or close the matching port on Kasse at once. Button1 applies the options to
' Kasse's buttons and calls My.Settings.Save before closing. Button2 steps back through the rows
' of Kasse.dsSchluessel.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO.Ports
Imports System.Text

Partial Public Class Einstellung
    Inherits System.Windows.Forms.Form

    Private Sub Einstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The label beside Info3 is shown only when Info3 carries text.
        If Info3.Text = "" Then LabelText3.Visible = False Else LabelText3.Visible = True
        ' With no waiters counted on Kasse, the whole Schluessel tab page is taken out of
        ' TabControl1, so none of its controls can be reached.
        If Kasse.KellnerAnz < 1 Then
            TabControl1.Controls.Remove(Schluessel)
            Info4.Text = ""
            LabelText4.Visible = False
        Else
            Info4.Text = Kasse.KellnerAnz
            LabelText4.Visible = True
        End If
        ' Only the exact value 618 shows the Info5 line. Any other value, including 0, blanks it
        ' and hides its label.
        If Kasse.Exportfreischaltung <> 618 Then
            Info5.Text = ""
            LabelText5.Visible = False
        Else
            Info5.Text = "1"
            LabelText5.Visible = True
        End If

        ' These four entries are only choices. The text set from My.Settings.Währung below is kept
        ' even if it matches none of them.
        WaehrungAuswahl.Items.Add("#")
        WaehrungAuswahl.Items.Add("*")
        WaehrungAuswahl.Items.Add("EUR")
        WaehrungAuswahl.Items.Add("CHF")

        ' Assigning stored values here raises the controls' change handlers whenever a value
        ' differs from the control's current state. The port checkboxes therefore open their
        ' serial ports during Load, and text handlers write the same value back.
        ComboBoxDr1.Text = My.Settings.DruckerName1
        ComboBoxDr2.Text = My.Settings.DruckerName2
        ComboBoxDr3.Text = My.Settings.DruckerName3
        CheckBoxDr1.Checked = My.Settings.Drucker1
        CheckBoxDr2.Checked = My.Settings.Drucker2
        CheckBoxDr3.Checked = My.Settings.Drucker3
        ComboBoxSDr1.Text = My.Settings.DruckerComPort
        ComboBoxKDispl.Text = My.Settings.KundendisplayComPort
        ComboBoxKellner.Text = My.Settings.SchlüsselComPort
        WaehrungAuswahl.Text = My.Settings.Währung

        CheckBox1.Checked = My.Settings.DruckerSeriell
        CheckBox3.Checked = My.Settings.Kundendisplay
        CheckBox4.Checked = My.Settings.VirtualKundenDisplay
        CheckBoxSumUp.Checked = My.Settings.SumUpSolo
        CheckBoxZVT.Checked = My.Settings.ZVT
        CheckBox6.Checked = My.Settings.KellnerSchlüssel
        Kellnermodus.Checked = My.Settings.Kellnermodus
        CbUnbarSperren.Checked = My.Settings.UnbarSperren
        cbPfandSperren.Checked = My.Settings.PfandSperren
        cbPfandDrucken.Checked = My.Settings.PfandDrucken
        cbGutschSperren.Checked = My.Settings.GutscheinSperren
        Imagenr = My.Settings.BonImageNr
        LabelImagenr.Text = Imagenr.ToString

        ' Installed printer names are gathered into a list and sorted with the default string
        ' comparer. The one sorted list then fills all three printer combo boxes, so they always
        ' offer the same names in the same order.
        Dim strDrucker As String, ArrdgvString As New ArrayList
        For Each DruckerName In PrinterSettings.InstalledPrinters
            strDrucker = DruckerName
            ArrdgvString.Add(strDrucker)
        Next

        ArrdgvString.Sort()
        For i As Integer = 0 To (ArrdgvString.Count - 1)

            ComboBoxDr1.Items.Add(ArrdgvString(i))
            ComboBoxDr2.Items.Add(ArrdgvString(i))
            ComboBoxDr3.Items.Add(ArrdgvString(i))
        Next
        Dim ComPort As String
        ' The serial port names are added in the order the system returns them, unsorted, and all
        ' three port combo boxes get the same list.
        For Each ComPort In My.Computer.Ports.SerialPortNames
            ComboBoxSDr1.Items.Add(ComPort)
            ComboBoxKDispl.Items.Add(ComPort)
            ComboBoxKellner.Items.Add(ComPort)
        Next
        Zeile1aktiv.Checked = My.Settings.Bonkopf1aktiv
        Zeile2aktiv.Checked = My.Settings.Bonkopf2aktiv
        Zeile3aktiv.Checked = My.Settings.Bonkopf3aktiv
        Zeile4aktiv.Checked = My.Settings.Bonkopf4aktiv
        ZeileAbholbonAktiv.Checked = My.Settings.BonKopf5aktiv

        ZeileBonID.Checked = My.Settings.BonFussIDTime
        ZeileKellner.Checked = My.Settings.BonFussKellner
        ZeileBonFuss1.Checked = My.Settings.Bonfuss1aktiv
        ZeileBonFuss2.Checked = My.Settings.Bonfuss2aktiv

        TischnrErzw.Checked = My.Settings.TischnrEingabe
        StatusUmsatz.Checked = My.Settings.StatusUmsatz
        CynoBexMaximiert.Checked = My.Settings.WinStateMax

        TxtBkZeile1.Text = My.Settings.Bonkopf1
        TxtBkZeile2.Text = My.Settings.Bonkopf2
        TxtBkZeile3.Text = My.Settings.Bonkopf3
        TxtBkZeile4.Text = My.Settings.Bonkopf4
        TxtBKZeile5.Text = My.Settings.BonKopf5
        TBKopfDr2.Text = My.Settings.Dr2Bonkopf
        TBKopfDr3.Text = My.Settings.Dr3Bonkopf

        TextBox5.Text = My.Settings.Bonfuss1
        TextBox6.Text = My.Settings.Bonfuss2

        CbDr1EbA.Checked = My.Settings.Dr1Einzelbon
        CbDr2EbA.Checked = My.Settings.Dr2Einzelbon
        CbDr3EbA.Checked = My.Settings.Dr3Einzelbon
        CbDr1Eb.Checked = My.Settings.Dr1Einartikelbon
        CbDr2Eb.Checked = My.Settings.Dr2Einartikelbon
        CbDr3Eb.Checked = My.Settings.Dr3Einartikelbon
        CheckGesamtBonZus.Checked = My.Settings.GesamtbonZusaetzlich

        ' Each single-article option can only be used while its printer's single-receipt option is
        ' on. This mirrors the rule the CbDrXEbA handlers enforce after Load.
        If CbDr1EbA.Checked = True Then CbDr1Eb.Enabled = True Else CbDr1Eb.Enabled = False
        If CbDr2EbA.Checked = True Then CbDr2Eb.Enabled = True Else CbDr2Eb.Enabled = False
        If CbDr3EbA.Checked = True Then CbDr3Eb.Enabled = True Else CbDr3Eb.Enabled = False

        TSEaktiv.Checked = My.Settings.TSEaktiv

        ' When TSE is off, both TSE buttons are disabled and Startmerker is set. When TSE is on,
        ' Startmerker is left as it was.
        If TSEaktiv.Checked = True Then
            TSEAktivate.Enabled = True
            TSEInfo.Enabled = True
        Else
            TSEAktivate.Enabled = False
            TSEInfo.Enabled = False
            Startmerker = True
        End If

        ' Row 0 of the key table must exist, or these reads throw. Columns are taken by position:
        ' 0 index, 1 key code, 2 operator number, 3 colour, 4 name. ToString turns a DBNull name
        ' or colour into an empty string.
        BedienungNr.Text = Kasse.dsSchluessel.Tables(0).Rows(0).Item(2)
        Schluesselcode.Text = Kasse.dsSchluessel.Tables(0).Rows(0).Item(1)
        If Kasse.dsSchluessel.Tables(0).Rows(0).Item(4).ToString = "" Then BedName.Text = "" Else BedName.Text = Kasse.dsSchluessel.Tables(0).Rows(0).Item(4)
        Farbe.Text = Kasse.dsSchluessel.Tables(0).Rows(0).Item(3).ToString
        IndexNr.Text = Kasse.dsSchluessel.Tables(0).Rows(0).Item(0)

        ' A fresh table replaces dtdgv on every load. Because the connection is opened explicitly
        ' first, Fill leaves it open until the Close after binding.
        dtdgv = New DataTable

        Dim sql5 As String = "select * from USt"
        Kasse.con.Open()
        Dim da5 As New OleDbDataAdapter(sql5, Kasse.con)
        da5.Fill(dtdgv)

        DataGridView3.DataSource = dtdgv

        Kasse.con.Close()
        ' The tax grid is sorted by its second column, and its first column is hidden. Columns 1
        ' and 3 are read-only, so only the remaining columns can be edited.
        DataGridView3.Sort(DataGridView3.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        DataGridView3.Refresh()
        DataGridView3.Columns(0).Visible = False
        DataGridView3.Columns(1).ReadOnly = True
        DataGridView3.Columns(3).ReadOnly = True

        ' The article, price and deposit grids bind directly to the DataSets held by Kasse. Any
        ' edit or sort in these grids therefore acts on that shared data, not on a copy made by
        ' this form.
        DataGridView1.DataSource = Kasse.dsArtikel
        DataGridView1.DataMember = "Artikel"
        DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        DataGridView1.Refresh()
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns(1).HeaderText = "Artikel"
        DataGridView1.Columns(1).Width = 210

        DataGridView2.DataSource = Kasse.dsPreis
        DataGridView2.DataMember = "Preis"
        DataGridView2.Sort(DataGridView2.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        DataGridView2.Refresh()
        DataGridView2.Columns(0).Visible = False
        DataGridView2.Columns(1).HeaderText = "Preis"
        DataGridView2.Columns(1).Width = 210

        DataGridView4.DataSource = Kasse.dsPfand
        DataGridView4.DataMember = "Pfand"
        DataGridView4.Sort(DataGridView4.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        DataGridView4.Refresh()
        DataGridView4.Columns(0).Visible = False
        DataGridView4.Columns(1).HeaderText = "Pfand"
        DataGridView4.Columns(1).Width = 210

        txtUnternehmen.Text = My.Settings.Unternehmen
        txtStrasse.Text = My.Settings.Straße
        txtPLZ.Text = My.Settings.Postleitzahl
        txtOrt.Text = My.Settings.Ort
        txtLand.Text = My.Settings.Land
        txtSteuernr.Text = My.Settings.Steuernr
        txtUSTID.Text = My.Settings.USTID
        lbTaxVersion.Text = My.Settings.DFKA_Version
        txtMarke.Text = My.Settings.Kassenmarke
        txtModel.Text = My.Settings.Kassenmodel
        txtSerNr.Text = My.Settings.KassenSerNr
        txtKassenID.Text = My.Settings.Z_KASSE_ID
        txtSoftware.Text = My.Settings.Softwaremarke
        ' The running assembly version is written into the settings on every load, whatever value
        ' was stored before.
        lbVersion.Text = My.Application.Info.Version.ToString
        My.Settings.Softwareversion = lbVersion.Text

        ' A positive result from Kasse.Wechselgeld locks both the amount box and its booking
        ' button, so an opening float is booked only once. A value of zero or less leaves both
        ' open for entry.
        Dim WG As Single
        WG = Kasse.Wechselgeld()
        TxtAnfangsBest.Text = WG.ToString
        If WG > 0 Then
            TxtAnfangsBest.Enabled = False
            BtAnfBestBuchen.Enabled = False
        Else
            TxtAnfangsBest.Enabled = True
            BtAnfBestBuchen.Enabled = True
        End If

        Version.Text = Kasse.Text
        Info1.Text = Kasse.RegEmail
        Info2.Text = Kasse.Datenbankversion

        clientId = My.Settings.Z_KASSE_ID

        LbPasswAktiv.Text = ""

    End Sub
    ''' <summary>
    ''' The printer, receipt-line and option handlers below write every change straight into
    ''' My.Settings. Only the Save in Button1_Click persists them.
    ''' </summary>
    Private Sub CheckBoxDr1_CheckedChanged(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles CheckBoxDr1.CheckedChanged
        My.Settings.Drucker1 = CheckBoxDr1.Checked
    End Sub
    Private Sub CheckBoxDr2_CheckedChanged(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles CheckBoxDr2.CheckedChanged
        My.Settings.Drucker2 = CheckBoxDr2.Checked
    End Sub
    Private Sub CheckBoxDr3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDr3.CheckedChanged
        My.Settings.Drucker3 = CheckBoxDr3.Checked
    End Sub
    Private Sub ComboBoxDr1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDr1.SelectedIndexChanged
        My.Settings.DruckerName1 = ComboBoxDr1.Text
    End Sub
    Private Sub ComboBoxDr2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDr2.SelectedIndexChanged
        My.Settings.DruckerName2 = ComboBoxDr2.Text
    End Sub
    Private Sub ComboBoxDr3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxDr3.SelectedIndexChanged
        My.Settings.DruckerName3 = ComboBoxDr3.Text
    End Sub

    ''' <summary>
    ''' Unchecking the single-receipt option also clears and disables the dependent single-article
    ''' option. Clearing it raises CbDr1Eb_CheckedChanged, which stores False for that setting too.
    ''' </summary>
    Private Sub CbDr1EbA_CheckedChanged(sender As Object, e As EventArgs) Handles CbDr1EbA.CheckedChanged
        My.Settings.Dr1Einzelbon = CbDr1EbA.Checked
        If CbDr1EbA.Checked = True Then
            CbDr1Eb.Enabled = True
        Else
            CbDr1Eb.Enabled = False
            CbDr1Eb.Checked = False
        End If
    End Sub

    Private Sub CbDr2EbA_CheckedChanged(sender As Object, e As EventArgs) Handles CbDr2EbA.CheckedChanged
        My.Settings.Dr2Einzelbon = CbDr2EbA.Checked
        If CbDr2EbA.Checked = True Then
            CbDr2Eb.Enabled = True
        Else
            CbDr2Eb.Enabled = False
            CbDr2Eb.Checked = False
        End If
    End Sub

    Private Sub CbDr3EbA_CheckedChanged(sender As Object, e As EventArgs) Handles CbDr3EbA.CheckedChanged
        My.Settings.Dr3Einzelbon = CbDr3EbA.Checked
        If CbDr3EbA.Checked = True Then
            CbDr3Eb.Enabled = True
        Else
            CbDr3Eb.Enabled = False
            CbDr3Eb.Checked = False
        End If
    End Sub

    Private Sub CbDr1Eb_CheckedChanged(sender As Object, e As EventArgs) Handles CbDr1Eb.CheckedChanged
        My.Settings.Dr1Einartikelbon = CbDr1Eb.Checked
    End Sub

    Private Sub CbDr2Eb_CheckedChanged(sender As Object, e As EventArgs) Handles CbDr2Eb.CheckedChanged
        My.Settings.Dr2Einartikelbon = CbDr2Eb.Checked
    End Sub

    Private Sub CbDr3Eb_CheckedChanged(sender As Object, e As EventArgs) Handles CbDr3Eb.CheckedChanged
        My.Settings.Dr3Einartikelbon = CbDr3Eb.Checked
    End Sub
    ''' <summary>
    ''' SumUp and ZVT exclude each other. Checking one unchecks the other, and that raises the
    ''' other's handler, which then only writes False.
    ''' </summary>
    Private Sub CheckBoxSumUp_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSumUp.CheckedChanged
        My.Settings.SumUpSolo = CheckBoxSumUp.Checked
        If CheckBoxSumUp.Checked Then
            CheckBoxZVT.Checked = False
            My.Settings.ZVT = False
        End If
    End Sub

    Private Sub CheckBoxZVT_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxZVT.CheckedChanged
        My.Settings.ZVT = CheckBoxZVT.Checked

        If CheckBoxZVT.Checked Then
            CheckBoxSumUp.Checked = False
            My.Settings.SumUpSolo = False
        End If
    End Sub

    ''' <summary>
    ''' The printer port is set to 9600 baud, 8 data bits, no parity, one stop bit, with DTR and RTS
    ''' on and one-second timeouts, but only if it is not already open. After opening, the printer
    ''' setup sequences are sent. If opening fails, the message is shown, but the checkbox and
    ''' DruckerSeriell stay True.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object,
    ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        My.Settings.DruckerSeriell = CheckBox1.Checked
        With Kasse.SerialPort1

            If CheckBox1.Checked Then
                If Not .IsOpen Then
                    Try
                        .PortName = My.Settings.DruckerComPort
                        .BaudRate = 9600
                        .DataBits = 8
                        .Parity = System.IO.Ports.Parity.None
                        .StopBits = System.IO.Ports.StopBits.One
                        .DtrEnable = True
                        .RtsEnable = True
                        .WriteTimeout = 1000
                        .ReadTimeout = 1000
                        ' Text written to the port is encoded as Windows-1252, so umlauts go out
                        ' as single bytes.
                        .Encoding = System.Text.Encoding.GetEncoding(1252)
                        .Open()
                        .Write(ChrW(27) & "@") ' Drucker initialisieren 
                        .Write(ChrW(27) & "t" & Chr(0))
                        .Write(ChrW(27) & "D" & "#" & Chr(0)) 'Tabulator auf und 35
                        .WriteLine(" ")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Fehler beim Port öffnen!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            Else
                .Close()
            End If
        End With
    End Sub
    ''' <summary>
    ''' The customer display port uses the same line settings as the printer port. After opening it,
    ''' no setup bytes are sent.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        My.Settings.Kundendisplay = CheckBox3.Checked
        With Kasse.SerialPort3
            If CheckBox3.Checked Then
                If Not .IsOpen Then
                    Try
                        .PortName = My.Settings.KundendisplayComPort
                        .BaudRate = 9600
                        .DataBits = 8
                        .Parity = System.IO.Ports.Parity.None
                        .StopBits = System.IO.Ports.StopBits.One
                        .DtrEnable = True
                        .RtsEnable = True
                        .WriteTimeout = 1000
                        .ReadTimeout = 1000
                        .Encoding = System.Text.Encoding.GetEncoding(1252)

                        .Open()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Fehler beim Port öffnen!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            Else
                .Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' The virtual display is the Kundendisplay form, shown or closed together with the checkbox.
    ''' </summary>
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        My.Settings.VirtualKundenDisplay = CheckBox4.Checked
        If CheckBox4.Checked Then Kundendisplay.Show() Else Kundendisplay.Close()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBkZeile1.TextChanged
        My.Settings.Bonkopf1 = TxtBkZeile1.Text
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBkZeile2.TextChanged
        My.Settings.Bonkopf2 = TxtBkZeile2.Text
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBkZeile3.TextChanged
        My.Settings.Bonkopf3 = TxtBkZeile3.Text
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBkZeile4.TextChanged
        My.Settings.Bonkopf4 = TxtBkZeile4.Text
    End Sub
    Private Sub TxtBKZeile5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBKZeile5.TextChanged
        My.Settings.BonKopf5 = TxtBKZeile5.Text
    End Sub


    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        My.Settings.Bonfuss1 = TextBox5.Text
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        My.Settings.Bonfuss2 = TextBox6.Text
    End Sub

    ''' <summary>
    ''' DFKA_Version and Land are forced to fixed values here, whatever the form fields hold. The
    ''' buttons on Kasse are then enabled or disabled to match the lock settings.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        My.Settings.DFKA_Version = "2.4"
        My.Settings.Land = "DEU"

        ' A forced table-number entry is marked by dark red text in Kasse's table-number field.
        If My.Settings.TischnrEingabe Then Kasse.EingabeTnr.ForeColor = Color.DarkRed Else Kasse.EingabeTnr.ForeColor = Color.Black

        If My.Settings.UnbarSperren Then
            Kasse.btUnbar.Enabled = False
            Kasse.btUnbar1.Enabled = False
        Else
            Kasse.btUnbar.Enabled = True
            Kasse.btUnbar1.Enabled = True

        End If

        If My.Settings.GutscheinSperren Then
            Kasse.BtGutschein.Enabled = False
            Kasse.btGutschein2.Enabled = False
        Else
            Kasse.BtGutschein.Enabled = True
            Kasse.btGutschein2.Enabled = True
        End If

        If My.Settings.PfandSperren Then
            Kasse.BtRueckpfand.Enabled = False
            Kasse.BtRueckpfand2.Enabled = False
        Else
            Kasse.BtRueckpfand.Enabled = True
            Kasse.BtRueckpfand2.Enabled = True
        End If


        ' Not binds tighter than And, so the warning appears only when both the serial printer and
        ' printer 1 are off. Pressing OK logs the warning and continues to the Save and Close
        ' below. Cancel also saves and closes. Either way the form closes with the settings saved.
        If Not My.Settings.DruckerSeriell And Not My.Settings.Drucker1 Then
            If MessageBox.Show(Me, "Kein Drucker ausgewählt!", "ACHTUNG!", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                Protokoll_Txt("Kein Drucker ausgewählt!")
            Else
                My.Settings.Save()
                Me.Close()
                Exit Sub
            End If
        End If

        My.Settings.Save()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The key reader setting is stored before the port is touched, so a failed Open leaves
    ''' KellnerSchlüssel True with the port closed. The single Try covers both opening and closing.
    ''' </summary>
    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

        Try
            My.Settings.KellnerSchlüssel = CheckBox6.Checked
            With Kasse.SerialPort2
                If CheckBox6.Checked Then
                    If Not .IsOpen And My.Settings.KellnerSchlüssel = True Then
                        .PortName = My.Settings.SchlüsselComPort
                        .BaudRate = 9600
                        .DataBits = 8
                        .Parity = System.IO.Ports.Parity.None
                        .StopBits = System.IO.Ports.StopBits.One
                        .DtrEnable = True
                        .RtsEnable = True
                        .WriteTimeout = 1000
                        .ReadTimeout = 1000
                        .Encoding = System.Text.Encoding.GetEncoding(1252)
                        .Open()

                    End If
                Else
                    .Close()
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler beim Port öffnen/schliessen!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' PortName cannot be changed while a SerialPort is open, so an active key port is closed,
    ''' renamed and reopened. The new name is stored first, so if the reopen fails the setting
    ''' already points at the new port and the port stays closed.
    ''' </summary>
    Private Sub ComboBoxKellner_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxKellner.SelectedIndexChanged
        Try

            If CheckBox6.Checked Then
                My.Settings.SchlüsselComPort = ComboBoxKellner.Text
                Kasse.SerialPort2.Close()
                Kasse.SerialPort2.PortName = My.Settings.SchlüsselComPort
                Kasse.SerialPort2.Open()
            Else
                My.Settings.SchlüsselComPort = ComboBoxKellner.Text
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler beim ComPort öffnen", MessageBoxButtons.OK,
             MessageBoxIcon.Exclamation)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Index counts waiters from 1. When Index equals 23, it jumps to Kasse.KellnerAnz. Otherwise
    ''' it goes down by one but never below 1. For example, Index 5 becomes 4 and shows row 3, while
    ''' Index 1 stays at 1 and shows row 0.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Index = 23 Then
            Index = Kasse.KellnerAnz
            IndexNr.Text = Index
        Else
            If Index > 1 Then
                Index = Index - 1
                IndexNr.Text = Index
            End If
        End If

        ' The 1-based Index is turned into a row position by subtracting one. The row must exist
        ' in table 0, or the read throws.
        BedienungNr.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1).Item(2)

        ' A DBNull name or colour is shown as empty text. Assigning DBNull directly to Text would
        ' fail the conversion.
        If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(Index - 1).Item(4)) = True Then
            BedName.Text = ""
        Else
            BedName.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1).Item(4)
        End If

        If IsDBNull(Kasse.dsSchluessel.Tables(0).Rows(Index - 1).Item(3)) = True Then
            Farbe.Text = ""
        Else
            Farbe.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1).Item(3)
        End If

        Schluesselcode.Text = Kasse.dsSchluessel.Tables(0).Rows(Index - 1).Item(1)

    End Sub

End Class
