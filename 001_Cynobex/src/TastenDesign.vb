''' <summary>
''' A dialog for the key numbered Kasse.Taste. On load it binds the article, price, deposit and tax
''' combo boxes to Kasse's datasets and fills every control from the values Kasse.Read_Datarow gives
''' for that key. The color buttons and the color dialog write an HTML color string into TextBox1
''' and tint GroupBox1 to preview it. Uebernehmen formats price and deposit, flags the key row in
''' dsTasten and calls Kasse.UPDATE_Tasten_Datarow. It then adds any article, price or deposit text
''' missing from the lookup tables and saves Button6's color as TastenFarbe1.
''' </summary>
Public Class TastenDesign
    Dim Wert1 As String
    Dim Wert2 As String
    Dim Wert3 As String
    Dim Wert4 As String
    Dim Wert5 As Boolean
    Dim Wert6 As String
    Dim Wert7 As String
    Dim Wert8 As String

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Abbruch.Click
        Me.Close()
        Exit Sub
    End Sub
    Private Sub TastenDesign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the dialog 160 pixels right of and 120 pixels below the Kasse form's top-left
        ' corner.
        Me.SetDesktopLocation(Kasse.Location.X + 160, Kasse.Location.Y + 120)
        CBArtikel.DataSource = Kasse.dsArtikel.Tables("Artikel")
        CBArtikel.DisplayMember = "Artikel"
        CBArtikel.ValueMember = "Artikel"
        CBPreis.DataSource = Kasse.dsPreis.Tables("Preis")
        CBPreis.DisplayMember = "Preis"
        CBPreis.ValueMember = "Preis"

        CBPfand.DataSource = Kasse.dsPfand.Tables("Pfand")
        CBPfand.DisplayMember = "Pfand"
        CBPfand.ValueMember = "Pfand"

        CBUSt.DataSource = Kasse.dsUSt.Tables("USt")
        ' Users pick the percentage, but SelectedValue is the UStID column, which the UStID label
        ' mirrors here and in CBUSt_SelectedIndexChanged.
        CBUSt.DisplayMember = "Prozent"
        CBUSt.ValueMember = "UStID"

        ' Needs at least one row in the USt table, otherwise SelectedValue is Nothing and ToString
        ' fails.
        UStID.Text = CBUSt.SelectedValue.ToString

        CBDrucker.Items.Add("Drucker 1")
        CBDrucker.Items.Add("Drucker 1,2")
        CBDrucker.Items.Add("Drucker 1,3")

        Wert1 = ""
        Wert2 = ""
        Wert3 = ""
        Wert4 = ""
        Wert5 = False
        Wert6 = ""
        Wert7 = ""
        Wert8 = ""

        ' The Wert fields are reset just before this call for the current key, and the lines below
        ' copy Wert1 to Wert5, Wert7 and Wert8 into the controls.
        Kasse.Read_Datarow(Kasse.Taste, Wert1, Wert2, Wert3, Wert4, Wert5, Wert6, Wert7, Wert8)
        GroupBox1.Text = "Taste " & Kasse.Taste
        Me.Text = "Tastendesigner für Taste " & Kasse.Taste
        CBArtikel.Text = Wert1
        CBPreis.Text = Wert2
        TextBox1.Text = Wert3
        CBUSt.Text = Wert4
        CheckBoxND.Checked = Wert5
        CBPfand.Text = Wert7
        ' Wert8 is read as a one-based printer number, so it must be "1", "2" or "3" to index the
        ' three entries added above; "2" selects "Drucker 1,2".
        CBDrucker.Text = CBDrucker.Items(CInt(Wert8) - 1).ToString
        ' TextBox1 holds the stored HTML color string, for example "#FF8000", which also sets the
        ' preview background.
        GroupBox1.BackColor = System.Drawing.ColorTranslator.FromHtml(TextBox1.Text)

        ' Restores the color last chosen through btFarbe, which Uebernehmen saves as TastenFarbe1.
        Button6.BackColor = System.Drawing.ColorTranslator.FromHtml(My.Settings.TastenFarbe1)

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Uebernehmen.Click
        Dim Preis As Double
        Dim i As Integer
        Dim ArtikelFound As Boolean = True
        Dim PreisFound As Boolean = True
        Dim PfandFound As Boolean = True

        Dim Taste As Integer
        Taste = Kasse.Taste

        ' An article without a price is not saved; the dialog stays open for the price.
        If CBArtikel.Text.Length > 0 And CBPreis.Text.Length = 0 Then
            MsgBox("Sie haben keinen Preis eingegeben!", MsgBoxStyle.OkOnly, "Eingabe nicht erlaubt!")
            Exit Sub
        End If


        'Preis formatieren
        If CBPreis.Text <> "" Then
            ' The text is converted with the current culture, so under a comma-decimal culture
            ' "3,5" gives 3.5 and is shown back as "3,50". The lookup loops below compare this
            ' formatted text.
            Preis = CBPreis.Text
            CBPreis.Text = Format(Preis, "##0.00")
        Else
            Preis = 0
            CBPreis.Text = Format(Preis, "##0.00")
        End If

        ' With no article the price text, already formatted as "0.00", is cleared again. Column 4
        ' of the key row is False for an empty key and True otherwise, and it is set before the
        ' row update below.
        If CBArtikel.Text = "" Then
            CBPreis.Text = ""
            Kasse.dsTasten.Tables(0).Rows(Kasse.Taste - 1).Item(4) = False
        Else
            Kasse.dsTasten.Tables(0).Rows(Kasse.Taste - 1).Item(4) = True
        End If

        'Pfand formatieren
        If CBPfand.Text <> "" Then
            ' The deposit goes through the same conversion and "##0.00" formatting as the price,
            ' reusing the Preis variable; an empty deposit becomes zero.
            Preis = CBPfand.Text
            CBPfand.Text = Format(Preis, "##0.00")
        Else
            Preis = 0
            CBPfand.Text = Format(Preis, "##0.00")
        End If

        Kasse.UPDATE_Tasten_Datarow(Kasse.Taste)

        'Auf vorhandenen Artikel prüfen
        i = 0
        ' The flag ends True when no row matches, also on an empty table, and a True flag means
        ' the article is added. The price and deposit loops below work the same way.
        For i = 0 To Kasse.dsArtikel.Tables(0).Rows.Count - 1 Step 1
            ' Column 1 holds the text that is compared, so matching is exact and case-sensitive
            ' against the combo box text.
            If CStr(Kasse.dsArtikel.Tables(0).Rows(i).Item(1)) = CBArtikel.Text Then
                ArtikelFound = False
                Exit For
            Else
                ArtikelFound = True
            End If
        Next

        'Auf vorhandenen Preis prüfen
        i = 0
        For i = 0 To Kasse.dsPreis.Tables(0).Rows.Count - 1 Step 1
            If CStr(Kasse.dsPreis.Tables(0).Rows(i).Item(1)) = CBPreis.Text Then
                PreisFound = False
                Exit For
            Else
                PreisFound = True
            End If
        Next

        'Auf vorhandenen Pfand prüfen
        For i = 0 To Kasse.dsPfand.Tables(0).Rows.Count - 1 Step 1
            If CStr(Kasse.dsPfand.Tables(0).Rows(i).Item(1)) = CBPfand.Text Then
                PfandFound = False
                Exit For
            Else
                PfandFound = True
            End If
        Next

        'Artikel noch nicht vorhanden
        If ArtikelFound = True Then
            Kasse.Add_Tasten_Artikel(CBArtikel.Text)
            ArtikelFound = False
        End If

        'Preis noch nicht vorhanden
        If PreisFound = True Then
            Kasse.Add_Tasten_Preis(CBPreis.Text)
            PreisFound = False
        End If
        'Pfand noch nicht vorhanden
        If PfandFound = True Then
            Kasse.Add_Tasten_Pfand(CBPfand.Text)
            PfandFound = False
        End If

        ' Button6 carries the color from the color dialog. Save also writes the custom-color
        ' settings that btFarbe_Click changed.
        My.Settings.TastenFarbe1 = System.Drawing.ColorTranslator.ToHtml(Button6.BackColor)
        My.Settings.Save()

        Me.Close()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears only article and price; after Uebernehmen the empty article marks the key row False
    ''' in column 4.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Loeschen.Click
        CBArtikel.Text = ""
        CBPreis.Text = ""
        Exit Sub
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Buttons 1 to 6 share this pattern: the button's own back color becomes the stored HTML
        ' string and the preview background.
        TextBox1.Text = System.Drawing.ColorTranslator.ToHtml(Button1.BackColor)
        GroupBox1.BackColor = Button1.BackColor
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox1.Text = System.Drawing.ColorTranslator.ToHtml(Button2.BackColor)
        GroupBox1.BackColor = Button2.BackColor
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox1.Text = System.Drawing.ColorTranslator.ToHtml(Button3.BackColor)
        GroupBox1.BackColor = Button3.BackColor
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox1.Text = System.Drawing.ColorTranslator.ToHtml(Button4.BackColor)
        GroupBox1.BackColor = Button4.BackColor
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox1.Text = System.Drawing.ColorTranslator.ToHtml(Button5.BackColor)
        GroupBox1.BackColor = Button5.BackColor
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        TextBox1.Text = System.Drawing.ColorTranslator.ToHtml(Button6.BackColor)
        GroupBox1.BackColor = Button6.BackColor
    End Sub

    Private Sub CBPreis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CBPreis.KeyPress
        ' Lets through backspace (8), space (32), comma (44), minus (45) and the digits 0 to 9;
        ' any other key is swallowed by setting Handled.
        Select Case Asc(e.KeyChar)
            Case 8, 32, 44, 45, 48 To 57
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub CBPfand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CBPfand.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 32, 44, 45, 48 To 57
            Case Else
                e.Handled = True
        End Select
    End Sub
    Private Sub CBMwSt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CBUSt.KeyPress
        Select Case Asc(e.KeyChar)
            ' The tax box accepts only digits and backspace, without comma or minus.
            Case 8, 48 To 57
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub CheckBoxND_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxND.CheckedChanged
        If CheckBoxND.Checked Then
            ' Red shows at a glance that the ND option is set for this key.
            CheckBoxND.BackColor = System.Drawing.Color.Red
        Else
            CheckBoxND.BackColor = System.Drawing.Color.Gainsboro
        End If
    End Sub

    Private Sub CBUSt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBUSt.SelectedIndexChanged
        UStID.Text = CBUSt.SelectedValue.ToString
    End Sub


    Private Sub btFarbe_Click(sender As Object, e As EventArgs) Handles btFarbe.Click
        Using cdGrundfarbe As New ColorDialog
            cdGrundfarbe.AllowFullOpen = True
            ' Seeds the dialog's custom colors from four settings so colors defined earlier are
            ' offered again.
            cdGrundfarbe.CustomColors = New Integer() {My.Settings.CustomerColor1, My.Settings.CustomerColor2, My.Settings.CustomerColor3, My.Settings.CustomerColor4}
            If cdGrundfarbe.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim cHex As String
                cHex = ColorTranslator.ToHtml(cdGrundfarbe.Color)
                TextBox1.Text = cHex
                GroupBox1.BackColor = cdGrundfarbe.Color
                Button6.BackColor = cdGrundfarbe.Color
                ' The first four custom colors go back to the settings only when the dialog ends
                ' with OK.
                My.Settings.CustomerColor1 = cdGrundfarbe.CustomColors(0)
                My.Settings.CustomerColor2 = cdGrundfarbe.CustomColors(1)
                My.Settings.CustomerColor3 = cdGrundfarbe.CustomColors(2)
                My.Settings.CustomerColor4 = cdGrundfarbe.CustomColors(3)


            End If
        End Using

    End Sub
End Class
