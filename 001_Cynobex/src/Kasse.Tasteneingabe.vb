' Handles a product key press on the till form. It first checks whether entry is allowed and sets
' the payment and cancel buttons. In programming mode it opens the key design dialog; otherwise it
' books the key's article as a receipt line through INSERT_Bon_Datarow. The flags GutscheinAktiv,
' RückpfandAktiv and StornoAktiv choose the sign, text and payment type of that line, and a
' deposit amount on the key adds a second line. Afterwards GutscheinAktiv, RückpfandAktiv and the
' quantity Anzahl_Eingabe are cleared, so they apply to one key press, and the result is mirrored
' to the virtual and serial customer displays.
Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TastenNr is 1-based and maps to row TastenNr - 1 of dsTasten.Tables(0). The columns read are
    ''' 1 (article text), 2 (gross unit price), 5 (tax rate in percent), 6 (MwstId), 9 (deposit
    ''' amount) and 10 (VK), plus the named columns UStID and MwST.
    ''' </summary>
    Sub TastenEingabe(TastenNr As Integer)
        Dim Brutto As Single
        Dim Mwst As Single
        Dim NettoEP As Single
        Dim MwstId As Integer
        ' These locals keep the fixed values shown here unless a branch below overrides them, and
        ' they are passed unchanged to every INSERT_Bon_Datarow call.
        Dim FormAusdruck As Integer = 0
        Dim GeschäftsFall As String = "Beleg"
        Dim Signatur As String = ""
        Dim Zahlverfahren As String = "Umsatz"
        Dim Status As String = "offen"
        Dim BelegId As String = "1"
        Dim VK As Integer

        ' Any key press hides and disables both receipt buttons.
        btBeleg.Enabled = False
        btBeleg.Visible = False
        btBeleg1.Enabled = False
        btBeleg1.Visible = False

        ' Entry goes ahead when table-number entry is not required, when a table number is already
        ' set, or in programming mode. Otherwise only the message at the end is shown, and nothing
        ' is booked or reset.
        If ((Not My.Settings.TischnrEingabe) Or (Tischnr <> 0) Or (Progmodus = 1)) Then
            Storno.Enabled = True
            Storno.BackColor = Color.Red
            Storno2.Enabled = True
            Storno2.BackColor = Color.Red
            GegebenButton.Enabled = False
            GegebenButton.BackColor = Color.LightGray
            GegebenButton2.Enabled = False
            GegebenButton2.BackColor = Color.LightGray
            Istgleich.Enabled = True
            Istgleich.BackColor = Color.DeepSkyBlue
            Istgleich2.Enabled = True
            Istgleich2.BackColor = Color.DeepSkyBlue

            ' The settings UnbarSperren, GutscheinSperren and PfandSperren keep their button pairs
            ' disabled even after an article has been entered.
            If My.Settings.UnbarSperren = True Then
                btUnbar.Enabled = False
                btUnbar1.Enabled = False
            Else
                btUnbar.Enabled = True
                btUnbar.BackColor = Color.DeepSkyBlue
                btUnbar1.Enabled = True
                btUnbar1.BackColor = Color.DeepSkyBlue
            End If

            If My.Settings.GutscheinSperren = True Then
                BtGutschein.Enabled = False
                btGutschein2.Enabled = False
            Else
                BtGutschein.Enabled = True
                btGutschein2.Enabled = True
            End If
            If My.Settings.PfandSperren = True Then
                BtRueckpfand.Enabled = False
                BtRueckpfand2.Enabled = False
            Else
                BtRueckpfand.Enabled = True
                BtRueckpfand2.Enabled = True
            End If

            ' Stores the pressed key in the shared field Taste before branching, so it is set in
            ' both programming and sales mode.
            Taste = TastenNr

            If Progmodus = 1 Then
                ' Places the design dialog relative to the form centre, shifted by fixed offsets.
                ' For example, a form 1024 wide at X = 0 gives 512 - 321 = 191. The Double result
                ' is converted to Integer on assignment.
                Dim LinksPos As Integer = Me.Width / 2 - 321 + Me.Location.X
                Dim TopPos As Integer = Me.Height / 2 - 236 + Me.Location.Y
                TastenDesign.Show()
                TastenDesign.Location = New Point(LinksPos, TopPos)
            Else
                ' A quantity of 0 means no quantity was typed, so one unit is booked.
                If Anzahl_Eingabe = 0 Then Anzahl_Eingabe = 1

                Label1.Text = Anzahl_Eingabe & " x"
                Label2.Text = dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)
                If My.Settings.VirtualKundenDisplay = True Then
                    Kundendisplay.Label1.Text = Anzahl_Eingabe & " x"
                    Kundendisplay.Label2.Text = dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)
                End If

                MwstId = dsTasten.Tables(0).Rows(TastenNr - 1).Item(6)
                VK = dsTasten.Tables(0).Rows(TastenNr - 1).Item(10)

                ' In voucher redemption, the displayed and booked amounts are the key price
                ' negated, and the payment type becomes EinzweckgutscheinEinloesung.
                If GutscheinAktiv = True Then
                    Label2.Text = CStr(dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)) & " Gutschein"
                    Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe * -1, "###0.00")
                    If My.Settings.VirtualKundenDisplay = True Then
                        Kundendisplay.Label2.Text = CStr(dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)) & " Gutschein"
                        Kundendisplay.Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe * -1, "###0.00")
                    End If
                    ' NettoEP is the single-unit amount, while Brutto is multiplied by the
                    ' quantity.
                    NettoEP = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * -1
                    Brutto = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe * -1

                    ' Extracts the tax contained in the gross amount as gross * rate / (100 +
                    ' rate). For example, 2 x 11.90 at 19 gives 23.80 * 0.19 / 1.19 = 3.80, booked
                    ' as -3.80.
                    Mwst = Anzahl_Eingabe * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 / (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 + 1) * -1
                    Zahlverfahren = "EinzweckgutscheinEinloesung"

                    BtGutschein.BackColor = Color.LightGray
                    btGutschein2.BackColor = Color.LightGray
                    ' A voucher line is always booked with MwstId 1, replacing the value from
                    ' column 6.
                    MwstId = 1

                Else
                    ' Deposit return uses the deposit amount from column 9 instead of the price
                    ' and books it negative.
                    If RückpfandAktiv = True Then
                        'Rückpfand
                        If CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) > 0 Then
                            ' The form label shows the unit deposit amount, while the customer
                            ' display shows the article text followed by Rückpfand.
                            Label2.Text = " Rückpfand " & Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)), "###0.00")
                            Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * Anzahl_Eingabe * -1, "###0.00")
                            If My.Settings.VirtualKundenDisplay = True Then
                                Kundendisplay.Label2.Text = CStr(dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)) & " Rückpfand"
                                Kundendisplay.Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * Anzahl_Eingabe * -1, "###0.00")
                            End If
                            NettoEP = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * -1
                            Brutto = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * Anzahl_Eingabe * -1

                            Mwst = Anzahl_Eingabe * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 / (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 + 1) * -1
                            Zahlverfahren = "PfandRueckzahlung"

                            BtRueckpfand.BackColor = Color.LightGray
                            BtRueckpfand2.BackColor = Color.LightGray

                            ' When PfandDrucken is off, the returned deposit gets MwstId 1;
                            ' otherwise the key's MwstId from column 6 is kept.
                            If My.Settings.PfandDrucken = False Then
                                MwstId = 1
                            End If
                        Else
                            ' A key without a deposit ends the method here, before anything is
                            ' booked. RückpfandAktiv and the quantity therefore stay set for the
                            ' next key.
                            Label2.Text = "Kein Pfand auf der Taste"
                            Exit Sub
                        End If
                    ElseIf StornoAktiv = True Then
                        ' In cancellation, the displayed amount stays positive but NettoEP, Brutto
                        ' and Mwst are booked negative, and the payment type remains Umsatz.
                        Label2.Text = dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)
                        Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe, "###0.00")
                        If My.Settings.VirtualKundenDisplay = True Then
                            Kundendisplay.Label2.Text = dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)
                            Kundendisplay.Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe, "###0.00")
                        End If
                        NettoEP = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * -1
                        Brutto = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe * -1

                        Mwst = Anzahl_Eingabe * -1 * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 / (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 + 1)
                        Zahlverfahren = "Umsatz"
                    Else
                        ' Normal sale. For example, 3 x 2.50 at 7 gives Brutto 7.50 and Mwst 7.50
                        ' * 0.07 / 1.07 ≈ 0.49.
                        Label2.Text = dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)
                        Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe, "###0.00")
                        If My.Settings.VirtualKundenDisplay = True Then
                            Kundendisplay.Label2.Text = dsTasten.Tables(0).Rows(TastenNr - 1).Item(1)
                            Kundendisplay.Label3.Text = Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe, "###0.00")
                        End If
                        NettoEP = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2))
                        Brutto = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * Anzahl_Eingabe

                        Mwst = Anzahl_Eingabe * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(2)) * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 / (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 + 1)

                    End If
                End If

                ' In training mode the line is still booked, but under the business case
                ' AVTraining and with all amounts zero. The article text passed to
                ' INSERT_Bon_Datarow is whatever Label2 holds at this point, and the timestamp is
                ' UTC.
                If Testbetrieb = 1 Then
                    GeschäftsFall = "AVTraining"
                    NettoEP = 0
                    Brutto = 0
                    Mwst = 0
                End If

                ' angepasst für AVTraining
                INSERT_Bon_Datarow(Anzahl_Eingabe, Label2.Text, NettoEP, Brutto, Mwst, MwstId, Tischnr, dsTasten.Tables(0).Rows(TastenNr - 1).Item("UStID"), dsTasten.Tables(0).Rows(TastenNr - 1).Item("MwST").ToString, Testbetrieb,
                    DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), TastenNr, BonNr, FormAusdruck, GeschäftsFall, Signatur, Zahlverfahren, Status, BelegId, VK)

                ' A second line for the deposit is added only when the key has a deposit and
                ' neither voucher nor deposit-return mode was used. This covers normal sales and
                ' cancellations, and the payment type becomes Pfand.
                If (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) > 0 And Not GutscheinAktiv And Not RückpfandAktiv) Then
                    Zahlverfahren = "Pfand"
                    ' This applies the same MwstId rule as the deposit return: when PfandDrucken
                    ' is off, MwstId becomes 1.
                    If My.Settings.PfandDrucken = False Then
                        MwstId = 1
                    End If
                    ' In training mode the deposit line is booked with zero amounts and no
                    ' cancellation question is asked. GeschäftsFall is already AVTraining from
                    ' above.
                    If Testbetrieb = 1 Then
                        NettoEP = 0
                        Brutto = 0
                        Mwst = 0
                        ' angepasst für AVTraining
                        INSERT_Bon_Datarow(Anzahl_Eingabe, "Pfand " & Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)), "###0.00"), NettoEP, Brutto, Mwst, MwstId, Tischnr, dsTasten.Tables(0).Rows(TastenNr - 1).Item("UStID"), dsTasten.Tables(0).Rows(TastenNr - 1).Item("MwST").ToString, Testbetrieb,
                    DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), TastenNr, BonNr, FormAusdruck, GeschäftsFall, Signatur, Zahlverfahren, Status, BelegId, VK)
                    Else
                        ' In a normal sale the deposit is booked positive per unit times quantity.
                        ' For example, 4 x 0.25 at 19 gives Brutto 1.00 and Mwst 1.00 * 0.19 /
                        ' 1.19 ≈ 0.16.
                        If StornoAktiv = False Then
                            NettoEP = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9))
                            Brutto = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * Anzahl_Eingabe
                            Mwst = Anzahl_Eingabe * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 / (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 + 1)
                            ' angepasst für AVTraining
                            INSERT_Bon_Datarow(Anzahl_Eingabe, "Pfand " & Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)), "###0.00"), NettoEP, Brutto, Mwst, MwstId, Tischnr, dsTasten.Tables(0).Rows(TastenNr - 1).Item("UStID"), dsTasten.Tables(0).Rows(TastenNr - 1).Item("MwST").ToString, Testbetrieb,
                    DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), TastenNr, BonNr, FormAusdruck, GeschäftsFall, Signatur, Zahlverfahren, Status, BelegId, VK)
                        Else
                            ' During cancellation the user decides whether the deposit is reversed
                            ' too. Answering No books no deposit line.
                            Dim pfandstorno As DialogResult = MessageBox.Show("Pfand auch stornieren?", "Bestätigung", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            If pfandstorno = DialogResult.Yes Then
                                NettoEP = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * -1
                                Brutto = CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * Anzahl_Eingabe * -1
                                Mwst = Anzahl_Eingabe * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)) * CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 / (CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(5)) / 100 + 1) * -1
                                ' angepasst für AVTraining
                                INSERT_Bon_Datarow(Anzahl_Eingabe, "Pfand " & Format(CSng(dsTasten.Tables(0).Rows(TastenNr - 1).Item(9)), "###0.00"), NettoEP, Brutto, Mwst, MwstId, Tischnr, dsTasten.Tables(0).Rows(TastenNr - 1).Item("UStID"), dsTasten.Tables(0).Rows(TastenNr - 1).Item("MwST").ToString, Testbetrieb,
                    DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), TastenNr, BonNr, FormAusdruck, GeschäftsFall, Signatur, Zahlverfahren, Status, BelegId, VK)
                            End If
                        End If
                    End If

                End If

                ' Clearing these after booking limits voucher and deposit-return mode to this one
                ' key. A quantity of 0 makes the next press default to 1 again.
                GutscheinAktiv = False
                RückpfandAktiv = False
                Anzahl_Eingabe = 0

                ' The serial customer display is written only when it is enabled in settings and
                ' the port is open. The sequence is Chr(12), the quantity and text passed through
                ' UmlautDisplay, a carriage return, then the amount with the currency setting.
                If (My.Settings.Kundendisplay) And (SerialPort3.IsOpen = True) Then
                    SerialPort3.Write(Chr(12))
                    SerialPort3.WriteLine(UmlautDisplay(Label1.Text & " " & Label2.Text))
                    SerialPort3.Write(Chr(13))
                    SerialPort3.Write("       " & Label3.Text & " " & My.Settings.Währung)
                End If

            End If
        Else
            ' The message appears only while table-number entry is required and no table number is
            ' set, outside programming mode.
            MsgBox(" Bitte zuerst Tischnummer eingeben! ")
        End If

    End Sub

    ''' <summary>
    ''' Toggles deposit-return mode. Switching it on also switches voucher mode off, so the two
    ''' modes never apply together. Both button pairs are recoloured so they show the same state.
    ''' </summary>
    Private Sub BtRueckpfand_Click(sender As Object, e As EventArgs) Handles BtRueckpfand.Click
        If RückpfandAktiv = True Then
            RückpfandAktiv = False
            BtRueckpfand.BackColor = Color.LightGray
            BtRueckpfand2.BackColor = Color.LightGray
        Else
            RückpfandAktiv = True
            GutscheinAktiv = False
            BtRueckpfand.BackColor = Color.Yellow
            BtRueckpfand2.BackColor = Color.Yellow
            BtGutschein.BackColor = Color.LightGray
            btGutschein2.BackColor = Color.LightGray
        End If
    End Sub

    ''' <summary>
    ''' This mirrors BtRueckpfand_Click for the second button set, and the two handlers have to be
    ''' changed together so they stay identical.
    ''' </summary>
    Private Sub BtRueckpfand2_Click(sender As Object, e As EventArgs) Handles BtRueckpfand2.Click
        If RückpfandAktiv = True Then
            RückpfandAktiv = False
            BtRueckpfand.BackColor = Color.LightGray
            BtRueckpfand2.BackColor = Color.LightGray
        Else
            RückpfandAktiv = True
            GutscheinAktiv = False
            BtRueckpfand.BackColor = Color.Yellow
            BtRueckpfand2.BackColor = Color.Yellow
            BtGutschein.BackColor = Color.LightGray
            btGutschein2.BackColor = Color.LightGray
        End If
    End Sub

End Class
