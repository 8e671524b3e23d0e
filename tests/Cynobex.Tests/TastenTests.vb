''' <summary>The keys of the main window whose handlers switch the till's modes.</summary>
Public Class TastenTests

    ''' <summary>
    ''' Rows are ordered by Autowert so Last() is the newest booked line.
    ''' </summary>
    Private Shared Function BonZeilen() As DataRow()
        Return Abfrage("SELECT * FROM Bon ORDER BY Autowert").Rows.Cast(Of DataRow).ToArray()
    End Function

    <Fact>
    Sub Gegeben_und_50_zeigen_das_Rueckgeld()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  k.GegebenButton.PerformClick()
                  ' After the given-amount key, the P key shows a comma for entering amounts.
                  Assert.Equal(",", k.EingabeP.Text)
                  ' The 50 key must lie fully inside the key group.
                  Assert.True(k.Eingabe50.Right <= k.GroupBox1.Width)
                  k.Eingabe50.PerformClick()
                  Assert.Equal("ZURÜCK", k.Label2.Text)
                  ' 50,00 given minus 2,50 leaves 47,50 in change.
                  Assert.Equal("47,50", k.Label3.Text)
                  Assert.Equal(320, k.GroupBox1.Width)
              End Sub)
    End Sub

    <Fact>
    Sub Gutschein_bucht_eine_negative_Zeile()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  k.Button1.PerformClick()
                  k.BtGutschein.PerformClick()
                  k.Button1.PerformClick()
                  Dim zeile = BonZeilen().Last()
                  ' After the voucher key, the next sale books the item at minus its price with
                  ' the voucher redemption type.
                  Assert.Equal(-2.5, CDbl(zeile("Preis")), 3)
                  Assert.Equal("EinzweckgutscheinEinloesung", zeile("GV_Typ"))
              End Sub)
    End Sub

    <Fact>
    Sub Stornomodus_nach_Passwort_12_bucht_negativ()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  k.BtStorno.PerformClick()
                  ' The storno key asks for a password, and the digits 1, 2 and Enter type "12".
                  For Each t In {k.Eingabe1, k.Eingabe2, k.EnterButton}
                      t.PerformClick()
                  Next
                  k.Button1.PerformClick()
                  Assert.Equal(-2.5, CDbl(BonZeilen().Single()("Preis")), 3)
                  ' A second press of the storno key leaves storno mode, so the next Cola books
                  ' +2,50 again.
                  k.BtStorno.PerformClick()
                  k.Button1.PerformClick()
                  Assert.Equal(2.5, CDbl(BonZeilen().Last()("Preis")), 3)
              End Sub)
    End Sub

    <Fact>
    Sub Tischnummer_erreicht_Statuszeile_und_Bonzeilen()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  ' As a mouse click does, focus moves to each key before its click.
                  For Each t In {k.EingabeTnr, k.Eingabe1, k.Eingabe2, k.EnterButton, k.Button1}
                      t.Focus()
                      t.PerformClick()
                  Next
                  ' The table number 12 typed after the table key shows in the status bar and is
                  ' stored on the booked line.
                  Assert.Equal("Tischnr: 12", k.ToolStripStatusLabel5.Text)
                  Assert.Equal(12L, CLng(BonZeilen().Single()("Tischnr")))
              End Sub)
    End Sub

    <Fact>
    Sub Nach_Storno_Passwort_oeffnet_1905_den_Programmiermodus()
        AufUi(Sub()
                  Dim k = NeueKasse()
                  For Each t In {k.BtStorno, k.Eingabe1, k.Eingabe2, k.EnterButton}
                      t.PerformClick()
                  Next
                  ' The storno password entry must not leave Passworteingabe in a state that
                  ' blocks the start password.
                  Passwort(k, "1905")
                  Assert.Equal(1, k.Progmodus)
              End Sub)
    End Sub

    <Fact>
    Sub Testbetrieb_bucht_Test_Bit_1_ohne_Betrag()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  ' The group is made visible so its test-mode button responds to a click.
                  k.GroupBox2.Visible = True
                  k.btTestbetrieb.PerformClick()
                  k.Button1.PerformClick()
                  Dim zeile = BonZeilen().Single()
                  Assert.Equal(1L, CLng(zeile("Test_Bit")))
                  Assert.Equal(0.0, CDbl(zeile("Preis")))
                  ' In test mode a sale books Test_Bit 1, price 0 and receipt type "AVTraining".
                  Assert.Equal("AVTraining", zeile("Bon_Typ"))
                  ' Not switched back while a receipt is open.
                  k.btTestbetrieb.PerformClick()
                  k.Button1.PerformClick()
                  ' The second line still has Test_Bit 1.
                  Assert.Equal(1L, CLng(BonZeilen().Last()("Test_Bit")))
              End Sub)
    End Sub

    <Fact>
    Sub Protokoll_mit_P_zeigen_und_mit_Klick_schliessen()
        AufUi(Sub()
                  Dim k = NeueKasse()
                  k.EingabeP.PerformClick()
                  Assert.True(k.TextBox1.Visible)
                  ' TextBox has no PerformClick, so its protected OnClick is invoked through
                  ' reflection to raise Click.
                  k.TextBox1.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(k.TextBox1, {EventArgs.Empty})
                  Assert.False(k.TextBox1.Visible)
                  ' Closing the log shows the key group again.
                  Assert.True(k.GroupBox1.Visible)
              End Sub)
    End Sub

    <Fact>
    Sub Tisch_bezahlt_loescht_nur_seine_Zeilen()
        AufUi(Sub()
                  ' Two tables are created with open items, tables 3 and 7.
                  Dim k = NeueKasse(sql:="INSERT INTO Tisch (Tischnr, Anzahl, Artikel, Preis) VALUES (3, 1, 'Bier', 4.5), (7, 2, 'Wein', 9);")
                  ' The tables page is removed at start; the test puts it back.
                  k.TabControl1.TabPages.Add(k.TabPage3)
                  k.TabControl1.SelectedTab = k.TabPage3
                  ' The pause lets the grid fill after its page is selected.
                  Warten(200)
                  ' The row whose first cell is "7" is selected, so only table 7 is paid.
                  k.DataGridView2.CurrentCell = k.DataGridView2.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "7").Cells(0)
                  k.TNrBezahlt.PerformClick()
                  Assert.Equal({3L}, Abfrage("SELECT Tischnr FROM Tisch").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
              End Sub)
    End Sub

    ''' <summary>Answers the next file dialog titled titel with the file datei, as a user types it and clicks Open.</summary>
    Private Shared Sub DateiWaehlen(titel As String, datei As String)
        ' The timer is created on the UI thread and keeps ticking inside the dialog's modal loop,
        ' which blocks TLaden's click handler.
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Text = titel)
                               ' Ticks keep polling until the dialog appears.
                               If f Is Nothing Then Return
                               ' The timer is disposed before answering, so each call answers only
                               ' one dialog.
                               t.Dispose()
                               ' The editable combo box is the file-name field of the dialog.
                               Steuerelemente(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = datei
                               CType(f.AcceptButton, Button).PerformClick()
                           End Sub
    End Sub

    Private Shared Function Steuerelemente(c As Control) As IEnumerable(Of Control)
        ' The method searches depth-first, yielding each control before its children.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Steuerelemente(x)))
    End Function

    <Fact>
    Sub Tastenbelegung_laden_und_bei_unlesbarer_Datei_behalten()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  Passwort(k, "1905")
                  Dim gut = IO.Path.Combine(Daten, "tasten.xml"), kaputt = IO.Path.Combine(Daten, "kaputt.xml")
                  ' As TSpeichern writes it.
                  k.dsTasten.WriteXml(gut)
                  ' The second file is cut-off XML that cannot be read.
                  IO.File.WriteAllText(kaputt, "<NewDataSet><Tastenbelegung><Taste>1</Taste>")
                  ' Key 1 is changed in the database so that loading the saved file shows it
                  ' turned back to Cola.
                  Ausfuehren("UPDATE Tastenbelegung SET Artikel = 'Wasser' WHERE Taste = 1;")
                  DateiWaehlen("Tastenbelegung laden", gut)
                  k.TLaden.PerformClick()
                  Assert.Equal("Cola", Abfrage("SELECT Artikel FROM Tastenbelegung WHERE Taste = 1").Rows(0)(0))
                  DateiWaehlen("Tastenbelegung laden", kaputt)
                  k.TLaden.PerformClick()
                  ' The unreadable file leaves all 76 keys in the database and in the DataSet, and
                  ' Cola stays on the key.
                  Assert.Equal(76, Abfrage("SELECT * FROM Tastenbelegung").Rows.Count)
                  Assert.Equal(76, k.dsTasten.Tables(0).Rows.Count)
                  Assert.StartsWith("Cola", k.Button1.Text)
              End Sub)
    End Sub

    <Fact>
    Sub Schliessen_nur_ohne_offenen_Bon()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=Cola)
                  k.Button1.PerformClick()
                  ' Button44 closes the till only when no receipt is open.
                  k.Button44.PerformClick()
                  Assert.False(k.IsDisposed)
                  k.Istgleich.PerformClick()
                  k.Button44.PerformClick()
                  Assert.True(k.IsDisposed)
              End Sub)
    End Sub
End Class
