Imports System.IO

''' <summary>What reaches the device stand-ins (stubs/printers.sh, stubs/serial.sh) from a sale.</summary>
Public Class GeraeteTests
    ''' <summary>
    ''' Each printer writes to this path plus its number and ".bin", for example drucker1.bin.
    ''' </summary>
    Friend Const Drucker = "/tmp/cynobex-drucker/drucker"
    Const Seriell = "/tmp/cynobex-seriell/"
    ''' <summary>
    ''' GS 'V' 1 is the ESC/POS cut command. Each printed receipt ends with it, so its arrival marks
    ''' a complete receipt.
    ''' </summary>
    Const Schnitt = ChrW(29) & "V" & ChrW(1)

    ''' <summary>
    ''' A missing file counts as length 0, so an offset can be taken before a device has written
    ''' anything.
    ''' </summary>
    Friend Shared Function Laenge(datei As String) As Long
        Return If(File.Exists(datei), New FileInfo(datei).Length, 0)
    End Function

    ''' <summary>The bytes a device got after position ab (one char per byte), once they hold text or 20 s passed.</summary>
    Friend Shared Function Empfangen(datei As String, ab As Long, text As String) As String
        ' The deadline is 20 seconds from now, and s keeps the last read, so a timeout still
        ' returns what did arrive for the assertion message.
        Dim ende = Date.Now.AddSeconds(20), s = ""
        Do
            ' Warten pumps the UI message loop while polling, so the till's timers and printing
            ' can run on this same thread.
            Warten(200)
            ' FileShare.ReadWrite lets the file be opened while the writer still holds it open.
            Using f As New FileStream(datei, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                ' The position is clamped to the length so a file shorter than ab yields an empty
                ' read rather than a negative array size.
                f.Position = Math.Min(ab, f.Length)
                Dim b(CInt(f.Length - f.Position) - 1) As Byte
                f.Read(b, 0, b.Length)
                ' Code page 28591 maps each byte to the char with the same value, so a euro sent
                ' as byte 0x80 appears as ChrW(&H80).
                s = System.Text.Encoding.GetEncoding(28591).GetString(b)
            End Using
        Loop Until s.Contains(text) OrElse Date.Now > ende
        Return s
    End Function

    <Fact>
    Sub Barverkauf_druckt_Bon_und_Stationsbon()
        AufUi(Sub()
                  ' Routing key 2 to printer 2 makes the Brezel also go to the station printer.
                  ' Cola stays on the receipt only.
                  Dim k = NeueKasse(sql:=ZweiTasten & "UPDATE Tastenbelegung SET DruckerId = 2 WHERE Taste = 2;")
                  Dim s = Cynobex.My.MySettings.Default
                  s.Drucker1 = True : s.DruckerName1 = "Bondrucker1" : s.Drucker2 = True : s.DruckerName2 = "Bondrucker2" : s.Währung = "€"
                  Dim ab1 = Laenge(Drucker & "1.bin"), ab2 = Laenge(Drucker & "2.bin")
                  k.Button1.PerformClick()
                  k.Button2.PerformClick()
                  k.Istgleich.PerformClick()
                  Dim bon = Empfangen(Drucker & "1.bin", ab1, Schnitt)
                  ' The receipt opens with ESC t 16 to pick the character table and ESC a 1 to
                  ' center, followed by the header lines.
                  Assert.Contains(ChrW(27) & "t" & ChrW(16) & ChrW(27) & "a" & ChrW(1) & " CYNOBEX FREEWARE " & vbLf & " VERSION ", bon)
                  Assert.Contains("1 x Brezel", bon)
                  ' The sum 2,50 + 1,20 = 3,70 is followed by the currency byte 0x80 for "€".
                  Assert.Contains("Summe: 3,70 " & ChrW(&H80) & vbLf, bon)
                  Assert.EndsWith(Schnitt, bon)
                  Dim station = Empfangen(Drucker & "2.bin", ab2, Schnitt)
                  Assert.Contains("1 x Brezel", station)
                  Assert.DoesNotContain("Cola", station)
              End Sub)
    End Sub

    <Fact>
    Sub Kundendisplay_zeigt_Artikel_und_Rueckgeld()
        AufUi(Sub()
                  NeueKasse(sql:=ZweiTasten)
                  Dim s = Cynobex.My.MySettings.Default
                  ' The display settings are saved and the till is restarted with its data kept,
                  ' so it opens the serial port at start from the stored values.
                  s.Kundendisplay = True : s.KundendisplayComPort = "/tmp/ttyCynobexKundendisplay" : s.Save()
                  Dim ab = Laenge(Seriell & "kundendisplay.bin")
                  Dim k = NeueKasse(behalteDaten:=True)
                  k.Button1.PerformClick()
                  ' Form feed clears the display. The item name goes on line one, and the price is
                  ' right-aligned on line two.
                  Assert.Contains(ChrW(12) & "1 x Cola" & vbLf & vbCr & "       2,50 EUR", Empfangen(Seriell & "kundendisplay.bin", ab, "2,50 EUR"))
                  k.Istgleich.PerformClick()
                  k.GegebenButton.PerformClick()
                  k.Eingabe50.PerformClick()
                  ' After 50 is given for 2,50, the change 47,50 is shown. The text is matched as
                  ' the display receives it.
                  Assert.Contains(ChrW(12) & "       Zur}ck" & vbLf & vbCr & "      47,50 EUR", Empfangen(Seriell & "kundendisplay.bin", ab, "47,50 EUR"))
              End Sub)
    End Sub

    <Fact>
    Sub Serieller_Bondrucker_bekommt_den_Bon_nur_ohne_Drucker1()
        AufUi(Sub()
                  NeueKasse(sql:=ZweiTasten)
                  Dim s = Cynobex.My.MySettings.Default
                  ' The serial printer is saved first so the restarted till uses it.
                  s.DruckerSeriell = True : s.DruckerComPort = "/tmp/ttyCynobexDrucker" : s.Save()
                  Dim ab = Laenge(Seriell & "drucker-seriell.bin")
                  Dim k = NeueKasse(behalteDaten:=True)
                  ' The Brezel sale runs with printer 1 on and goes there. Printer 1 is turned off
                  ' before the Cola sale, so only that sale reaches the serial printer.
                  s.Drucker1 = True : s.DruckerName1 = "Bondrucker1" : s.Bonfuss1aktiv = True : s.Bonfuss1 = "1 € Pfand je Glas"
                  k.Button2.PerformClick()
                  k.Istgleich.PerformClick()
                  s.Drucker1 = False
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  ' The serial cut arrives as the text "V1" after GS and is followed by a line
                  ' feed, unlike the ESC/POS cut on printer 1.
                  Dim bon = Empfangen(Seriell & "drucker-seriell.bin", ab, ChrW(29) & "V1")
                  Assert.DoesNotContain("Brezel", bon)
                  Assert.Contains(" CYNOBEX FREEWARE ", bon)
                  Assert.Contains("1 x Cola", bon)
                  Assert.Contains("Summe: 2,50 EUR" & vbLf, bon)
                  ' The footer's "€" arrives as byte 0x80, like the currency sign.
                  Assert.Contains("1 " & ChrW(&H80) & " Pfand je Glas", bon)
                  Assert.EndsWith(ChrW(29) & "V1" & vbLf, bon)
              End Sub)
    End Sub
    <Fact>
    Sub Beleg_druckt_den_letzten_Verkauf()
        AufUi(Sub()
                  Dim k = NeueKasse(sql:=ZweiTasten)
                  Dim s = Cynobex.My.MySettings.Default
                  s.Drucker1 = True : s.DruckerName1 = "Bondrucker1"
                  k.Button1.PerformClick()
                  k.Istgleich.PerformClick()
                  ' The offset is taken after the sale, so only the reprinted receipt is read.
                  Dim ab = Laenge(Drucker & "1.bin")
                  k.btBeleg.PerformClick()
                  Dim beleg = Empfangen(Drucker & "1.bin", ab, Schnitt)
                  Assert.Contains("Beleg", beleg)
                  Assert.Contains("1 x Cola", beleg)
                  Assert.Contains("Bar", beleg)
                  ' The receipt button hides itself after one print.
                  Assert.False(k.btBeleg.Visible)
              End Sub)
    End Sub

End Class
