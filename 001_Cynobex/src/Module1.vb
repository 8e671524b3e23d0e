' Drives the Kasse form's button grid and keeps its text log. One routine copies the first 76 rows
' of the first table in Kasse.dsTasten onto Button1 to Button38 and Button101 to Button138, and
' decides each button's enabled state from whether its first text column is empty. Text helpers
' turn strings into character-substituted or space-padded output, and another turns the first
' eight characters of a string into a hex code. The log lives in Kasse.TextBox1, is rewritten to
' protokoll.txt under My Documents\Cynobex2 after each change and can be read back from there,
' while tse.txt is opened here only to append. The rest exports a DataTable as semicolon text,
' copies a DataGridView into a new Excel workbook and asks WMI for a drive's volume serial number.
Imports System.IO

Module Module1


  ''' <summary>
  ''' Reads rows 0 to 75 of dsTasten.Tables(0) and pushes them onto the 76 buttons in three passes:
  ''' enabled state, then caption, then back colour. Column 1 holds the first caption line, column 2
  ''' the second line and column 3 an HTML colour string. The table needs at least 76 rows, because
  ''' a shorter table makes Rows(I) throw inside the first loop before any button changes. Column 4
  ''' is overwritten here, so whatever it held before is replaced by the derived flag.
  ''' </summary>
  Sub TastenTextAktualisieren()


    Dim I As Integer = 0
    ' The bound 75 is the last row index used by the assignments below, so the flags written here
    ' cover exactly the rows those assignments read.
    For I = 0 To 75 Step 1
      ' A row with empty column 1 text gets False, and any non-empty text, even a single space,
      ' gets True. The column 2 text plays no part in this decision.
      If Kasse.dsTasten.Tables(0).Rows(I).Item(1) = "" Then
        Kasse.dsTasten.Tables(0).Rows(I).Item(4) = False
      Else
        Kasse.dsTasten.Tables(0).Rows(I).Item(4) = True
      End If

    Next


    ' Rows 0 to 37 map one-to-one onto Button1 to Button38, so row N drives button N + 1: row 0 is
    ' Button1 and row 37 is Button38.
    Kasse.Button1.Enabled = Kasse.dsTasten.Tables(0).Rows(0).Item(4)
    Kasse.Button2.Enabled = Kasse.dsTasten.Tables(0).Rows(1).Item(4)
    Kasse.Button3.Enabled = Kasse.dsTasten.Tables(0).Rows(2).Item(4)
    Kasse.Button4.Enabled = Kasse.dsTasten.Tables(0).Rows(3).Item(4)
    Kasse.Button5.Enabled = Kasse.dsTasten.Tables(0).Rows(4).Item(4)
    Kasse.Button6.Enabled = Kasse.dsTasten.Tables(0).Rows(5).Item(4)
    Kasse.Button7.Enabled = Kasse.dsTasten.Tables(0).Rows(6).Item(4)
    Kasse.Button8.Enabled = Kasse.dsTasten.Tables(0).Rows(7).Item(4)
    Kasse.Button9.Enabled = Kasse.dsTasten.Tables(0).Rows(8).Item(4)
    Kasse.Button10.Enabled = Kasse.dsTasten.Tables(0).Rows(9).Item(4)
    Kasse.Button11.Enabled = Kasse.dsTasten.Tables(0).Rows(10).Item(4)
    Kasse.Button12.Enabled = Kasse.dsTasten.Tables(0).Rows(11).Item(4)
    Kasse.Button13.Enabled = Kasse.dsTasten.Tables(0).Rows(12).Item(4)
    Kasse.Button14.Enabled = Kasse.dsTasten.Tables(0).Rows(13).Item(4)
    Kasse.Button15.Enabled = Kasse.dsTasten.Tables(0).Rows(14).Item(4)
    Kasse.Button16.Enabled = Kasse.dsTasten.Tables(0).Rows(15).Item(4)
    Kasse.Button17.Enabled = Kasse.dsTasten.Tables(0).Rows(16).Item(4)
    Kasse.Button18.Enabled = Kasse.dsTasten.Tables(0).Rows(17).Item(4)
    Kasse.Button19.Enabled = Kasse.dsTasten.Tables(0).Rows(18).Item(4)
    Kasse.Button20.Enabled = Kasse.dsTasten.Tables(0).Rows(19).Item(4)
    Kasse.Button21.Enabled = Kasse.dsTasten.Tables(0).Rows(20).Item(4)
    Kasse.Button22.Enabled = Kasse.dsTasten.Tables(0).Rows(21).Item(4)
    Kasse.Button23.Enabled = Kasse.dsTasten.Tables(0).Rows(22).Item(4)
    Kasse.Button24.Enabled = Kasse.dsTasten.Tables(0).Rows(23).Item(4)
    Kasse.Button25.Enabled = Kasse.dsTasten.Tables(0).Rows(24).Item(4)
    Kasse.Button26.Enabled = Kasse.dsTasten.Tables(0).Rows(25).Item(4)
    Kasse.Button27.Enabled = Kasse.dsTasten.Tables(0).Rows(26).Item(4)
    Kasse.Button28.Enabled = Kasse.dsTasten.Tables(0).Rows(27).Item(4)
    Kasse.Button29.Enabled = Kasse.dsTasten.Tables(0).Rows(28).Item(4)
    Kasse.Button30.Enabled = Kasse.dsTasten.Tables(0).Rows(29).Item(4)
    Kasse.Button31.Enabled = Kasse.dsTasten.Tables(0).Rows(30).Item(4)
    Kasse.Button32.Enabled = Kasse.dsTasten.Tables(0).Rows(31).Item(4)
    Kasse.Button33.Enabled = Kasse.dsTasten.Tables(0).Rows(32).Item(4)
    Kasse.Button34.Enabled = Kasse.dsTasten.Tables(0).Rows(33).Item(4)
    Kasse.Button35.Enabled = Kasse.dsTasten.Tables(0).Rows(34).Item(4)
    Kasse.Button36.Enabled = Kasse.dsTasten.Tables(0).Rows(35).Item(4)
    Kasse.Button37.Enabled = Kasse.dsTasten.Tables(0).Rows(36).Item(4)
    Kasse.Button38.Enabled = Kasse.dsTasten.Tables(0).Rows(37).Item(4)

    ' The second block starts at row 38 with Button101, so here the button number is the row index
    ' plus 63: row 38 gives Button101 and row 75 gives Button138. Reordering rows in the table
    ' therefore moves captions, colours and flags between these buttons.
    Kasse.Button101.Enabled = Kasse.dsTasten.Tables(0).Rows(38).Item(4)
    Kasse.Button102.Enabled = Kasse.dsTasten.Tables(0).Rows(39).Item(4)
    Kasse.Button103.Enabled = Kasse.dsTasten.Tables(0).Rows(40).Item(4)
    Kasse.Button104.Enabled = Kasse.dsTasten.Tables(0).Rows(41).Item(4)
    Kasse.Button105.Enabled = Kasse.dsTasten.Tables(0).Rows(42).Item(4)
    Kasse.Button106.Enabled = Kasse.dsTasten.Tables(0).Rows(43).Item(4)
    Kasse.Button107.Enabled = Kasse.dsTasten.Tables(0).Rows(44).Item(4)
    Kasse.Button108.Enabled = Kasse.dsTasten.Tables(0).Rows(45).Item(4)
    Kasse.Button109.Enabled = Kasse.dsTasten.Tables(0).Rows(46).Item(4)
    Kasse.Button110.Enabled = Kasse.dsTasten.Tables(0).Rows(47).Item(4)
    Kasse.Button111.Enabled = Kasse.dsTasten.Tables(0).Rows(48).Item(4)
    Kasse.Button112.Enabled = Kasse.dsTasten.Tables(0).Rows(49).Item(4)
    Kasse.Button113.Enabled = Kasse.dsTasten.Tables(0).Rows(50).Item(4)
    Kasse.Button114.Enabled = Kasse.dsTasten.Tables(0).Rows(51).Item(4)
    Kasse.Button115.Enabled = Kasse.dsTasten.Tables(0).Rows(52).Item(4)
    Kasse.Button116.Enabled = Kasse.dsTasten.Tables(0).Rows(53).Item(4)
    Kasse.Button117.Enabled = Kasse.dsTasten.Tables(0).Rows(54).Item(4)
    Kasse.Button118.Enabled = Kasse.dsTasten.Tables(0).Rows(55).Item(4)
    Kasse.Button119.Enabled = Kasse.dsTasten.Tables(0).Rows(56).Item(4)
    Kasse.Button120.Enabled = Kasse.dsTasten.Tables(0).Rows(57).Item(4)
    Kasse.Button121.Enabled = Kasse.dsTasten.Tables(0).Rows(58).Item(4)
    Kasse.Button122.Enabled = Kasse.dsTasten.Tables(0).Rows(59).Item(4)
    Kasse.Button123.Enabled = Kasse.dsTasten.Tables(0).Rows(60).Item(4)
    Kasse.Button124.Enabled = Kasse.dsTasten.Tables(0).Rows(61).Item(4)
    Kasse.Button125.Enabled = Kasse.dsTasten.Tables(0).Rows(62).Item(4)
    Kasse.Button126.Enabled = Kasse.dsTasten.Tables(0).Rows(63).Item(4)
    Kasse.Button127.Enabled = Kasse.dsTasten.Tables(0).Rows(64).Item(4)
    Kasse.Button128.Enabled = Kasse.dsTasten.Tables(0).Rows(65).Item(4)
    Kasse.Button129.Enabled = Kasse.dsTasten.Tables(0).Rows(66).Item(4)
    Kasse.Button130.Enabled = Kasse.dsTasten.Tables(0).Rows(67).Item(4)
    Kasse.Button131.Enabled = Kasse.dsTasten.Tables(0).Rows(68).Item(4)
    Kasse.Button132.Enabled = Kasse.dsTasten.Tables(0).Rows(69).Item(4)
    Kasse.Button133.Enabled = Kasse.dsTasten.Tables(0).Rows(70).Item(4)
    Kasse.Button134.Enabled = Kasse.dsTasten.Tables(0).Rows(71).Item(4)
    Kasse.Button135.Enabled = Kasse.dsTasten.Tables(0).Rows(72).Item(4)
    Kasse.Button136.Enabled = Kasse.dsTasten.Tables(0).Rows(73).Item(4)
    Kasse.Button137.Enabled = Kasse.dsTasten.Tables(0).Rows(74).Item(4)
    Kasse.Button138.Enabled = Kasse.dsTasten.Tables(0).Rows(75).Item(4)

    ' Each caption is column 1, a line break, then column 2. A row with empty column 1 but text in
    ' column 2 still shows that text on its second line while the button stays disabled.
    Kasse.Button1.Text = Kasse.dsTasten.Tables(0).Rows(0).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(0).Item(2)
    Kasse.Button2.Text = Kasse.dsTasten.Tables(0).Rows(1).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(1).Item(2)
    Kasse.Button3.Text = Kasse.dsTasten.Tables(0).Rows(2).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(2).Item(2)
    Kasse.Button4.Text = Kasse.dsTasten.Tables(0).Rows(3).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(3).Item(2)
    Kasse.Button5.Text = Kasse.dsTasten.Tables(0).Rows(4).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(4).Item(2)
    Kasse.Button6.Text = Kasse.dsTasten.Tables(0).Rows(5).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(5).Item(2)
    Kasse.Button7.Text = Kasse.dsTasten.Tables(0).Rows(6).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(6).Item(2)
    Kasse.Button8.Text = Kasse.dsTasten.Tables(0).Rows(7).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(7).Item(2)
    Kasse.Button9.Text = Kasse.dsTasten.Tables(0).Rows(8).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(8).Item(2)
    Kasse.Button10.Text = Kasse.dsTasten.Tables(0).Rows(9).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(9).Item(2)
    Kasse.Button11.Text = Kasse.dsTasten.Tables(0).Rows(10).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(10).Item(2)
    Kasse.Button12.Text = Kasse.dsTasten.Tables(0).Rows(11).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(11).Item(2)
    Kasse.Button13.Text = Kasse.dsTasten.Tables(0).Rows(12).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(12).Item(2)
    Kasse.Button14.Text = Kasse.dsTasten.Tables(0).Rows(13).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(13).Item(2)
    Kasse.Button15.Text = Kasse.dsTasten.Tables(0).Rows(14).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(14).Item(2)
    Kasse.Button16.Text = Kasse.dsTasten.Tables(0).Rows(15).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(15).Item(2)
    Kasse.Button17.Text = Kasse.dsTasten.Tables(0).Rows(16).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(16).Item(2)
    Kasse.Button18.Text = Kasse.dsTasten.Tables(0).Rows(17).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(17).Item(2)
    Kasse.Button19.Text = Kasse.dsTasten.Tables(0).Rows(18).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(18).Item(2)
    Kasse.Button20.Text = Kasse.dsTasten.Tables(0).Rows(19).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(19).Item(2)
    Kasse.Button21.Text = Kasse.dsTasten.Tables(0).Rows(20).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(20).Item(2)
    Kasse.Button22.Text = Kasse.dsTasten.Tables(0).Rows(21).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(21).Item(2)
    Kasse.Button23.Text = Kasse.dsTasten.Tables(0).Rows(22).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(22).Item(2)
    Kasse.Button24.Text = Kasse.dsTasten.Tables(0).Rows(23).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(23).Item(2)
    Kasse.Button25.Text = Kasse.dsTasten.Tables(0).Rows(24).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(24).Item(2)
    Kasse.Button26.Text = Kasse.dsTasten.Tables(0).Rows(25).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(25).Item(2)
    Kasse.Button27.Text = Kasse.dsTasten.Tables(0).Rows(26).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(26).Item(2)
    Kasse.Button28.Text = Kasse.dsTasten.Tables(0).Rows(27).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(27).Item(2)
    Kasse.Button29.Text = Kasse.dsTasten.Tables(0).Rows(28).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(28).Item(2)
    Kasse.Button30.Text = Kasse.dsTasten.Tables(0).Rows(29).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(29).Item(2)
    Kasse.Button31.Text = Kasse.dsTasten.Tables(0).Rows(30).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(30).Item(2)
    Kasse.Button32.Text = Kasse.dsTasten.Tables(0).Rows(31).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(31).Item(2)
    Kasse.Button33.Text = Kasse.dsTasten.Tables(0).Rows(32).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(32).Item(2)
    Kasse.Button34.Text = Kasse.dsTasten.Tables(0).Rows(33).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(33).Item(2)
    Kasse.Button35.Text = Kasse.dsTasten.Tables(0).Rows(34).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(34).Item(2)
    Kasse.Button36.Text = Kasse.dsTasten.Tables(0).Rows(35).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(35).Item(2)
    Kasse.Button37.Text = Kasse.dsTasten.Tables(0).Rows(36).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(36).Item(2)
    Kasse.Button38.Text = Kasse.dsTasten.Tables(0).Rows(37).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(37).Item(2)

    ' Captions for the second block use the same row-plus-63 pairing as the enabled flags above.
    Kasse.Button101.Text = Kasse.dsTasten.Tables(0).Rows(38).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(38).Item(2)
    Kasse.Button102.Text = Kasse.dsTasten.Tables(0).Rows(39).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(39).Item(2)
    Kasse.Button103.Text = Kasse.dsTasten.Tables(0).Rows(40).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(40).Item(2)
    Kasse.Button104.Text = Kasse.dsTasten.Tables(0).Rows(41).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(41).Item(2)
    Kasse.Button105.Text = Kasse.dsTasten.Tables(0).Rows(42).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(42).Item(2)
    Kasse.Button106.Text = Kasse.dsTasten.Tables(0).Rows(43).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(43).Item(2)
    Kasse.Button107.Text = Kasse.dsTasten.Tables(0).Rows(44).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(44).Item(2)
    Kasse.Button108.Text = Kasse.dsTasten.Tables(0).Rows(45).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(45).Item(2)
    Kasse.Button109.Text = Kasse.dsTasten.Tables(0).Rows(46).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(46).Item(2)
    Kasse.Button110.Text = Kasse.dsTasten.Tables(0).Rows(47).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(47).Item(2)
    Kasse.Button111.Text = Kasse.dsTasten.Tables(0).Rows(48).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(48).Item(2)
    Kasse.Button112.Text = Kasse.dsTasten.Tables(0).Rows(49).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(49).Item(2)
    Kasse.Button113.Text = Kasse.dsTasten.Tables(0).Rows(50).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(50).Item(2)
    Kasse.Button114.Text = Kasse.dsTasten.Tables(0).Rows(51).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(51).Item(2)
    Kasse.Button115.Text = Kasse.dsTasten.Tables(0).Rows(52).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(52).Item(2)
    Kasse.Button116.Text = Kasse.dsTasten.Tables(0).Rows(53).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(53).Item(2)
    Kasse.Button117.Text = Kasse.dsTasten.Tables(0).Rows(54).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(54).Item(2)
    Kasse.Button118.Text = Kasse.dsTasten.Tables(0).Rows(55).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(55).Item(2)
    Kasse.Button119.Text = Kasse.dsTasten.Tables(0).Rows(56).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(56).Item(2)
    Kasse.Button120.Text = Kasse.dsTasten.Tables(0).Rows(57).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(57).Item(2)
    Kasse.Button121.Text = Kasse.dsTasten.Tables(0).Rows(58).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(58).Item(2)
    Kasse.Button122.Text = Kasse.dsTasten.Tables(0).Rows(59).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(59).Item(2)
    Kasse.Button123.Text = Kasse.dsTasten.Tables(0).Rows(60).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(60).Item(2)
    Kasse.Button124.Text = Kasse.dsTasten.Tables(0).Rows(61).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(61).Item(2)
    Kasse.Button125.Text = Kasse.dsTasten.Tables(0).Rows(62).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(62).Item(2)
    Kasse.Button126.Text = Kasse.dsTasten.Tables(0).Rows(63).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(63).Item(2)
    Kasse.Button127.Text = Kasse.dsTasten.Tables(0).Rows(64).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(64).Item(2)
    Kasse.Button128.Text = Kasse.dsTasten.Tables(0).Rows(65).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(65).Item(2)
    Kasse.Button129.Text = Kasse.dsTasten.Tables(0).Rows(66).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(66).Item(2)
    Kasse.Button130.Text = Kasse.dsTasten.Tables(0).Rows(67).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(67).Item(2)
    Kasse.Button131.Text = Kasse.dsTasten.Tables(0).Rows(68).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(68).Item(2)
    Kasse.Button132.Text = Kasse.dsTasten.Tables(0).Rows(69).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(69).Item(2)
    Kasse.Button133.Text = Kasse.dsTasten.Tables(0).Rows(70).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(70).Item(2)
    Kasse.Button134.Text = Kasse.dsTasten.Tables(0).Rows(71).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(71).Item(2)
    Kasse.Button135.Text = Kasse.dsTasten.Tables(0).Rows(72).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(72).Item(2)
    Kasse.Button136.Text = Kasse.dsTasten.Tables(0).Rows(73).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(73).Item(2)
    Kasse.Button137.Text = Kasse.dsTasten.Tables(0).Rows(74).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(74).Item(2)
    Kasse.Button138.Text = Kasse.dsTasten.Tables(0).Rows(75).Item(1) & vbCrLf & Kasse.dsTasten.Tables(0).Rows(75).Item(2)

    ' ColorTranslator.FromHtml parses the column 3 string, accepting forms such as "#RRGGBB" or a
    ' named colour. A string it cannot parse throws, and since nothing here catches it, the
    ' buttons after that row keep their previous colours while captions and enabled states have
    ' already been set.
    Kasse.Button1.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(0).Item(3))
    Kasse.Button2.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(1).Item(3))
    Kasse.Button3.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(2).Item(3))
    Kasse.Button4.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(3).Item(3))
    Kasse.Button5.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(4).Item(3))
    Kasse.Button6.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(5).Item(3))
    Kasse.Button7.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(6).Item(3))
    Kasse.Button8.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(7).Item(3))
    Kasse.Button9.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(8).Item(3))
    Kasse.Button10.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(9).Item(3))
    Kasse.Button11.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(10).Item(3))
    Kasse.Button12.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(11).Item(3))
    Kasse.Button13.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(12).Item(3))
    Kasse.Button14.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(13).Item(3))
    Kasse.Button15.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(14).Item(3))
    Kasse.Button16.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(15).Item(3))
    Kasse.Button17.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(16).Item(3))
    Kasse.Button18.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(17).Item(3))
    Kasse.Button19.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(18).Item(3))
    Kasse.Button20.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(19).Item(3))
    Kasse.Button21.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(20).Item(3))
    Kasse.Button22.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(21).Item(3))
    Kasse.Button23.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(22).Item(3))
    Kasse.Button24.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(23).Item(3))
    Kasse.Button25.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(24).Item(3))
    Kasse.Button26.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(25).Item(3))
    Kasse.Button27.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(26).Item(3))
    Kasse.Button28.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(27).Item(3))
    Kasse.Button29.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(28).Item(3))
    Kasse.Button30.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(29).Item(3))
    Kasse.Button31.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(30).Item(3))
    Kasse.Button32.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(31).Item(3))
    Kasse.Button33.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(32).Item(3))
    Kasse.Button34.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(33).Item(3))
    Kasse.Button35.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(34).Item(3))
    Kasse.Button36.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(35).Item(3))
    Kasse.Button37.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(36).Item(3))
    Kasse.Button38.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(37).Item(3))

    Kasse.Button101.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(38).Item(3))
    Kasse.Button102.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(39).Item(3))
    Kasse.Button103.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(40).Item(3))
    Kasse.Button104.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(41).Item(3))
    Kasse.Button105.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(42).Item(3))
    Kasse.Button106.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(43).Item(3))
    Kasse.Button107.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(44).Item(3))
    Kasse.Button108.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(45).Item(3))
    Kasse.Button109.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(46).Item(3))
    Kasse.Button110.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(47).Item(3))
    Kasse.Button111.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(48).Item(3))
    Kasse.Button112.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(49).Item(3))
    Kasse.Button113.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(50).Item(3))
    Kasse.Button114.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(51).Item(3))
    Kasse.Button115.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(52).Item(3))
    Kasse.Button116.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(53).Item(3))
    Kasse.Button117.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(54).Item(3))
    Kasse.Button118.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(55).Item(3))
    Kasse.Button119.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(56).Item(3))
    Kasse.Button120.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(57).Item(3))
    Kasse.Button121.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(58).Item(3))
    Kasse.Button122.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(59).Item(3))
    Kasse.Button123.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(60).Item(3))
    Kasse.Button124.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(61).Item(3))
    Kasse.Button125.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(62).Item(3))
    Kasse.Button126.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(63).Item(3))
    Kasse.Button127.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(64).Item(3))
    Kasse.Button128.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(65).Item(3))
    Kasse.Button129.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(66).Item(3))
    Kasse.Button130.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(67).Item(3))
    Kasse.Button131.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(68).Item(3))
    Kasse.Button132.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(69).Item(3))
    Kasse.Button133.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(70).Item(3))
    Kasse.Button134.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(71).Item(3))
    Kasse.Button135.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(72).Item(3))
    Kasse.Button136.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(73).Item(3))
    Kasse.Button137.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(74).Item(3))
    Kasse.Button138.BackColor = ColorTranslator.FromHtml(Kasse.dsTasten.Tables(0).Rows(75).Item(3))


  End Sub


  ''' <summary>
  ''' Enables all 76 buttons unconditionally, ignoring dsTasten and leaving its column 4 flags as
  ''' they are, and does not touch captions or colours. A later call to TastenTextAktualisieren
  ''' disables the rows with empty text again.
  ''' </summary>
  Sub ButtonsAktivieren()
    Kasse.Button1.Enabled = True
    Kasse.Button2.Enabled = True
    Kasse.Button3.Enabled = True
    Kasse.Button4.Enabled = True
    Kasse.Button5.Enabled = True
    Kasse.Button6.Enabled = True
    Kasse.Button7.Enabled = True
    Kasse.Button8.Enabled = True
    Kasse.Button9.Enabled = True
    Kasse.Button10.Enabled = True
    Kasse.Button11.Enabled = True
    Kasse.Button12.Enabled = True
    Kasse.Button13.Enabled = True
    Kasse.Button14.Enabled = True
    Kasse.Button15.Enabled = True
    Kasse.Button16.Enabled = True
    Kasse.Button17.Enabled = True
    Kasse.Button18.Enabled = True
    Kasse.Button19.Enabled = True
    Kasse.Button20.Enabled = True
    Kasse.Button21.Enabled = True
    Kasse.Button22.Enabled = True
    Kasse.Button23.Enabled = True
    Kasse.Button24.Enabled = True
    Kasse.Button25.Enabled = True
    Kasse.Button26.Enabled = True
    Kasse.Button27.Enabled = True
    Kasse.Button28.Enabled = True
    Kasse.Button29.Enabled = True
    Kasse.Button30.Enabled = True
    Kasse.Button31.Enabled = True
    Kasse.Button32.Enabled = True
    Kasse.Button33.Enabled = True
    Kasse.Button34.Enabled = True
    Kasse.Button35.Enabled = True
    Kasse.Button36.Enabled = True
    Kasse.Button37.Enabled = True
    Kasse.Button38.Enabled = True

    ' Button101 to Button138 form the second block, matching rows 38 to 75 in
    ' TastenTextAktualisieren.
    Kasse.Button101.Enabled = True
    Kasse.Button102.Enabled = True
    Kasse.Button103.Enabled = True
    Kasse.Button104.Enabled = True
    Kasse.Button105.Enabled = True
    Kasse.Button106.Enabled = True
    Kasse.Button107.Enabled = True
    Kasse.Button108.Enabled = True
    Kasse.Button109.Enabled = True
    Kasse.Button110.Enabled = True
    Kasse.Button111.Enabled = True
    Kasse.Button112.Enabled = True
    Kasse.Button113.Enabled = True
    Kasse.Button114.Enabled = True
    Kasse.Button115.Enabled = True
    Kasse.Button116.Enabled = True
    Kasse.Button117.Enabled = True
    Kasse.Button118.Enabled = True
    Kasse.Button119.Enabled = True
    Kasse.Button120.Enabled = True
    Kasse.Button121.Enabled = True
    Kasse.Button122.Enabled = True
    Kasse.Button123.Enabled = True
    Kasse.Button124.Enabled = True
    Kasse.Button125.Enabled = True
    Kasse.Button126.Enabled = True
    Kasse.Button127.Enabled = True
    Kasse.Button128.Enabled = True
    Kasse.Button129.Enabled = True
    Kasse.Button130.Enabled = True
    Kasse.Button131.Enabled = True
    Kasse.Button132.Enabled = True
    Kasse.Button133.Enabled = True
    Kasse.Button134.Enabled = True
    Kasse.Button135.Enabled = True
    Kasse.Button136.Enabled = True
    Kasse.Button137.Enabled = True
    Kasse.Button138.Enabled = True
  End Sub

  ''' <summary>
  ''' Returns a copy of S in which Ä, Ö, Ü, ä, ö, ü and ß are each replaced by the character Chr
  ''' yields for a fixed code and € by ChrW(8364); every other character is copied unchanged, so the
  ''' output has the same length as the input. Chr maps codes above 127 through the system's ANSI
  ''' code page, so the substituted characters depend on that setting.
  ''' </summary>
  Function Umlaut(ByVal S As String) As String
    Try
      Dim X As Integer
      Dim Z As String
      Dim A As String
      ' In Visual Basic a string compared with Nothing is also equal when it is "", so both a null
      ' and an empty S take this branch and return "".
      If S = Nothing Then
        A = ""
      Else
        A = ""
        ' Mid is 1-based, hence X runs from 1 to Len(S). For "Bär" the loop appends "B", then
        ' Chr(132), then "r".
        For X = 1 To Len(S)
          Z = Mid(S, X, 1)
          Select Case Z
            Case "Ä"
              A = A & Chr(142)
            Case "Ö"
              A = A & Chr(153)

            Case "Ü"
              A = A & Chr(154)

            Case "ä"
              A = A & Chr(132)
            Case "ö"
              A = A & Chr(148)

            Case "ü"
              A = A & Chr(129)

            Case "ß"
              A = A & Chr(225)
            Case "€"
              ' The euro sign is the only case built with ChrW, which takes a Unicode value
              ' directly and does not depend on the code page.
              A = A & ChrW(8364)
            Case Else
              A = A & Z
          End Select
        Next
      End If
      ' Assigning to the function name sets the return value. If anything in the Try block throws,
      ' the empty Catch leaves that value at Nothing.
      Umlaut = A
    Catch ex As Exception
    Finally
    End Try
  End Function

  ''' <summary>
  ''' Returns at most the first 19 characters of S, with the same seven German letters swapped for
  ''' the ASCII characters [, \, ], {, |, } and ~. Unlike Umlaut it leaves € and every other
  ''' character as they are. For example "Käse" becomes "K{se", and a 30-character input is cut to
  ''' 19 characters before substitution.
  ''' </summary>
  Function UmlautDisplay(ByVal S As String) As String
    Try
      Dim X As Integer
      Dim Z As String
      Dim A As String
      Dim Y As Integer

      ' As in Umlaut, a null or empty S yields "".
      If S = Nothing Then
        A = ""
      Else
        A = ""
        ' Y is the smaller of Len(S) and 19: a 30-character string gives Y = 19 and a 5-character
        ' string gives Y = 5, so Mid never reads past the end.
        If Len(S) >= 19 Then
          Y = 19
        Else
          Y = Len(S)
        End If

        For X = 1 To Y
          Z = Mid(S, X, 1)
          Select Case Z
            Case "Ä"
              A = A & "["
            Case "Ö"
              A = A & "\"
            Case "Ü"
              A = A & "]"
            Case "ä"
              A = A & "{"
            Case "ö"
              A = A & "|"
            Case "ü"
              A = A & "}"
            Case "ß"
              A = A & "~"
            Case Else
              A = A & Z
          End Select
        Next
      End If
      UmlautDisplay = A
    Catch ex As Exception
    Finally
    End Try
  End Function


  '************************************************************************************************************************
  '/    Leerzeichen	        :  Zeilenauffüllung
  '************************************************************************************************************************

  Function Leerzeichen(ByVal L As String) As String
    ' Du mußt vorher die Länge des Artikels kennen 
    Dim A As String = ""
    ' Returns 37 - Len(L) spaces, one more than X because the loop runs from 0 to X inclusive, so
    ' L plus the result is 37 characters wide for any L of up to 37 characters. Example: a
    ' 10-character L gives X = 26 and 27 spaces. When Len(L) is 37 or more, X is negative, the
    ' loop does not run and the result is "".
    Dim X As Integer = 0
    X = 36 - Len(L)
    Dim Y As Integer
    For Y = 0 To X
      A = A & " "
    Next

    Return A


  End Function

  '************************************************************************************************************************
  '/    Leerz1	            :  ZEILENAUFFÜLLUNG UND FORMATIERUNG ARTIKELLISTE
  '************************************************************************************************************************

  Function Leerz1(ByVal ZArtikel As String, ByVal ZPreis1 As String) As String
    ' Preis und Artikel zusammen auf eine feste Länge auffüllen
    Dim A As String = ""
    ' The padding is computed for price and article together and returns 27 minus their combined
    ' length, since the loop runs X + 1 times. Example: article "Brot" and price "2,50" give X =
    ' 26 - 8 = 18, hence 19 spaces and 27 characters in all. A combined length of 27 or more gives
    ' "", and a Nothing argument concatenates as an empty string.
    Dim X As Integer = 0
    X = 26 - Len(ZPreis1 & ZArtikel)
    Dim Y As Integer
    For Y = 0 To X
      A = A & " "
    Next
    Return A
  End Function

  '************************************************************************************************************************
  '/    Leerz2	            :  ZEILENAUFFÜLLUNG UND FORMATIERUNG ARTIKELLISTE
  '************************************************************************************************************************

  Function Leerz2(ByVal ZPreis1 As String) As String
    ' der Preis muß jetzt vorne aufgefüllt werden
    Dim A As String = ""
    ' Returns 9 - Len(ZPreis1) spaces because the loop runs X + 1 times, so padding plus price is
    ' 9 characters wide. For example "2,50" gives X = 4 and 5 spaces, and a price of 9 or more
    ' characters gets no padding.
    Dim X As Integer = 0
    X = 8 - Len(ZPreis1)
    Dim Y As Integer
    For Y = 0 To X
      A = A & " "
    Next
    Return A
  End Function


  ''' <summary>
  ''' Appends every line of protokoll.txt to Kasse.TextBox1, each followed by a line break. The box
  ''' is not cleared first, so on a box that already holds text the file contents land after it. A
  ''' missing file or folder makes the StreamReader constructor throw, and nothing here catches
  ''' that.
  ''' </summary>
  Sub Protokoll_lesen()

    ' The path is the same one Protokoll_sichern writes to, so reading after a save brings back
    ' what the box held at that save.
    Dim objReader As New StreamReader(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Cynobex2\protokoll.txt")
    Dim sLine As String = ""
    Dim arrText As New ArrayList()

    ' ReadLine returns Nothing only at end of file. The check keeps that final Nothing out of the
    ' list, while empty lines are still collected as "".
    Do
      sLine = objReader.ReadLine()
      If Not sLine Is Nothing Then
        arrText.Add(sLine)
      End If
    Loop Until sLine Is Nothing
    objReader.Close()

    ' Lines are added to the box only after the reader has been closed, so the file is already
    ' released when the box changes.
    For Each sLine In arrText
      Kasse.TextBox1.Text = Kasse.TextBox1.Text & sLine & vbCrLf
    Next


    Console.ReadLine()

  End Sub

  '#####################################################################################################  
  ' TSE, Protokoll TXT schreiben
  '#####################################################################################################  

  Sub TSE_Txt(ByVal TSEtxt As String)

    ' Appends one line of the form date, time, text to tse.txt. Now.Date has a zero time part and
    ' TimeOfDay a zero date part, and Visual Basic's Date-to-string conversion omits whichever
    ' part is zero. The line therefore starts with just the date and then just the time, both in
    ' the current culture's format.
    Dim fs As IO.StreamWriter

    ' True opens the file in append mode and creates it if missing; the Cynobex2 folder must already
    ' exist.
    fs = My.Computer.FileSystem.OpenTextFileWriter(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Cynobex2\tse.txt", True)

    fs.WriteLine(Now.Date & " " & TimeOfDay & " " & TSEtxt)

    ' Close flushes the buffered line to disk and releases the file, so the next call can open it
    ' again.
    fs.Close()


  End Sub


  ''' <summary>
  ''' Protokoll_Txt and Protokoll_loeschen both call this right after changing TextBox1.
  ''' </summary>
  Sub Protokoll_sichern()
    ' False overwrites the file with the full box content each time, so the file always mirrors
    ' TextBox1. The Cynobex2 folder under My Documents must already exist.
    My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Cynobex2\protokoll.txt", Kasse.TextBox1.Text, False)
  End Sub

  Sub Protokoll_Txt(ByVal memo As String)
    ' New entries go in front of the existing text, so the newest line is at the top of both the
    ' box and protokoll.txt. TimeString supplies the current time as HH:mm:ss, which gives a line
    ' such as "14:05:09  Test" followed by a line break.
    Kasse.TextBox1.Text = TimeString & "  " & memo & vbCrLf & Kasse.TextBox1.Text
    ' Saving after the box update writes the whole log each time, so every call rewrites the
    ' complete file rather than adding one line.
    Protokoll_sichern()
  End Sub

  Sub Protokoll_loeschen()
    ' The box is cleared before the save because Protokoll_sichern writes whatever the box holds
    ' at that moment; in this order protokoll.txt ends up empty as well.
    Kasse.TextBox1.Text = ""
    Protokoll_sichern()
  End Sub


  ''' <summary>
  ''' Builds a code that starts with "T" and continues with the character codes of at most the first
  ''' eight characters of text in uppercase hexadecimal, inserting "X" after the second, "Z" after
  ''' the fourth and "U" after the seventh. Example: "ABCDEFGH" gives "T4142X4344Z454647U48", and
  ''' anything after the eighth character is ignored. Shorter input stops early, so "AB" gives
  ''' "T4142X" and "" gives just "T".
  ''' </summary>
  Function StringToCode(ByVal text As String) As String

    Dim CodeStr As String = "T"
    Dim i As Integer
    For i = 0 To text.Length - 1
      ' Asc returns the character's code in the system's ANSI code page, and the "x" format adds
      ' no leading zero. A code below 16 therefore contributes a single digit, so a tab (code 9)
      ' gives "9" and the code's length is not fixed per character.
      CodeStr += Asc(text.Substring(i, 1)).ToString("x").ToUpper()
      ' The exit test sits after the append and before the marker checks, so the eighth character
      ' is the last one encoded and is never followed by a marker.
      If i >= 7 Then Exit For
      If i = 1 Then CodeStr += "X"
      If i = 3 Then CodeStr += "Z"
      If i = 6 Then CodeStr += "U"
    Next i

    Return CodeStr

  End Function

  ''' <summary>
  ''' Joins each row's values in column order with ";" and ends every row with a lone carriage
  ''' return (vbCr) rather than CR+LF. Each value goes through ToString, so DBNull becomes "". A
  ''' table with no rows never assigns Datei, so the result is then Nothing rather than an empty
  ''' string.
  ''' </summary>
  Function Tabletocsv(ByVal DT As DataTable) As String
    Dim Datei As String
    Dim sp As String = ""
    Dim dr As DataRow
    For Each dr In DT.Rows
      sp = "" 'Leerstring für die Zeile (für foreach)
      For Each dc As DataColumn In DT.Columns
        ' IIf evaluates to ";" once sp holds text and to "" before that, so no separator precedes
        ' the first value of the row.
        sp = sp & IIf(sp <> "", ";", "").ToString & dr.Item(dc.ColumnName).ToString
      Next
      ' string zur Datei hinzufügen
      Datei = Datei & sp & vbCr
    Next

    Return Datei
  End Function


  ''' <summary>
  ''' Starts Excel through COM interop, adds a workbook and writes the grid into its active sheet,
  ''' with headers in row 5, data from row 6 on and sheet columns B to G. The grid needs at least
  ''' six columns. Fewer columns, or any interop failure, land in the Catch, which shows a message
  ''' box and returns False. After a successful run Excel is visible in both modes; FillHiddenMode
  ''' only decides whether it stays hidden while the cells are filled.
  ''' </summary>
  Function dgvToExcel(ByVal dgv As DataGridView, Optional ByVal FillHiddenMode As Boolean = True) As Boolean

    Try
      'Starte Excel
      'Neuen Inhalt generieren
      Dim oExcel As New Microsoft.Office.Interop.Excel.Application
      oExcel.Visible = Not FillHiddenMode
      Dim oBooks As Microsoft.Office.Interop.Excel.Workbooks = oExcel.Workbooks
      Dim oBook As Microsoft.Office.Interop.Excel.Workbook = oBooks.Add()
      Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet = oBook.ActiveSheet

      'Datagridview Inhalt überschreiben
      With dgv
        ' Header and data follow the same column order: grid columns 0 to 3 go to sheet columns B
        ' to E, then grid column 5 goes to F and grid column 4 to G, so columns 4 and 5 swap
        ' places in the sheet.
        oSheet.Cells(5, 2).Value = .Columns(0).HeaderText
        oSheet.Cells(5, 3).Value = .Columns(1).HeaderText
        oSheet.Cells(5, 4).Value = .Columns(2).HeaderText
        oSheet.Cells(5, 5).Value = .Columns(3).HeaderText
        oSheet.Cells(5, 6).Value = .Columns(5).HeaderText
        oSheet.Cells(5, 7).Value = .Columns(4).HeaderText


        Dim intZeilen As Integer = .Rows.Count
        If .AllowUserToAddRows Then intZeilen = intZeilen - 1 'Falls die DataGridView die Zeilenhinzufügenfunktion besitzt, korrigiere die für die Zählschleife hinzugekommene Zeile.

        For i As Integer = 0 To intZeilen - 1
          ' Grid row i lands in sheet row i + 6, directly under the headers in row 5. Cells(row,
          ' column) counts columns from 1, so column 2 is B.
          oSheet.Cells(i + 6, 2).Value = .Rows(i).Cells(0).Value
          oSheet.Cells(i + 6, 3).Value = .Rows(i).Cells(1).Value
          oSheet.Cells(i + 6, 4).Value = .Rows(i).Cells(2).Value
          oSheet.Cells(i + 6, 5).Value = .Rows(i).Cells(3).Value
          oSheet.Cells(i + 6, 6).Value = .Rows(i).Cells(5).Value
          oSheet.Cells(i + 6, 7).Value = .Rows(i).Cells(4).Value
        Next

      End With


      ' The euro number format covers sheet columns E to G, which hold grid columns 3, 5 and 4,
      ' for sheet rows 6 to 100. Since grid row i sits in sheet row i + 6, only the first 95 grid
      ' rows fall inside this range.
      oSheet.Cells.Range("E06:G100").NumberFormat = "###0.00 €"

      ' In hidden mode Excel is shown only at this point, after all cells are filled; in visible
      ' mode it has been visible since it was started.
      If FillHiddenMode Then oExcel.Visible = True
      Return True

    Catch ex As Exception
      MsgBox("Fehler beim Übertragen der Daten nach Excel!" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
      Return False
    End Try

  End Function


  ''' <summary>
  ''' Returns the VolumeSerialNumber that WMI's Win32_LogicalDisk class reports for the drive
  ''' holding the given path, or String.Empty when no logical disk matches.
  ''' </summary>
  Public Function GetDriveSerialNumber(ByVal drive As String) As String

    Dim VolumeSerialNumber As String = String.Empty

    ' GetPathRoot reduces a path to its root, and the backslash is then removed to match
    ' Win32_LogicalDisk names: "C:\Temp\a.txt" becomes "C:\" and then "C:". A UNC path such as
    ' "\\server\share\x" ends up as "servershare" and a relative path as "", neither of which
    ' names a logical disk, so both return String.Empty.
    Dim strDrive As String = IO.Path.GetPathRoot(drive)
    strDrive = Replace(strDrive, "\", String.Empty)
    ' Single quotes are escaped with a backslash because the name is placed inside a quoted WQL
    ' string literal in the query below.
    strDrive = Replace(strDrive, "'", "\'")

    ' The two Using blocks dispose the WMI searcher and its result collection even when the loop
    ' exits early or the query throws.
    Using objDriveInfo As New Management.ManagementObjectSearcher("SELECT VolumeSerialNumber FROM Win32_LogicalDisk Where Name = '" & strDrive & "'")
      Using objDriveInfoCollection As Management.ManagementObjectCollection = objDriveInfo.Get
        For Each objDriveMGMT As Management.ManagementObject In objDriveInfoCollection
          ' Only the first matching disk is read, and Exit For stops the loop right after it.
          VolumeSerialNumber = objDriveMGMT.Item("VolumeSerialNumber")
          Exit For
        Next
      End Using
    End Using

    Return VolumeSerialNumber

  End Function
End Module
