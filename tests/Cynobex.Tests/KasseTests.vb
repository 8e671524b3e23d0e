Imports System.IO

Public Class KasseTests

    <Fact>
    Sub Start_auf_neuer_Datenbank()
        AufUi(Sub()
                  ' A leftover receipt row in Bon must be gone after startup.
                  Dim k = NeueKasse(sql:=ZweiTasten & "INSERT INTO Bon (Anzahl, Artikel, Preis) VALUES (1, 'Rest', 1);")
                  Assert.Contains("FREEWARE", k.Text)
                  Assert.True(Application.OpenForms.OfType(Of Registrierung)().Single().Visible)
                  ' The schema provides 76 key rows. Button3 has no article and is disabled.
                  Assert.Equal(76, k.dsTasten.Tables(0).Rows.Count)
                  Assert.True(k.Button1.Enabled)
                  Assert.StartsWith("Cola", k.Button1.Text)
                  Assert.False(k.Button3.Enabled)
                  Assert.False(k.Button138.Enabled)
                  Assert.Equal(0, Abfrage("SELECT * FROM Bon").Rows.Count)
              End Sub)
    End Sub

    <Fact>
    Sub Taste_aus_dem_Tasteneditor_bleibt_nach_Neustart()
        AufUi(Sub()
                  Dim k = NeueKasse()
                  Passwort(k, "1905")
                  ' Progmodus 1 means programming mode. In that mode, clicking a key opens the key
                  ' editor instead of selling.
                  Assert.Equal(1, k.Progmodus)
                  k.Button3.PerformClick()
                  Dim editor = Cynobex.My.MyProject.Forms.TastenDesign
                  editor.CBArtikel.Text = "Apfelschorle"
                  editor.CBPreis.Text = "3,1"
                  editor.Uebernehmen.PerformClick()
                  ' Restarting with the data kept proves the edit was written to the database.
                  k = NeueKasse(behalteDaten:=True)
                  Assert.True(k.Button3.Enabled)
                  ' The entered price "3,1" shows as "3,10" on the key.
                  Assert.Equal("Apfelschorle" & vbCrLf & "3,10", k.Button3.Text)
              End Sub)
    End Sub

    <Fact>
    Sub Barverkauf_bucht_und_laesst_die_Summe_fuer_das_Rueckgeld()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=ZweiTasten)
                  ' Both counters are read before the sale so the test can check that each rises
                  ' by one.
                  Dim bonId = k.BonID, bonNr = k.BonNr
                  k.Button1.PerformClick()
                  k.Button2.PerformClick()
                  k.Istgleich.PerformClick()
                  Dim gesamt = Abfrage("SELECT Artikel, Preis, Zahlart_Typ, Bednr, Bon_ID FROM Gesamt ORDER BY Autowert")
                  Assert.Equal({"Cola", "Brezel"}, gesamt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Artikel"))))
                  Assert.All(gesamt.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("Bar", r("Zahlart_Typ")))
                  ' Without a waiter key, sales are booked on waiter number 100 and copied into
                  ' Bedienung100.
                  Assert.Equal(100L, CLng(gesamt.Rows(0)("Bednr")))
                  Assert.Equal(2, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
                  Assert.Equal(2, k.dsGesamt.Tables("Gesamt").Rows.Count)
                  Assert.Equal(bonId + 1, k.BonID)
                  Assert.Equal(bonNr + 1, k.BonNr)
                  Assert.Equal(0, k.PosZeile)
                  Assert.Equal(0, Abfrage("SELECT * FROM Bon").Rows.Count)
                  ' The total of 2,50 + 1,20 is kept for the change calculation. The = key is
                  ' disabled, and the given-amount key is enabled.
                  Assert.Equal(3.7, k.GDSumme, 3)
                  Assert.False(k.Istgleich.Enabled)
                  Assert.True(k.GegebenButton.Enabled)
                  Assert.True(k.btBeleg.Visible)
              End Sub)
    End Sub

    <Fact>
    Sub Kellnerschluessel_bucht_auf_die_Nummer_seiner_Zeile()
        AufUi(Sub()
                  ' The SQL gives the waiter key rows 3 and 23 the codes "K3" and "K23".
                  Dim k = NeueKasse(sql:=Cola & "UPDATE Schluessel SET Code = 'K' || ID WHERE ID IN (3, 23);")
                  Cynobex.My.MySettings.Default.Kellnermodus = True
                  For Each code In {"K3", "K23"}
                      ' As SerialPort2_DataReceived hands the reader's code to the window.
                      GetType(Kasse).GetField("PufferString", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(k, code)
                      ' The delegate is invoked on the window so it runs as the serial handler's
                      ' Invoke would.
                      k.Invoke(CType(GetType(Kasse).GetField("SerRecDaten", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(k), [Delegate]))
                      k.Button1.PerformClick()
                      k.Istgleich.PerformClick()
                  Next
                  ' The code K3 books on number 3, and K23 books on 100.
                  Assert.Equal({3L, 100L}, Abfrage("SELECT Bednr FROM Gesamt ORDER BY Autowert").Rows.Cast(Of DataRow).Select(Function(r) CLng(r(0))))
                  Assert.Equal(1, Abfrage("SELECT * FROM Bedienung3").Rows.Count)
                  Assert.Equal(1, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
              End Sub)
    End Sub

    <Fact>
    Sub Anfangsbestand_wird_als_Wechselgeld_gefunden()
        AufUi(Sub()
                  ' The first waiter key has neither name nor colour.
                  Dim k = NeueKasse(sql:="UPDATE Schluessel SET BedName = NULL, Farbe = NULL WHERE ID = 1;")
                  Dim einstellung = Cynobex.My.MyProject.Forms.Einstellung
                  einstellung.Show()
                  Dim seite As Control = einstellung.BtAnfBestBuchen
                  ' The method climbs from the button to its tab page and selects that page in its
                  ' TabControl, so the button is on the visible page.
                  Do Until TypeOf seite Is TabPage
                      seite = seite.Parent
                  Loop
                  CType(seite.Parent, TabControl).SelectedTab = CType(seite, TabPage)
                  einstellung.TxtAnfangsBest.Text = ""
                  einstellung.BtAnfBestBuchen.PerformClick()
                  ' An empty starting amount is rejected with this message.
                  Assert.Contains(Meldungen, Function(m) m.Contains("Wert darf nicht 0 sein!"))
                  einstellung.TxtAnfangsBest.Text = "100"
                  einstellung.BtAnfBestBuchen.PerformClick()
                  ' A starting amount of 100 becomes the change float.
                  Assert.Equal(100.0F, k.Wechselgeld())
              End Sub)
    End Sub

    <Fact>
    Sub Eigenes_Startpasswort_ersetzt_1905()
        AufUi(Sub()
                  Dim k = NeueKasse()
                  ' As the settings page stores a new password.
                  Cynobex.My.MySettings.Default.Startwort = Testzeit.Verschlüsseln("4711", "21")
                  Passwort(k, "1905")
                  ' Once a custom password is set, 1905 no longer opens programming mode.
                  Assert.Equal(0, k.Progmodus)
                  Passwort(k, "4711")
                  Assert.Equal(1, k.Progmodus)
              End Sub)
    End Sub

    <Fact>
    Sub Vorgaben_der_Einstellungen_bleiben_nach_dem_Speichern()
        AufUi(Sub()
                  NeueKasse()
                  Cynobex.My.MySettings.Default.Save()
                  Cynobex.My.MySettings.Default.Reload()
                  ' The defaults survive a Save and Reload: 1905 as the start password and 12 as
                  ' the storno password.
                  Assert.Equal("1905", Cynobex.My.MySettings.Default.Startwort)
                  Assert.Equal("12", Cynobex.My.MySettings.Default.Stornopasswort)
              End Sub)
    End Sub

    <Fact>
    Sub Verschluesseln_und_Entschluesseln_geben_den_Text_zurueck()
        Dim geheim = Testzeit.Verschlüsseln("4711", "21")
        ' The stored form differs from the plain text, and decrypting it with the same key gives
        ' the plain text back.
        Assert.NotEqual("4711", geheim)
        Assert.Equal("4711", Testzeit.Entschlüsseln(geheim, "21"))
    End Sub
    <Fact>
    Sub Servicepasswort_2105_zeigt_SQL_Abfragen()
        AufUi(Sub()
                  Dim k = NeueKasse()
                  Passwort(k, "2105")
                  Dim anzeige = Application.OpenForms.OfType(Of SQLAnzeige)().Single()
                  anzeige.TextBox1.Text = "SELECT * FROM USt"
                  anzeige.BtAusfuehren.PerformClick()
                  ' The USt table in the new database has 3 rows.
                  Assert.Equal(3, anzeige.DataGridView1.RowCount)
              End Sub)
    End Sub

    <Fact>
    Sub Registrierung_speichert_Adresse_und_laesst_den_Status()
        AufUi(Sub()
                  NeueKasse()
                  Dim reg = Application.OpenForms.OfType(Of Registrierung)().Single()
                  reg.TxEmail.Text = "kasse@verein.example"
                  reg.TxCode.Text = "1234-5678"
                  reg.BtSpeichern.PerformClick()
                  Dim zeile = Abfrage("SELECT Status, Emailadresse, Code FROM Registrierung").Rows(0)
                  ' The Status column stays "0". The columns are compared as strings.
                  Assert.Equal({"0", "kasse@verein.example", "1234-5678"}, zeile.ItemArray.Select(Function(x) CStr(x)))
                  ' After a restart the till title still says FREEWARE.
                  Assert.Contains("FREEWARE", NeueKasse(behalteDaten:=True).Text)
              End Sub)
    End Sub

End Class
