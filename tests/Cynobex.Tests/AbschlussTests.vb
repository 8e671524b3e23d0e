Imports System.IO

''' <summary>The day closing (Z report) of the whole till and of the main till.</summary>
Public Class AbschlussTests
    ''' <summary>
    ''' Reports land in the Finanzberichte folder of the data directory, which NeueKasse recreates
    ''' empty unless it keeps the data, so a test can expect exactly the files its own closing
    ''' wrote.
    ''' </summary>
    Shared ReadOnly Berichte As String = Path.Combine(Daten, "Finanzberichte")

    ''' <summary>Password 1905 opens programming mode, where the Z keys are.</summary>
    Private Shared Sub Programmiermodus(k As Kasse)
        Dim s = Cynobex.My.MySettings.Default
        ' Printer 1 is switched on before entering programming mode, so the Z keys have a receipt
        ' printer to print to.
        s.Drucker1 = True : s.DruckerName1 = "Bondrucker1"
        Passwort(k, "1905")
    End Sub

    Private Shared Function PdfText(datei As String) As String
        ' pdftotext with "-" as its output writes the text to standard output, and -layout keeps
        ' the columns in place so the regexes can match a label and its amounts on one line. The
        ' file name is quoted for paths with spaces.
        Dim info As New ProcessStartInfo("pdftotext", "-layout """ & datei & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Sub Z_Gesamtbericht_schreibt_Bericht_und_DSFinVK_und_leert_die_Tabellen()
        AufUi(Sub()
                  ' Key 3 has no VAT ID.
                  Dim k = NeueKasse(sql:=ZweiTasten & "UPDATE Tastenbelegung SET UStID = NULL WHERE Taste = 3;")
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  k.Button2.PerformClick()
                  k.btUnbar.PerformClick()
                  ' The Z number is read before closing so the test can check the increment and
                  ' find the export folder, which is named after this old number.
                  Dim zNr = Cynobex.My.MySettings.Default.Z_NR
                  Programmiermodus(k)
                  k.Z_Gesamtbericht.PerformClick()
                  ' A successful closing raises the Z number by exactly one.
                  Assert.Equal(zNr + 1, Cynobex.My.MySettings.Default.Z_NR)
                  ' Both the full journal and the main till's table are empty after a full
                  ' closing.
                  Assert.Equal(0, Abfrage("SELECT * FROM Gesamt").Rows.Count)
                  Assert.Equal(0, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
                  ' Single() fails unless exactly one PDF was written into the folder NeueKasse
                  ' emptied.
                  Dim pdf = PdfText(Directory.GetFiles(Berichte, "*.pdf").Single())
                  ' Cash holds the Cola at 2,50 gross with 0,40 VAT. Card holds the Brezel at 1,20
                  ' gross with 0,08 VAT. The (?s) flag lets ".*" cross lines between the two
                  ' blocks.
                  Assert.Matches("(?s)\nBAR Umsatz in EUR:.*?0,40\s+2,50\n.*\nUNBAR Umsatz in EUR:.*?0,08\s+1,20\n", pdf)
                  ' Per-rate table: rate, gross, net, VAT. At 19 %, 2,500 gross splits into 2,101
                  ' net and 0,399 VAT, since 2,500 − 0,399 = 2,101.
                  Assert.Matches("19\s*%\s+2,500\s+2,101\s+0,399", pdf)
                  Assert.Matches("7\s*%\s+1,200\s+1,122\s+0,079", pdf)
                  ' The export folder for this closing is searched by name at any depth, and it
                  ' must be unique.
                  Dim ordner = Directory.GetDirectories(Path.Combine(Daten, "DSFinV_K2.4"), CStr(zNr), SearchOption.AllDirectories).Single()
                  Dim zeilen = File.ReadAllText(Path.Combine(ordner, "lines.csv"))
                  Assert.Contains("Cola", zeilen)
                  Assert.Contains("Brezel", zeilen)
                  Dim zahlarten = File.ReadAllText(Path.Combine(ordner, "payment.csv"))
                  ' The CSV files use a decimal point and semicolons, unlike the comma decimals on
                  ' the printed report.
                  Assert.Contains(";Bar;;2.50", zahlarten)
                  Assert.Contains(";Unbar;;1.20", zahlarten)
              End Sub)
    End Sub

    <Fact>
    Sub Z_Gesamtbericht_ohne_Daten_aendert_nichts()
        AufUi(Sub()
                  Dim k = NeueKasse()
                  Dim zNr = Cynobex.My.MySettings.Default.Z_NR
                  Programmiermodus(k)
                  k.Z_Gesamtbericht.PerformClick()
                  ' An empty journal only raises this message.
                  Assert.Contains(Meldungen, Function(m) m.Contains("Es sind keine Daten vorhanden!"))
                  ' The Z number stays unchanged when there is no data.
                  Assert.Equal(zNr, Cynobex.My.MySettings.Default.Z_NR)
                  ' No report file is written when there is no data.
                  Assert.Empty(Directory.GetFiles(Berichte))
              End Sub)
    End Sub

    <Fact>
    Sub Z_Hauptkasse_druckt_und_leert_nur_Bedienung100()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=ZweiTasten)
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  ' The file offset is taken before printing, so Empfangen reads only the bytes
                  ' this report sent.
                  Dim ab = GeraeteTests.Laenge(GeraeteTests.Drucker & "1.bin")
                  Programmiermodus(k)
                  ' A printer that fails keeps the data for the next try.
                  Cynobex.My.MySettings.Default.DruckerName1 = "Fehlt"
                  k.Z_BedBericht.PerformClick()
                  ' The row in Bedienung100 survives the failed print.
                  Assert.Equal(1, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
                  Cynobex.My.MySettings.Default.DruckerName1 = "Bondrucker1"
                  k.Z_BedBericht.PerformClick()
                  Dim bericht = GeraeteTests.Empfangen(GeraeteTests.Drucker & "1.bin", ab, "UMSATZ: 2,50 EUR")
                  Assert.Contains("Hauptkasse", bericht)
                  Assert.Contains("UMSATZ: 2,50 EUR", bericht)
                  ' A main-till closing clears only Bedienung100. The full journal Gesamt keeps
                  ' its row for the later full closing.
                  Assert.Equal(0, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
                  Assert.Equal(1, Abfrage("SELECT * FROM Gesamt").Rows.Count)
              End Sub)
    End Sub

    <Fact>
    Sub Tar_des_TSE_Exports_endet_am_ersten_Nullblock()
        ' One file of 5 bytes, padded with zero blocks to a 10240-byte record as tar writers do.
        Dim tar(10239) As Byte
        ' The tar header starts with the member name at offset 0.
        Text.Encoding.ASCII.GetBytes("a.log").CopyTo(tar, 0)
        ' Offset 124 is the tar size field, written in octal ASCII, so "00000000005" means 5
        ' bytes.
        Text.Encoding.ASCII.GetBytes("00000000005").CopyTo(tar, 124)
        ' Offset 136 is the modification-time field.
        Text.Encoding.ASCII.GetBytes("00000000000").CopyTo(tar, 136)
        ' The file data begins at the next 512-byte block. The rest of the 10240 bytes stays zero.
        Text.Encoding.ASCII.GetBytes("Hallo").CopyTo(tar, 512)
        ' Single() fails if Untar turns the trailing zero blocks into further entries.
        Dim datei = TSE.Untar(tar).Single()
        Assert.Equal("a.log", datei.name)
        Assert.Equal("Hallo", Text.Encoding.ASCII.GetString(datei.value))
    End Sub
End Class
