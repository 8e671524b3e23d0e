Imports System.IO

''' <summary>The day closing (Z report) of the whole till and of the main till.</summary>
Public Class AbschlussTests
    Shared ReadOnly Berichte As String = Path.Combine(Daten, "Finanzberichte")

    ''' <summary>Password 1905 opens programming mode, where the Z keys are.</summary>
    Private Shared Sub Programmiermodus(k As Kasse)
        Dim s = Cynobex.My.MySettings.Default
        s.Drucker1 = True : s.DruckerName1 = "Bondrucker1"
        Passwort(k, "1905")
    End Sub

    Private Shared Function PdfText(datei As String) As String
        Dim info As New ProcessStartInfo("pdftotext", "-layout """ & datei & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(info)
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Sub Z_Gesamtbericht_schreibt_Bericht_und_DSFinVK_und_leert_die_Tabellen()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=ZweiTasten)
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  k.Button2.PerformClick()
                  k.btUnbar.PerformClick()
                  Dim zNr = Cynobex.My.MySettings.Default.Z_NR
                  Programmiermodus(k)
                  k.Z_Gesamtbericht.PerformClick()
                  Assert.Equal(zNr + 1, Cynobex.My.MySettings.Default.Z_NR)
                  Assert.Equal(0, Abfrage("SELECT * FROM Gesamt").Rows.Count)
                  Assert.Equal(0, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
                  Dim pdf = PdfText(Directory.GetFiles(Berichte, "*.pdf").Single())
                  Assert.Matches("(?s)\nBAR Umsatz in EUR:.*?0,40\s+2,50\n.*\nUNBAR Umsatz in EUR:.*?0,08\s+1,20\n", pdf)
                  Assert.Matches("19\s*%\s+2,500\s+2,101\s+0,399", pdf)
                  Assert.Matches("7\s*%\s+1,200\s+1,122\s+0,079", pdf)
                  Dim ordner = Directory.GetDirectories(Path.Combine(Daten, "DSFinV_K2.4"), CStr(zNr), SearchOption.AllDirectories).Single()
                  Dim zeilen = File.ReadAllText(Path.Combine(ordner, "lines.csv"))
                  Assert.Contains("Cola", zeilen)
                  Assert.Contains("Brezel", zeilen)
                  Dim zahlarten = File.ReadAllText(Path.Combine(ordner, "payment.csv"))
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
                  Assert.Contains(Meldungen, Function(m) m.Contains("Es sind keine Daten vorhanden!"))
                  Assert.Equal(zNr, Cynobex.My.MySettings.Default.Z_NR)
                  Assert.Empty(Directory.GetFiles(Berichte))
              End Sub)
    End Sub

    <Fact>
    Sub Z_Hauptkasse_druckt_und_leert_nur_Bedienung100()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=ZweiTasten)
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  Dim ab = GeraeteTests.Laenge(GeraeteTests.Drucker & "1.bin")
                  Programmiermodus(k)
                  k.Z_BedBericht.PerformClick()
                  Dim bericht = GeraeteTests.Empfangen(GeraeteTests.Drucker & "1.bin", ab, "UMSATZ: 2,50 EUR")
                  Assert.Contains("Hauptkasse", bericht)
                  Assert.Contains("UMSATZ: 2,50 EUR", bericht)
                  Assert.Equal(0, Abfrage("SELECT * FROM Bedienung100").Rows.Count)
                  Assert.Equal(1, Abfrage("SELECT * FROM Gesamt").Rows.Count)
              End Sub)
    End Sub
End Class
