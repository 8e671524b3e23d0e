Partial Class Einstellung
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Einstellung))
        Button1 = New Button()
        Schluessel = New TabPage()
        Kellnermodus = New CheckBox()
        Label9 = New Label()
        loeschen = New Button()
        AktSchluessel = New Label()
        Farbe = New TextBox()
        BedName = New TextBox()
        IndexNr = New Label()
        Uebernehmen = New Button()
        Suche = New Button()
        Button3 = New Button()
        Button2 = New Button()
        Schluesselcode = New Label()
        BedienungNr = New Label()
        Label7 = New Label()
        Label6 = New Label()
        Label5 = New Label()
        Label4 = New Label()
        CheckBox6 = New CheckBox()
        ComboBoxKellner = New ComboBox()
        TabPage5 = New TabPage()
        BtAnfBestBuchen = New Button()
        TxtAnfangsBest = New TextBox()
        Label32 = New Label()
        cbPfandSperren = New CheckBox()
        cbGutschSperren = New CheckBox()
        CbUnbarSperren = New CheckBox()
        TischnrErzw = New CheckBox()
        Waehrung = New Label()
        WaehrungAuswahl = New ComboBox()
        CynoBexMaximiert = New CheckBox()
        StatusUmsatz = New CheckBox()
        Bon = New TabPage()
        CbDr3Eb = New CheckBox()
        CbDr3EbA = New CheckBox()
        Label31 = New Label()
        Label30 = New Label()
        TBKopfDr3 = New TextBox()
        TBKopfDr2 = New TextBox()
        CbDr2Eb = New CheckBox()
        Label29 = New Label()
        CbDr2EbA = New CheckBox()
        CbDr1Eb = New CheckBox()
        CbDr1EbA = New CheckBox()
        cbPfandDrucken = New CheckBox()
        LbKassierTisch = New Label()
        LbBonIDTimeDate = New Label()
        ZeileBonID = New CheckBox()
        LbBspText = New Label()
        TxtBKZeile5 = New TextBox()
        ZeileKellner = New CheckBox()
        ZeileAbholbonAktiv = New CheckBox()
        Label3 = New Label()
        CheckGesamtBonZus = New CheckBox()
        PlusImnr = New Button()
        MinusImnr = New Button()
        LabelImagenr = New Label()
        Label8 = New Label()
        Label13 = New Label()
        Label12 = New Label()
        ZeileBonFuss2 = New CheckBox()
        ZeileBonFuss1 = New CheckBox()
        Zeile4aktiv = New CheckBox()
        Zeile3aktiv = New CheckBox()
        Zeile2aktiv = New CheckBox()
        Zeile1aktiv = New CheckBox()
        TextBox6 = New TextBox()
        TextBox5 = New TextBox()
        TxtBkZeile4 = New TextBox()
        TxtBkZeile3 = New TextBox()
        TxtBkZeile2 = New TextBox()
        TxtBkZeile1 = New TextBox()
        LbBon = New Label()
        Drucker = New TabPage()
        Label33 = New Label()
        BtZVTEinrichten = New Button()
        BtSuSEinrichten = New Button()
        LaTxtSer = New Label()
        CheckBoxSumUp = New CheckBox()
        ComboBoxDr3 = New ComboBox()
        CheckBoxDr3 = New CheckBox()
        ComboBoxDr2 = New ComboBox()
        CheckBoxDr2 = New CheckBox()
        CheckBoxZVT = New CheckBox()
        Label28 = New Label()
        CheckBox5 = New CheckBox()
        CheckBox4 = New CheckBox()
        Label2 = New Label()
        Label1 = New Label()
        CheckBox3 = New CheckBox()
        ComboBoxKDispl = New ComboBox()
        ComboBoxDr1 = New ComboBox()
        CheckBoxDr1 = New CheckBox()
        CheckBox1 = New CheckBox()
        ComboBoxSDr1 = New ComboBox()
        TabControl1 = New TabControl()
        Vorgaben = New TabPage()
        Button7 = New Button()
        DataGridView4 = New DataGridView()
        Button5 = New Button()
        DataGridView2 = New DataGridView()
        DataGridView1 = New DataGridView()
        Button4 = New Button()
        TabGrunddaten1 = New TabPage()
        Label27 = New Label()
        txtKassenID = New TextBox()
        txtSoftware = New TextBox()
        txtSerNr = New TextBox()
        txtModel = New TextBox()
        txtMarke = New TextBox()
        txtUSTID = New TextBox()
        txtSteuernr = New TextBox()
        txtLand = New TextBox()
        txtOrt = New TextBox()
        txtPLZ = New TextBox()
        txtStrasse = New TextBox()
        txtUnternehmen = New TextBox()
        lbVersion = New Label()
        lbTaxVersion = New Label()
        Label26 = New Label()
        Label25 = New Label()
        Label24 = New Label()
        Label23 = New Label()
        Label22 = New Label()
        Label21 = New Label()
        Label20 = New Label()
        Label19 = New Label()
        Label18 = New Label()
        Label17 = New Label()
        Label16 = New Label()
        Label15 = New Label()
        Label14 = New Label()
        TabUmSt = New TabPage()
        Button6 = New Button()
        DataGridView3 = New DataGridView()
        TabTSE = New TabPage()
        txtErrMapKey3 = New TextBox()
        txtErrMapKey2 = New TextBox()
        btChangeErrMapKey = New Button()
        lbTSEStatus = New Label()
        TSEaktiv = New CheckBox()
        TSEInfo = New Button()
        TSEAktivate = New Button()
        TSEDaten = New TextBox()
        TabPassw = New TabPage()
        LbPasswAktiv = New Label()
        LbPwText = New Label()
        LbPwText2 = New Label()
        LbPwText1 = New Label()
        TxPasswortWiederh = New TextBox()
        TxPasswortNeu = New TextBox()
        BtPwUebernahme = New Button()
        Info = New TabPage()
        Label11 = New Label()
        Label10 = New Label()
        PictureBox1 = New PictureBox()
        Info5 = New Label()
        LabelText5 = New Label()
        LabelText4 = New Label()
        LabelText3 = New Label()
        Info4 = New Label()
        Info3 = New Label()
        LabelText2 = New Label()
        LabelText1 = New Label()
        Info2 = New Label()
        Info1 = New Label()
        Version = New Label()
        Schluessel.SuspendLayout()
        TabPage5.SuspendLayout()
        Bon.SuspendLayout()
        Drucker.SuspendLayout()
        TabControl1.SuspendLayout()
        Vorgaben.SuspendLayout()
        CType(DataGridView4, ComponentModel.ISupportInitialize).BeginInit()
        CType(DataGridView2, ComponentModel.ISupportInitialize).BeginInit()
        CType(DataGridView1, ComponentModel.ISupportInitialize).BeginInit()
        TabGrunddaten1.SuspendLayout()
        TabUmSt.SuspendLayout()
        CType(DataGridView3, ComponentModel.ISupportInitialize).BeginInit()
        TabTSE.SuspendLayout()
        TabPassw.SuspendLayout()
        Info.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Button1
        ' 
        Button1.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Button1.Location = New Point(12, 505)
        Button1.Name = "Button1"
        Button1.Size = New Size(828, 61)
        Button1.TabIndex = 19
        Button1.Text = "OK"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Schluessel
        ' 
        Schluessel.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        Schluessel.Controls.Add(Kellnermodus)
        Schluessel.Controls.Add(Label9)
        Schluessel.Controls.Add(loeschen)
        Schluessel.Controls.Add(AktSchluessel)
        Schluessel.Controls.Add(Farbe)
        Schluessel.Controls.Add(BedName)
        Schluessel.Controls.Add(IndexNr)
        Schluessel.Controls.Add(Uebernehmen)
        Schluessel.Controls.Add(Suche)
        Schluessel.Controls.Add(Button3)
        Schluessel.Controls.Add(Button2)
        Schluessel.Controls.Add(Schluesselcode)
        Schluessel.Controls.Add(BedienungNr)
        Schluessel.Controls.Add(Label7)
        Schluessel.Controls.Add(Label6)
        Schluessel.Controls.Add(Label5)
        Schluessel.Controls.Add(Label4)
        Schluessel.Controls.Add(CheckBox6)
        Schluessel.Controls.Add(ComboBoxKellner)
        Schluessel.Location = New Point(4, 27)
        Schluessel.Name = "Schluessel"
        Schluessel.Size = New Size(820, 456)
        Schluessel.TabIndex = 5
        Schluessel.Text = "Kellner"
        ' 
        ' Kellnermodus
        ' 
        Kellnermodus.AutoSize = True
        Kellnermodus.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Kellnermodus.Location = New Point(28, 36)
        Kellnermodus.Name = "Kellnermodus"
        Kellnermodus.Size = New Size(141, 23)
        Kellnermodus.TabIndex = 31
        Kellnermodus.Text = "Kellnermodus:"
        Kellnermodus.UseVisualStyleBackColor = True
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label9.Location = New Point(480, 234)
        Label9.Name = "Label9"
        Label9.Size = New Size(161, 19)
        Label9.TabIndex = 30
        Label9.Text = "Akt. Schlüsselcode:"
        ' 
        ' loeschen
        ' 
        loeschen.Location = New Point(630, 355)
        loeschen.Name = "loeschen"
        loeschen.Size = New Size(99, 39)
        loeschen.TabIndex = 29
        loeschen.Text = "Löschen"
        loeschen.UseVisualStyleBackColor = True
        ' 
        ' AktSchluessel
        ' 
        AktSchluessel.Location = New Point(481, 274)
        AktSchluessel.Name = "AktSchluessel"
        AktSchluessel.Size = New Size(248, 18)
        AktSchluessel.TabIndex = 28
        AktSchluessel.Text = "xx"
        ' 
        ' Farbe
        ' 
        Farbe.Location = New Point(304, 156)
        Farbe.Name = "Farbe"
        Farbe.Size = New Size(131, 26)
        Farbe.TabIndex = 27
        ' 
        ' BedName
        ' 
        BedName.Location = New Point(171, 156)
        BedName.Name = "BedName"
        BedName.Size = New Size(120, 26)
        BedName.TabIndex = 26
        ' 
        ' IndexNr
        ' 
        IndexNr.AutoSize = True
        IndexNr.Location = New Point(133, 365)
        IndexNr.Name = "IndexNr"
        IndexNr.Size = New Size(17, 18)
        IndexNr.TabIndex = 25
        IndexNr.Text = "1"
        ' 
        ' Uebernehmen
        ' 
        Uebernehmen.Location = New Point(460, 355)
        Uebernehmen.Name = "Uebernehmen"
        Uebernehmen.Size = New Size(148, 39)
        Uebernehmen.TabIndex = 24
        Uebernehmen.Text = "Übernehmen"
        Uebernehmen.UseVisualStyleBackColor = True
        ' 
        ' Suche
        ' 
        Suche.Location = New Point(293, 355)
        Suche.Name = "Suche"
        Suche.Size = New Size(142, 39)
        Suche.TabIndex = 23
        Suche.Text = "Suche"
        Suche.UseVisualStyleBackColor = True
        ' 
        ' Button3
        ' 
        Button3.Location = New Point(171, 355)
        Button3.Name = "Button3"
        Button3.Size = New Size(88, 39)
        Button3.TabIndex = 22
        Button3.Text = ">"
        Button3.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(18, 355)
        Button2.Name = "Button2"
        Button2.Size = New Size(88, 39)
        Button2.TabIndex = 21
        Button2.Text = "<"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' Schluesselcode
        ' 
        Schluesselcode.Location = New Point(481, 159)
        Schluesselcode.Name = "Schluesselcode"
        Schluesselcode.Size = New Size(248, 18)
        Schluesselcode.TabIndex = 17
        Schluesselcode.Text = "Schluesselcode"
        ' 
        ' BedienungNr
        ' 
        BedienungNr.AutoSize = True
        BedienungNr.Location = New Point(28, 159)
        BedienungNr.Name = "BedienungNr"
        BedienungNr.Size = New Size(50, 18)
        BedienungNr.TabIndex = 16
        BedienungNr.Text = "KellNr"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.Location = New Point(300, 125)
        Label7.Name = "Label7"
        Label7.Size = New Size(59, 19)
        Label7.TabIndex = 15
        Label7.Text = "Farbe:"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label6.Location = New Point(480, 125)
        Label6.Name = "Label6"
        Label6.Size = New Size(128, 19)
        Label6.TabIndex = 14
        Label6.Text = "Schlüsselcode:"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label5.Location = New Point(167, 125)
        Label5.Name = "Label5"
        Label5.Size = New Size(59, 19)
        Label5.TabIndex = 13
        Label5.Text = "Name:"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label4.Location = New Point(25, 125)
        Label4.Name = "Label4"
        Label4.Size = New Size(69, 19)
        Label4.TabIndex = 12
        Label4.Text = "Kellner:"
        ' 
        ' CheckBox6
        ' 
        CheckBox6.AutoSize = True
        CheckBox6.Location = New Point(332, 36)
        CheckBox6.Name = "CheckBox6"
        CheckBox6.Size = New Size(124, 22)
        CheckBox6.TabIndex = 8
        CheckBox6.Text = "Addimat Com"
        CheckBox6.UseVisualStyleBackColor = True
        ' 
        ' ComboBoxKellner
        ' 
        ComboBoxKellner.FormattingEnabled = True
        ComboBoxKellner.Location = New Point(483, 32)
        ComboBoxKellner.Name = "ComboBoxKellner"
        ComboBoxKellner.Size = New Size(194, 26)
        ComboBoxKellner.TabIndex = 7
        ' 
        ' TabPage5
        ' 
        TabPage5.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        TabPage5.Controls.Add(BtAnfBestBuchen)
        TabPage5.Controls.Add(TxtAnfangsBest)
        TabPage5.Controls.Add(Label32)
        TabPage5.Controls.Add(cbPfandSperren)
        TabPage5.Controls.Add(cbGutschSperren)
        TabPage5.Controls.Add(CbUnbarSperren)
        TabPage5.Controls.Add(TischnrErzw)
        TabPage5.Controls.Add(Waehrung)
        TabPage5.Controls.Add(WaehrungAuswahl)
        TabPage5.Controls.Add(CynoBexMaximiert)
        TabPage5.Controls.Add(StatusUmsatz)
        TabPage5.Location = New Point(4, 27)
        TabPage5.Name = "TabPage5"
        TabPage5.Size = New Size(820, 456)
        TabPage5.TabIndex = 4
        TabPage5.Text = "Einstellungen"
        ' 
        ' BtAnfBestBuchen
        ' 
        BtAnfBestBuchen.Location = New Point(414, 232)
        BtAnfBestBuchen.Name = "BtAnfBestBuchen"
        BtAnfBestBuchen.Size = New Size(305, 44)
        BtAnfBestBuchen.TabIndex = 10
        BtAnfBestBuchen.Text = "Anfangsbestand buchen."
        BtAnfBestBuchen.UseVisualStyleBackColor = True
        ' 
        ' TxtAnfangsBest
        ' 
        TxtAnfangsBest.Font = New Font("Arial", 15.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TxtAnfangsBest.Location = New Point(414, 187)
        TxtAnfangsBest.Name = "TxtAnfangsBest"
        TxtAnfangsBest.Size = New Size(305, 32)
        TxtAnfangsBest.TabIndex = 9
        TxtAnfangsBest.Text = "0,00"
        TxtAnfangsBest.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label32.Location = New Point(411, 138)
        Label32.Name = "Label32"
        Label32.Size = New Size(348, 19)
        Label32.TabIndex = 8
        Label32.Text = "Anfangsbestand (z.B. Wechselgeld) buchen:"
        ' 
        ' cbPfandSperren
        ' 
        cbPfandSperren.AutoSize = True
        cbPfandSperren.Location = New Point(55, 275)
        cbPfandSperren.Name = "cbPfandSperren"
        cbPfandSperren.Size = New Size(174, 22)
        cbPfandSperren.TabIndex = 7
        cbPfandSperren.Text = "Pfand Tasten sperren"
        cbPfandSperren.UseVisualStyleBackColor = True
        ' 
        ' cbGutschSperren
        ' 
        cbGutschSperren.AutoSize = True
        cbGutschSperren.Location = New Point(55, 231)
        cbGutschSperren.Name = "cbGutschSperren"
        cbGutschSperren.Size = New Size(194, 22)
        cbGutschSperren.TabIndex = 6
        cbGutschSperren.Text = "Gutschein Taste sperren"
        cbGutschSperren.UseVisualStyleBackColor = True
        ' 
        ' CbUnbarSperren
        ' 
        CbUnbarSperren.AutoSize = True
        CbUnbarSperren.Location = New Point(55, 187)
        CbUnbarSperren.Name = "CbUnbarSperren"
        CbUnbarSperren.Size = New Size(167, 22)
        CbUnbarSperren.TabIndex = 5
        CbUnbarSperren.Text = "Unbar Taste sperren"
        CbUnbarSperren.UseVisualStyleBackColor = True
        ' 
        ' TischnrErzw
        ' 
        TischnrErzw.AutoSize = True
        TischnrErzw.Location = New Point(55, 139)
        TischnrErzw.Name = "TischnrErzw"
        TischnrErzw.Size = New Size(256, 22)
        TischnrErzw.TabIndex = 4
        TischnrErzw.Text = "Tischnummer Eingabe erzwingen"
        TischnrErzw.UseVisualStyleBackColor = True
        ' 
        ' Waehrung
        ' 
        Waehrung.AutoSize = True
        Waehrung.Location = New Point(411, 49)
        Waehrung.Name = "Waehrung"
        Waehrung.Size = New Size(74, 18)
        Waehrung.TabIndex = 3
        Waehrung.Text = "Währung:"
        ' 
        ' WaehrungAuswahl
        ' 
        WaehrungAuswahl.FormattingEnabled = True
        WaehrungAuswahl.Location = New Point(503, 46)
        WaehrungAuswahl.Name = "WaehrungAuswahl"
        WaehrungAuswahl.Size = New Size(100, 26)
        WaehrungAuswahl.TabIndex = 2
        WaehrungAuswahl.Text = "EUR"
        ' 
        ' CynoBexMaximiert
        ' 
        CynoBexMaximiert.AutoSize = True
        CynoBexMaximiert.Location = New Point(55, 94)
        CynoBexMaximiert.Name = "CynoBexMaximiert"
        CynoBexMaximiert.Size = New Size(198, 22)
        CynoBexMaximiert.TabIndex = 1
        CynoBexMaximiert.Text = "CynoBex maximiert starten"
        CynoBexMaximiert.UseVisualStyleBackColor = True
        ' 
        ' StatusUmsatz
        ' 
        StatusUmsatz.AutoSize = True
        StatusUmsatz.Location = New Point(55, 48)
        StatusUmsatz.Name = "StatusUmsatz"
        StatusUmsatz.Size = New Size(242, 22)
        StatusUmsatz.TabIndex = 0
        StatusUmsatz.Text = "Umsatz in Statuszeile anzeigen"
        StatusUmsatz.UseVisualStyleBackColor = True
        ' 
        ' Bon
        ' 
        Bon.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        Bon.Controls.Add(CbDr3Eb)
        Bon.Controls.Add(CbDr3EbA)
        Bon.Controls.Add(Label31)
        Bon.Controls.Add(Label30)
        Bon.Controls.Add(TBKopfDr3)
        Bon.Controls.Add(TBKopfDr2)
        Bon.Controls.Add(CbDr2Eb)
        Bon.Controls.Add(Label29)
        Bon.Controls.Add(CbDr2EbA)
        Bon.Controls.Add(CbDr1Eb)
        Bon.Controls.Add(CbDr1EbA)
        Bon.Controls.Add(cbPfandDrucken)
        Bon.Controls.Add(LbKassierTisch)
        Bon.Controls.Add(LbBonIDTimeDate)
        Bon.Controls.Add(ZeileBonID)
        Bon.Controls.Add(LbBspText)
        Bon.Controls.Add(TxtBKZeile5)
        Bon.Controls.Add(ZeileKellner)
        Bon.Controls.Add(ZeileAbholbonAktiv)
        Bon.Controls.Add(Label3)
        Bon.Controls.Add(CheckGesamtBonZus)
        Bon.Controls.Add(PlusImnr)
        Bon.Controls.Add(MinusImnr)
        Bon.Controls.Add(LabelImagenr)
        Bon.Controls.Add(Label8)
        Bon.Controls.Add(Label13)
        Bon.Controls.Add(Label12)
        Bon.Controls.Add(ZeileBonFuss2)
        Bon.Controls.Add(ZeileBonFuss1)
        Bon.Controls.Add(Zeile4aktiv)
        Bon.Controls.Add(Zeile3aktiv)
        Bon.Controls.Add(Zeile2aktiv)
        Bon.Controls.Add(Zeile1aktiv)
        Bon.Controls.Add(TextBox6)
        Bon.Controls.Add(TextBox5)
        Bon.Controls.Add(TxtBkZeile4)
        Bon.Controls.Add(TxtBkZeile3)
        Bon.Controls.Add(TxtBkZeile2)
        Bon.Controls.Add(TxtBkZeile1)
        Bon.Controls.Add(LbBon)
        Bon.Location = New Point(4, 27)
        Bon.Name = "Bon"
        Bon.Size = New Size(820, 456)
        Bon.TabIndex = 3
        Bon.Text = "Bon"
        ' 
        ' CbDr3Eb
        ' 
        CbDr3Eb.AutoSize = True
        CbDr3Eb.Location = New Point(409, 135)
        CbDr3Eb.Name = "CbDr3Eb"
        CbDr3Eb.Size = New Size(336, 22)
        CbDr3Eb.TabIndex = 51
        CbDr3Eb.Text = " Einartikelbon: z.B.  5 Bier = 5 einzelne Bon's"
        CbDr3Eb.UseVisualStyleBackColor = True
        ' 
        ' CbDr3EbA
        ' 
        CbDr3EbA.AutoSize = True
        CbDr3EbA.Location = New Point(409, 95)
        CbDr3EbA.Name = "CbDr3EbA"
        CbDr3EbA.Size = New Size(236, 22)
        CbDr3EbA.TabIndex = 50
        CbDr3EbA.Text = " Einzelbon: Pro Artikel ein Bon"
        CbDr3EbA.UseVisualStyleBackColor = True
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Font = New Font("Arial", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label31.Location = New Point(579, 190)
        Label31.Name = "Label31"
        Label31.Size = New Size(145, 18)
        Label31.TabIndex = 49
        Label31.Text = "Bonkopf Drucker 3:"
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Font = New Font("Arial", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label30.Location = New Point(329, 190)
        Label30.Name = "Label30"
        Label30.Size = New Size(145, 18)
        Label30.TabIndex = 48
        Label30.Text = "Bonkopf Drucker 2:"
        ' 
        ' TBKopfDr3
        ' 
        TBKopfDr3.Location = New Point(582, 218)
        TBKopfDr3.MaxLength = 40
        TBKopfDr3.Name = "TBKopfDr3"
        TBKopfDr3.Size = New Size(212, 26)
        TBKopfDr3.TabIndex = 47
        TBKopfDr3.TextAlign = HorizontalAlignment.Center
        ' 
        ' TBKopfDr2
        ' 
        TBKopfDr2.Location = New Point(332, 218)
        TBKopfDr2.MaxLength = 40
        TBKopfDr2.Name = "TBKopfDr2"
        TBKopfDr2.Size = New Size(212, 26)
        TBKopfDr2.TabIndex = 46
        TBKopfDr2.TextAlign = HorizontalAlignment.Center
        ' 
        ' CbDr2Eb
        ' 
        CbDr2Eb.AutoSize = True
        CbDr2Eb.Location = New Point(373, 139)
        CbDr2Eb.Name = "CbDr2Eb"
        CbDr2Eb.Size = New Size(15, 14)
        CbDr2Eb.TabIndex = 45
        CbDr2Eb.UseVisualStyleBackColor = True
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Font = New Font("Arial", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label29.Location = New Point(335, 64)
        Label29.Name = "Label29"
        Label29.Size = New Size(161, 18)
        Label29.TabIndex = 44
        Label29.Text = "1       2       3   Drucker:"
        ' 
        ' CbDr2EbA
        ' 
        CbDr2EbA.AutoSize = True
        CbDr2EbA.Location = New Point(373, 99)
        CbDr2EbA.Name = "CbDr2EbA"
        CbDr2EbA.Size = New Size(15, 14)
        CbDr2EbA.TabIndex = 43
        CbDr2EbA.UseVisualStyleBackColor = True
        ' 
        ' CbDr1Eb
        ' 
        CbDr1Eb.AutoSize = True
        CbDr1Eb.Enabled = False
        CbDr1Eb.Location = New Point(336, 139)
        CbDr1Eb.Name = "CbDr1Eb"
        CbDr1Eb.Size = New Size(15, 14)
        CbDr1Eb.TabIndex = 42
        CbDr1Eb.UseVisualStyleBackColor = True
        ' 
        ' CbDr1EbA
        ' 
        CbDr1EbA.AutoSize = True
        CbDr1EbA.Location = New Point(336, 99)
        CbDr1EbA.Name = "CbDr1EbA"
        CbDr1EbA.Size = New Size(15, 14)
        CbDr1EbA.TabIndex = 41
        CbDr1EbA.UseVisualStyleBackColor = True
        ' 
        ' cbPfandDrucken
        ' 
        cbPfandDrucken.AutoSize = True
        cbPfandDrucken.Location = New Point(338, 272)
        cbPfandDrucken.Name = "cbPfandDrucken"
        cbPfandDrucken.Size = New Size(170, 22)
        cbPfandDrucken.TabIndex = 30
        cbPfandDrucken.Text = "Pfand Bon's drucken"
        cbPfandDrucken.UseVisualStyleBackColor = True
        ' 
        ' LbKassierTisch
        ' 
        LbKassierTisch.AutoSize = True
        LbKassierTisch.BackColor = Color.White
        LbKassierTisch.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LbKassierTisch.Location = New Point(79, 347)
        LbKassierTisch.Name = "LbKassierTisch"
        LbKassierTisch.Size = New Size(100, 16)
        LbKassierTisch.TabIndex = 29
        LbKassierTisch.Text = "Kellner  Tischnr."
        ' 
        ' LbBonIDTimeDate
        ' 
        LbBonIDTimeDate.AutoSize = True
        LbBonIDTimeDate.BackColor = Color.White
        LbBonIDTimeDate.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LbBonIDTimeDate.Location = New Point(79, 315)
        LbBonIDTimeDate.Name = "LbBonIDTimeDate"
        LbBonIDTimeDate.Size = New Size(129, 16)
        LbBonIDTimeDate.TabIndex = 28
        LbBonIDTimeDate.Text = "BonID Uhrzeit Datum"
        ' 
        ' ZeileBonID
        ' 
        ZeileBonID.AutoSize = True
        ZeileBonID.Location = New Point(25, 315)
        ZeileBonID.Name = "ZeileBonID"
        ZeileBonID.Size = New Size(15, 14)
        ZeileBonID.TabIndex = 27
        ZeileBonID.UseVisualStyleBackColor = True
        ' 
        ' LbBspText
        ' 
        LbBspText.AutoSize = True
        LbBspText.BackColor = Color.White
        LbBspText.Location = New Point(93, 252)
        LbBspText.Name = "LbBspText"
        LbBspText.Size = New Size(160, 18)
        LbBspText.TabIndex = 26
        LbBspText.Text = "1x Artikel             Preis"
        ' 
        ' TxtBKZeile5
        ' 
        TxtBKZeile5.Location = New Point(68, 214)
        TxtBKZeile5.MaxLength = 40
        TxtBKZeile5.Name = "TxtBKZeile5"
        TxtBKZeile5.Size = New Size(212, 26)
        TxtBKZeile5.TabIndex = 24
        TxtBKZeile5.TextAlign = HorizontalAlignment.Center
        ' 
        ' ZeileKellner
        ' 
        ZeileKellner.AutoSize = True
        ZeileKellner.Location = New Point(25, 347)
        ZeileKellner.Name = "ZeileKellner"
        ZeileKellner.Size = New Size(15, 14)
        ZeileKellner.TabIndex = 23
        ZeileKellner.UseVisualStyleBackColor = True
        ' 
        ' ZeileAbholbonAktiv
        ' 
        ZeileAbholbonAktiv.AutoSize = True
        ZeileAbholbonAktiv.Location = New Point(25, 220)
        ZeileAbholbonAktiv.Name = "ZeileAbholbonAktiv"
        ZeileAbholbonAktiv.Size = New Size(15, 14)
        ZeileAbholbonAktiv.TabIndex = 22
        ZeileAbholbonAktiv.UseVisualStyleBackColor = True
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.Location = New Point(334, 20)
        Label3.Name = "Label3"
        Label3.Size = New Size(150, 19)
        Label3.TabIndex = 21
        Label3.Text = "Boneinstellungen:"
        ' 
        ' CheckGesamtBonZus
        ' 
        CheckGesamtBonZus.AutoSize = True
        CheckGesamtBonZus.Location = New Point(586, 358)
        CheckGesamtBonZus.Name = "CheckGesamtBonZus"
        CheckGesamtBonZus.Size = New Size(178, 22)
        CheckGesamtBonZus.TabIndex = 20
        CheckGesamtBonZus.Text = "Gesamtbon zusätzlich"
        CheckGesamtBonZus.UseVisualStyleBackColor = True
        CheckGesamtBonZus.Visible = False
        ' 
        ' PlusImnr
        ' 
        PlusImnr.BackColor = Color.White
        PlusImnr.Font = New Font("Arial", 18F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        PlusImnr.Location = New Point(251, 12)
        PlusImnr.Name = "PlusImnr"
        PlusImnr.Size = New Size(44, 47)
        PlusImnr.TabIndex = 17
        PlusImnr.Text = "+"
        PlusImnr.UseVisualStyleBackColor = False
        ' 
        ' MinusImnr
        ' 
        MinusImnr.BackColor = Color.White
        MinusImnr.Font = New Font("Arial", 18F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        MinusImnr.Location = New Point(51, 12)
        MinusImnr.Name = "MinusImnr"
        MinusImnr.Size = New Size(45, 47)
        MinusImnr.TabIndex = 16
        MinusImnr.Text = "-"
        MinusImnr.UseVisualStyleBackColor = False
        ' 
        ' LabelImagenr
        ' 
        LabelImagenr.AutoSize = True
        LabelImagenr.BackColor = Color.White
        LabelImagenr.Location = New Point(162, 41)
        LabelImagenr.Name = "LabelImagenr"
        LabelImagenr.Size = New Size(17, 18)
        LabelImagenr.TabIndex = 15
        LabelImagenr.Text = "0"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.BackColor = Color.White
        Label8.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label8.Location = New Point(123, 20)
        Label8.Name = "Label8"
        Label8.Size = New Size(109, 19)
        Label8.TabIndex = 14
        Label8.Text = "Bonimagenr:"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.BackColor = Color.White
        Label13.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label13.Location = New Point(121, 290)
        Label13.Name = "Label13"
        Label13.Size = New Size(102, 19)
        Label13.TabIndex = 13
        Label13.Text = "Bonfusstext"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.BackColor = Color.White
        Label12.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label12.Location = New Point(121, 64)
        Label12.Name = "Label12"
        Label12.Size = New Size(103, 19)
        Label12.TabIndex = 12
        Label12.Text = "Bonkopftext"
        ' 
        ' ZeileBonFuss2
        ' 
        ZeileBonFuss2.AutoSize = True
        ZeileBonFuss2.Location = New Point(25, 416)
        ZeileBonFuss2.Name = "ZeileBonFuss2"
        ZeileBonFuss2.Size = New Size(15, 14)
        ZeileBonFuss2.TabIndex = 11
        ZeileBonFuss2.UseVisualStyleBackColor = True
        ' 
        ' ZeileBonFuss1
        ' 
        ZeileBonFuss1.AutoSize = True
        ZeileBonFuss1.Location = New Point(25, 384)
        ZeileBonFuss1.Name = "ZeileBonFuss1"
        ZeileBonFuss1.Size = New Size(15, 14)
        ZeileBonFuss1.TabIndex = 10
        ZeileBonFuss1.UseVisualStyleBackColor = True
        ' 
        ' Zeile4aktiv
        ' 
        Zeile4aktiv.AutoSize = True
        Zeile4aktiv.Location = New Point(25, 184)
        Zeile4aktiv.Name = "Zeile4aktiv"
        Zeile4aktiv.Size = New Size(15, 14)
        Zeile4aktiv.TabIndex = 9
        Zeile4aktiv.UseVisualStyleBackColor = True
        ' 
        ' Zeile3aktiv
        ' 
        Zeile3aktiv.AutoSize = True
        Zeile3aktiv.Location = New Point(25, 152)
        Zeile3aktiv.Name = "Zeile3aktiv"
        Zeile3aktiv.Size = New Size(15, 14)
        Zeile3aktiv.TabIndex = 8
        Zeile3aktiv.UseVisualStyleBackColor = True
        ' 
        ' Zeile2aktiv
        ' 
        Zeile2aktiv.AutoSize = True
        Zeile2aktiv.Location = New Point(25, 120)
        Zeile2aktiv.Name = "Zeile2aktiv"
        Zeile2aktiv.Size = New Size(15, 14)
        Zeile2aktiv.TabIndex = 7
        Zeile2aktiv.UseVisualStyleBackColor = True
        ' 
        ' Zeile1aktiv
        ' 
        Zeile1aktiv.AutoSize = True
        Zeile1aktiv.Location = New Point(25, 92)
        Zeile1aktiv.Name = "Zeile1aktiv"
        Zeile1aktiv.Size = New Size(15, 14)
        Zeile1aktiv.TabIndex = 6
        Zeile1aktiv.UseVisualStyleBackColor = True
        ' 
        ' TextBox6
        ' 
        TextBox6.Location = New Point(68, 410)
        TextBox6.MaxLength = 40
        TextBox6.Name = "TextBox6"
        TextBox6.Size = New Size(212, 26)
        TextBox6.TabIndex = 5
        TextBox6.TextAlign = HorizontalAlignment.Center
        ' 
        ' TextBox5
        ' 
        TextBox5.Location = New Point(68, 378)
        TextBox5.MaxLength = 40
        TextBox5.Name = "TextBox5"
        TextBox5.Size = New Size(212, 26)
        TextBox5.TabIndex = 4
        TextBox5.TextAlign = HorizontalAlignment.Center
        ' 
        ' TxtBkZeile4
        ' 
        TxtBkZeile4.Location = New Point(68, 182)
        TxtBkZeile4.MaxLength = 40
        TxtBkZeile4.Name = "TxtBkZeile4"
        TxtBkZeile4.Size = New Size(212, 26)
        TxtBkZeile4.TabIndex = 3
        TxtBkZeile4.TextAlign = HorizontalAlignment.Center
        ' 
        ' TxtBkZeile3
        ' 
        TxtBkZeile3.Location = New Point(68, 150)
        TxtBkZeile3.MaxLength = 40
        TxtBkZeile3.Name = "TxtBkZeile3"
        TxtBkZeile3.Size = New Size(212, 26)
        TxtBkZeile3.TabIndex = 2
        TxtBkZeile3.TextAlign = HorizontalAlignment.Center
        ' 
        ' TxtBkZeile2
        ' 
        TxtBkZeile2.Location = New Point(68, 118)
        TxtBkZeile2.MaxLength = 40
        TxtBkZeile2.Name = "TxtBkZeile2"
        TxtBkZeile2.Size = New Size(212, 26)
        TxtBkZeile2.TabIndex = 1
        TxtBkZeile2.TextAlign = HorizontalAlignment.Center
        ' 
        ' TxtBkZeile1
        ' 
        TxtBkZeile1.Location = New Point(68, 86)
        TxtBkZeile1.MaxLength = 40
        TxtBkZeile1.Name = "TxtBkZeile1"
        TxtBkZeile1.Size = New Size(212, 26)
        TxtBkZeile1.TabIndex = 0
        TxtBkZeile1.TextAlign = HorizontalAlignment.Center
        ' 
        ' LbBon
        ' 
        LbBon.BackColor = Color.White
        LbBon.Location = New Point(51, 11)
        LbBon.Name = "LbBon"
        LbBon.Size = New Size(244, 435)
        LbBon.TabIndex = 25
        ' 
        ' Drucker
        ' 
        Drucker.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        Drucker.Controls.Add(Label33)
        Drucker.Controls.Add(BtZVTEinrichten)
        Drucker.Controls.Add(BtSuSEinrichten)
        Drucker.Controls.Add(LaTxtSer)
        Drucker.Controls.Add(CheckBoxSumUp)
        Drucker.Controls.Add(ComboBoxDr3)
        Drucker.Controls.Add(CheckBoxDr3)
        Drucker.Controls.Add(ComboBoxDr2)
        Drucker.Controls.Add(CheckBoxDr2)
        Drucker.Controls.Add(CheckBoxZVT)
        Drucker.Controls.Add(Label28)
        Drucker.Controls.Add(CheckBox5)
        Drucker.Controls.Add(CheckBox4)
        Drucker.Controls.Add(Label2)
        Drucker.Controls.Add(Label1)
        Drucker.Controls.Add(CheckBox3)
        Drucker.Controls.Add(ComboBoxKDispl)
        Drucker.Controls.Add(ComboBoxDr1)
        Drucker.Controls.Add(CheckBoxDr1)
        Drucker.Controls.Add(CheckBox1)
        Drucker.Controls.Add(ComboBoxSDr1)
        Drucker.Location = New Point(4, 27)
        Drucker.Name = "Drucker"
        Drucker.Size = New Size(820, 456)
        Drucker.TabIndex = 2
        Drucker.Text = "Drucker"
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label33.Location = New Point(545, 150)
        Label33.Name = "Label33"
        Label33.Size = New Size(86, 18)
        Label33.TabIndex = 25
        Label33.Text = "Move 5000"
        ' 
        ' BtZVTEinrichten
        ' 
        BtZVTEinrichten.Location = New Point(672, 114)
        BtZVTEinrichten.Name = "BtZVTEinrichten"
        BtZVTEinrichten.Size = New Size(132, 35)
        BtZVTEinrichten.TabIndex = 24
        BtZVTEinrichten.Text = "Einrichten"
        BtZVTEinrichten.UseVisualStyleBackColor = True
        ' 
        ' BtSuSEinrichten
        ' 
        BtSuSEinrichten.Location = New Point(672, 59)
        BtSuSEinrichten.Name = "BtSuSEinrichten"
        BtSuSEinrichten.Size = New Size(132, 35)
        BtSuSEinrichten.TabIndex = 23
        BtSuSEinrichten.Text = "Einrichten"
        BtSuSEinrichten.UseVisualStyleBackColor = True
        ' 
        ' LaTxtSer
        ' 
        LaTxtSer.AutoSize = True
        LaTxtSer.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LaTxtSer.ForeColor = Color.Red
        LaTxtSer.Location = New Point(516, 336)
        LaTxtSer.Name = "LaTxtSer"
        LaTxtSer.Size = New Size(260, 70)
        LaTxtSer.TabIndex = 22
        LaTxtSer.Text = resources.GetString("LaTxtSer.Text")
        ' 
        ' CheckBoxSumUp
        ' 
        CheckBoxSumUp.AutoSize = True
        CheckBoxSumUp.Location = New Point(528, 67)
        CheckBoxSumUp.Name = "CheckBoxSumUp"
        CheckBoxSumUp.Size = New Size(115, 22)
        CheckBoxSumUp.TabIndex = 21
        CheckBoxSumUp.Text = "SumUp Solo"
        CheckBoxSumUp.UseVisualStyleBackColor = True
        ' 
        ' ComboBoxDr3
        ' 
        ComboBoxDr3.FormattingEnabled = True
        ComboBoxDr3.Location = New Point(203, 174)
        ComboBoxDr3.Name = "ComboBoxDr3"
        ComboBoxDr3.Size = New Size(257, 26)
        ComboBoxDr3.TabIndex = 20
        ' 
        ' CheckBoxDr3
        ' 
        CheckBoxDr3.AutoSize = True
        CheckBoxDr3.Location = New Point(45, 174)
        CheckBoxDr3.Name = "CheckBoxDr3"
        CheckBoxDr3.Size = New Size(95, 22)
        CheckBoxDr3.TabIndex = 19
        CheckBoxDr3.Text = "Drucker 3"
        CheckBoxDr3.UseVisualStyleBackColor = True
        ' 
        ' ComboBoxDr2
        ' 
        ComboBoxDr2.FormattingEnabled = True
        ComboBoxDr2.Location = New Point(203, 121)
        ComboBoxDr2.Name = "ComboBoxDr2"
        ComboBoxDr2.Size = New Size(257, 26)
        ComboBoxDr2.TabIndex = 18
        ' 
        ' CheckBoxDr2
        ' 
        CheckBoxDr2.AutoSize = True
        CheckBoxDr2.Location = New Point(45, 121)
        CheckBoxDr2.Name = "CheckBoxDr2"
        CheckBoxDr2.Size = New Size(95, 22)
        CheckBoxDr2.TabIndex = 17
        CheckBoxDr2.Text = "Drucker 2"
        CheckBoxDr2.UseVisualStyleBackColor = True
        ' 
        ' CheckBoxZVT
        ' 
        CheckBoxZVT.AutoSize = True
        CheckBoxZVT.Location = New Point(528, 121)
        CheckBoxZVT.Name = "CheckBoxZVT"
        CheckBoxZVT.Size = New Size(144, 22)
        CheckBoxZVT.TabIndex = 16
        CheckBoxZVT.Text = "ZVT z.B. VR-Pay"
        CheckBoxZVT.UseVisualStyleBackColor = True
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label28.Location = New Point(524, 25)
        Label28.Name = "Label28"
        Label28.Size = New Size(111, 19)
        Label28.TabIndex = 10
        Label28.Text = "EC-Terminals"
        ' 
        ' CheckBox5
        ' 
        CheckBox5.AutoSize = True
        CheckBox5.Location = New Point(528, 68)
        CheckBox5.Name = "CheckBox5"
        CheckBox5.Size = New Size(83, 22)
        CheckBox5.TabIndex = 9
        CheckBox5.Text = "PayOne"
        CheckBox5.UseVisualStyleBackColor = True
        ' 
        ' CheckBox4
        ' 
        CheckBox4.AutoSize = True
        CheckBox4.Location = New Point(45, 355)
        CheckBox4.Name = "CheckBox4"
        CheckBox4.Size = New Size(197, 22)
        CheckBox4.TabIndex = 8
        CheckBox4.Text = "Virtuelles Kundendisplay"
        CheckBox4.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.Location = New Point(42, 258)
        Label2.Name = "Label2"
        Label2.Size = New Size(125, 19)
        Label2.TabIndex = 7
        Label2.Text = "Kundendisplay"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.Location = New Point(42, 25)
        Label1.Name = "Label1"
        Label1.Size = New Size(70, 19)
        Label1.TabIndex = 6
        Label1.Text = "Drucker"
        ' 
        ' CheckBox3
        ' 
        CheckBox3.AutoSize = True
        CheckBox3.Location = New Point(45, 297)
        CheckBox3.Name = "CheckBox3"
        CheckBox3.Size = New Size(129, 22)
        CheckBox3.TabIndex = 5
        CheckBox3.Text = "Kundendisplay"
        CheckBox3.UseVisualStyleBackColor = True
        ' 
        ' ComboBoxKDispl
        ' 
        ComboBoxKDispl.FormattingEnabled = True
        ComboBoxKDispl.Location = New Point(203, 293)
        ComboBoxKDispl.Name = "ComboBoxKDispl"
        ComboBoxKDispl.Size = New Size(257, 26)
        ComboBoxKDispl.TabIndex = 4
        ' 
        ' ComboBoxDr1
        ' 
        ComboBoxDr1.FormattingEnabled = True
        ComboBoxDr1.Location = New Point(203, 68)
        ComboBoxDr1.Name = "ComboBoxDr1"
        ComboBoxDr1.Size = New Size(257, 26)
        ComboBoxDr1.TabIndex = 3
        ' 
        ' CheckBoxDr1
        ' 
        CheckBoxDr1.AutoSize = True
        CheckBoxDr1.Location = New Point(45, 72)
        CheckBoxDr1.Name = "CheckBoxDr1"
        CheckBoxDr1.Size = New Size(139, 22)
        CheckBoxDr1.TabIndex = 2
        CheckBoxDr1.Text = "Kassen Drucker"
        CheckBoxDr1.UseVisualStyleBackColor = True
        ' 
        ' CheckBox1
        ' 
        CheckBox1.AutoSize = True
        CheckBox1.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        CheckBox1.Location = New Point(519, 254)
        CheckBox1.Name = "CheckBox1"
        CheckBox1.Size = New Size(155, 23)
        CheckBox1.TabIndex = 1
        CheckBox1.Text = "Serieller Drucker"
        CheckBox1.UseVisualStyleBackColor = True
        ' 
        ' ComboBoxSDr1
        ' 
        ComboBoxSDr1.FormattingEnabled = True
        ComboBoxSDr1.Location = New Point(519, 287)
        ComboBoxSDr1.Name = "ComboBoxSDr1"
        ComboBoxSDr1.Size = New Size(210, 26)
        ComboBoxSDr1.TabIndex = 0
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(Drucker)
        TabControl1.Controls.Add(Bon)
        TabControl1.Controls.Add(TabPage5)
        TabControl1.Controls.Add(Vorgaben)
        TabControl1.Controls.Add(Schluessel)
        TabControl1.Controls.Add(TabGrunddaten1)
        TabControl1.Controls.Add(TabUmSt)
        TabControl1.Controls.Add(TabTSE)
        TabControl1.Controls.Add(TabPassw)
        TabControl1.Controls.Add(Info)
        TabControl1.Font = New Font("Arial", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TabControl1.Location = New Point(12, 12)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(828, 487)
        TabControl1.TabIndex = 18
        ' 
        ' Vorgaben
        ' 
        Vorgaben.Controls.Add(Button7)
        Vorgaben.Controls.Add(DataGridView4)
        Vorgaben.Controls.Add(Button5)
        Vorgaben.Controls.Add(DataGridView2)
        Vorgaben.Controls.Add(DataGridView1)
        Vorgaben.Controls.Add(Button4)
        Vorgaben.Location = New Point(4, 27)
        Vorgaben.Name = "Vorgaben"
        Vorgaben.Padding = New Padding(3)
        Vorgaben.Size = New Size(820, 456)
        Vorgaben.TabIndex = 7
        Vorgaben.Text = "Vorgaben"
        Vorgaben.UseVisualStyleBackColor = True
        ' 
        ' Button7
        ' 
        Button7.Location = New Point(558, 382)
        Button7.Name = "Button7"
        Button7.Size = New Size(256, 39)
        Button7.TabIndex = 53
        Button7.Text = "Löschen"
        Button7.UseVisualStyleBackColor = True
        ' 
        ' DataGridView4
        ' 
        DataGridView4.AllowUserToAddRows = False
        DataGridView4.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView4.Location = New Point(558, 19)
        DataGridView4.Name = "DataGridView4"
        DataGridView4.ReadOnly = True
        DataGridView4.Size = New Size(256, 357)
        DataGridView4.TabIndex = 52
        ' 
        ' Button5
        ' 
        Button5.Location = New Point(279, 382)
        Button5.Name = "Button5"
        Button5.Size = New Size(256, 39)
        Button5.TabIndex = 51
        Button5.Text = "Löschen"
        Button5.UseVisualStyleBackColor = True
        ' 
        ' DataGridView2
        ' 
        DataGridView2.AllowUserToAddRows = False
        DataGridView2.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView2.Location = New Point(279, 19)
        DataGridView2.Name = "DataGridView2"
        DataGridView2.ReadOnly = True
        DataGridView2.Size = New Size(259, 357)
        DataGridView2.TabIndex = 50
        ' 
        ' DataGridView1
        ' 
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.CausesValidation = False
        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.Location = New Point(6, 19)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.ReadOnly = True
        DataGridView1.Size = New Size(256, 357)
        DataGridView1.TabIndex = 49
        ' 
        ' Button4
        ' 
        Button4.Location = New Point(6, 382)
        Button4.Name = "Button4"
        Button4.Size = New Size(256, 39)
        Button4.TabIndex = 47
        Button4.Text = "Löschen"
        Button4.UseVisualStyleBackColor = True
        ' 
        ' TabGrunddaten1
        ' 
        TabGrunddaten1.BackColor = Color.LightGray
        TabGrunddaten1.Controls.Add(Label27)
        TabGrunddaten1.Controls.Add(txtKassenID)
        TabGrunddaten1.Controls.Add(txtSoftware)
        TabGrunddaten1.Controls.Add(txtSerNr)
        TabGrunddaten1.Controls.Add(txtModel)
        TabGrunddaten1.Controls.Add(txtMarke)
        TabGrunddaten1.Controls.Add(txtUSTID)
        TabGrunddaten1.Controls.Add(txtSteuernr)
        TabGrunddaten1.Controls.Add(txtLand)
        TabGrunddaten1.Controls.Add(txtOrt)
        TabGrunddaten1.Controls.Add(txtPLZ)
        TabGrunddaten1.Controls.Add(txtStrasse)
        TabGrunddaten1.Controls.Add(txtUnternehmen)
        TabGrunddaten1.Controls.Add(lbVersion)
        TabGrunddaten1.Controls.Add(lbTaxVersion)
        TabGrunddaten1.Controls.Add(Label26)
        TabGrunddaten1.Controls.Add(Label25)
        TabGrunddaten1.Controls.Add(Label24)
        TabGrunddaten1.Controls.Add(Label23)
        TabGrunddaten1.Controls.Add(Label22)
        TabGrunddaten1.Controls.Add(Label21)
        TabGrunddaten1.Controls.Add(Label20)
        TabGrunddaten1.Controls.Add(Label19)
        TabGrunddaten1.Controls.Add(Label18)
        TabGrunddaten1.Controls.Add(Label17)
        TabGrunddaten1.Controls.Add(Label16)
        TabGrunddaten1.Controls.Add(Label15)
        TabGrunddaten1.Controls.Add(Label14)
        TabGrunddaten1.Location = New Point(4, 27)
        TabGrunddaten1.Name = "TabGrunddaten1"
        TabGrunddaten1.Padding = New Padding(3)
        TabGrunddaten1.Size = New Size(820, 456)
        TabGrunddaten1.TabIndex = 8
        TabGrunddaten1.Text = "Grunddaten"
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Location = New Point(459, 225)
        Label27.Name = "Label27"
        Label27.Size = New Size(212, 18)
        Label27.TabIndex = 27
        Label27.Text = "Z-Kassen ID (für's Finanzamt)"
        ' 
        ' txtKassenID
        ' 
        txtKassenID.Location = New Point(458, 246)
        txtKassenID.Name = "txtKassenID"
        txtKassenID.ReadOnly = True
        txtKassenID.Size = New Size(241, 26)
        txtKassenID.TabIndex = 26
        ' 
        ' txtSoftware
        ' 
        txtSoftware.Location = New Point(458, 332)
        txtSoftware.Name = "txtSoftware"
        txtSoftware.ReadOnly = True
        txtSoftware.Size = New Size(241, 26)
        txtSoftware.TabIndex = 25
        ' 
        ' txtSerNr
        ' 
        txtSerNr.Location = New Point(458, 196)
        txtSerNr.Name = "txtSerNr"
        txtSerNr.Size = New Size(241, 26)
        txtSerNr.TabIndex = 24
        ' 
        ' txtModel
        ' 
        txtModel.Location = New Point(458, 146)
        txtModel.Name = "txtModel"
        txtModel.Size = New Size(241, 26)
        txtModel.TabIndex = 23
        ' 
        ' txtMarke
        ' 
        txtMarke.Location = New Point(458, 96)
        txtMarke.Name = "txtMarke"
        txtMarke.Size = New Size(241, 26)
        txtMarke.TabIndex = 22
        ' 
        ' txtUSTID
        ' 
        txtUSTID.Location = New Point(99, 382)
        txtUSTID.Name = "txtUSTID"
        txtUSTID.Size = New Size(241, 26)
        txtUSTID.TabIndex = 21
        ' 
        ' txtSteuernr
        ' 
        txtSteuernr.Location = New Point(99, 332)
        txtSteuernr.Name = "txtSteuernr"
        txtSteuernr.Size = New Size(241, 26)
        txtSteuernr.TabIndex = 20
        ' 
        ' txtLand
        ' 
        txtLand.Location = New Point(99, 246)
        txtLand.Name = "txtLand"
        txtLand.Size = New Size(241, 26)
        txtLand.TabIndex = 19
        ' 
        ' txtOrt
        ' 
        txtOrt.Location = New Point(99, 196)
        txtOrt.Name = "txtOrt"
        txtOrt.Size = New Size(241, 26)
        txtOrt.TabIndex = 18
        ' 
        ' txtPLZ
        ' 
        txtPLZ.Location = New Point(99, 146)
        txtPLZ.Name = "txtPLZ"
        txtPLZ.Size = New Size(241, 26)
        txtPLZ.TabIndex = 17
        ' 
        ' txtStrasse
        ' 
        txtStrasse.Location = New Point(99, 96)
        txtStrasse.Name = "txtStrasse"
        txtStrasse.Size = New Size(241, 26)
        txtStrasse.TabIndex = 16
        ' 
        ' txtUnternehmen
        ' 
        txtUnternehmen.Location = New Point(99, 45)
        txtUnternehmen.Name = "txtUnternehmen"
        txtUnternehmen.Size = New Size(241, 26)
        txtUnternehmen.TabIndex = 15
        ' 
        ' lbVersion
        ' 
        lbVersion.BackColor = Color.White
        lbVersion.Location = New Point(459, 382)
        lbVersion.Name = "lbVersion"
        lbVersion.Size = New Size(240, 26)
        lbVersion.TabIndex = 14
        lbVersion.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lbTaxVersion
        ' 
        lbTaxVersion.BackColor = Color.White
        lbTaxVersion.Location = New Point(459, 45)
        lbTaxVersion.Name = "lbTaxVersion"
        lbTaxVersion.Size = New Size(240, 26)
        lbTaxVersion.TabIndex = 13
        lbTaxVersion.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Location = New Point(455, 361)
        Label26.Name = "Label26"
        Label26.Size = New Size(154, 18)
        Label26.TabIndex = 12
        Label26.Text = "Version der Software"
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Location = New Point(455, 311)
        Label25.Name = "Label25"
        Label25.Size = New Size(240, 18)
        Label25.TabIndex = 11
        Label25.Text = "Markenbezeichnung der Software"
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Location = New Point(455, 175)
        Label24.Name = "Label24"
        Label24.Size = New Size(186, 18)
        Label24.TabIndex = 10
        Label24.Text = "Seriennummer der Kasse"
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Location = New Point(455, 125)
        Label23.Name = "Label23"
        Label23.Size = New Size(138, 18)
        Label23.TabIndex = 9
        Label23.Text = "Modelbezeichnung"
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(455, 75)
        Label22.Name = "Label22"
        Label22.Size = New Size(109, 18)
        Label22.TabIndex = 8
        Label22.Text = "Kassen Marke"
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Location = New Point(455, 24)
        Label21.Name = "Label21"
        Label21.Size = New Size(214, 18)
        Label21.TabIndex = 7
        Label21.Text = "Version der DFKA Taxonomie"
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(96, 361)
        Label20.Name = "Label20"
        Label20.Size = New Size(54, 18)
        Label20.TabIndex = 6
        Label20.Text = "USTID"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Location = New Point(96, 312)
        Label19.Name = "Label19"
        Label19.Size = New Size(244, 18)
        Label19.TabIndex = 5
        Label19.Text = "Steuernummer des Unternehmens"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(96, 225)
        Label18.Name = "Label18"
        Label18.Size = New Size(43, 18)
        Label18.TabIndex = 4
        Label18.Text = "Land"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(96, 175)
        Label17.Name = "Label17"
        Label17.Size = New Size(29, 18)
        Label17.TabIndex = 3
        Label17.Text = "Ort"
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(96, 125)
        Label16.Name = "Label16"
        Label16.Size = New Size(87, 18)
        Label16.TabIndex = 2
        Label16.Text = "Postleitzahl"
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(96, 74)
        Label15.Name = "Label15"
        Label15.Size = New Size(115, 18)
        Label15.TabIndex = 1
        Label15.Text = "Straße, Hausnr."
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(96, 24)
        Label14.Name = "Label14"
        Label14.Size = New Size(235, 18)
        Label14.TabIndex = 0
        Label14.Text = "Name des Unternehmen (Verein)"
        ' 
        ' TabUmSt
        ' 
        TabUmSt.BackColor = Color.LightGray
        TabUmSt.Controls.Add(Button6)
        TabUmSt.Controls.Add(DataGridView3)
        TabUmSt.Location = New Point(4, 27)
        TabUmSt.Name = "TabUmSt"
        TabUmSt.Size = New Size(820, 456)
        TabUmSt.TabIndex = 10
        TabUmSt.Text = "USt-Satz"
        ' 
        ' Button6
        ' 
        Button6.Location = New Point(222, 263)
        Button6.Name = "Button6"
        Button6.Size = New Size(342, 61)
        Button6.TabIndex = 4
        Button6.Text = "Übernehmen"
        Button6.UseVisualStyleBackColor = True
        ' 
        ' DataGridView3
        ' 
        DataGridView3.BorderStyle = BorderStyle.None
        DataGridView3.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView3.Location = New Point(17, 13)
        DataGridView3.Name = "DataGridView3"
        DataGridView3.Size = New Size(791, 231)
        DataGridView3.TabIndex = 3
        ' 
        ' TabTSE
        ' 
        TabTSE.BackColor = Color.LightGray
        TabTSE.Controls.Add(txtErrMapKey3)
        TabTSE.Controls.Add(txtErrMapKey2)
        TabTSE.Controls.Add(btChangeErrMapKey)
        TabTSE.Controls.Add(lbTSEStatus)
        TabTSE.Controls.Add(TSEaktiv)
        TabTSE.Controls.Add(TSEInfo)
        TabTSE.Controls.Add(TSEAktivate)
        TabTSE.Controls.Add(TSEDaten)
        TabTSE.Location = New Point(4, 27)
        TabTSE.Name = "TabTSE"
        TabTSE.Padding = New Padding(3)
        TabTSE.Size = New Size(820, 456)
        TabTSE.TabIndex = 9
        TabTSE.Text = "TSE"
        ' 
        ' txtErrMapKey3
        ' 
        txtErrMapKey3.Location = New Point(3, 208)
        txtErrMapKey3.Name = "txtErrMapKey3"
        txtErrMapKey3.Size = New Size(297, 26)
        txtErrMapKey3.TabIndex = 22
        txtErrMapKey3.Text = "MapERStoKey3"
        ' 
        ' txtErrMapKey2
        ' 
        txtErrMapKey2.Location = New Point(3, 176)
        txtErrMapKey2.Name = "txtErrMapKey2"
        txtErrMapKey2.Size = New Size(297, 26)
        txtErrMapKey2.TabIndex = 21
        txtErrMapKey2.Text = "MapERStoKey2"
        ' 
        ' btChangeErrMapKey
        ' 
        btChangeErrMapKey.Location = New Point(3, 239)
        btChangeErrMapKey.Name = "btChangeErrMapKey"
        btChangeErrMapKey.Size = New Size(297, 49)
        btChangeErrMapKey.TabIndex = 20
        btChangeErrMapKey.Text = "MapERStoKey setzen"
        btChangeErrMapKey.UseVisualStyleBackColor = True
        ' 
        ' lbTSEStatus
        ' 
        lbTSEStatus.BackColor = Color.White
        lbTSEStatus.BorderStyle = BorderStyle.FixedSingle
        lbTSEStatus.Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbTSEStatus.Location = New Point(6, 291)
        lbTSEStatus.Name = "lbTSEStatus"
        lbTSEStatus.Size = New Size(291, 140)
        lbTSEStatus.TabIndex = 6
        ' 
        ' TSEaktiv
        ' 
        TSEaktiv.AutoSize = True
        TSEaktiv.Location = New Point(28, 25)
        TSEaktiv.Name = "TSEaktiv"
        TSEaktiv.Size = New Size(95, 22)
        TSEaktiv.TabIndex = 5
        TSEaktiv.Text = "TSE Aktiv"
        TSEaktiv.UseVisualStyleBackColor = True
        ' 
        ' TSEInfo
        ' 
        TSEInfo.Enabled = False
        TSEInfo.Location = New Point(3, 119)
        TSEInfo.Name = "TSEInfo"
        TSEInfo.Size = New Size(297, 42)
        TSEInfo.TabIndex = 2
        TSEInfo.Text = "TSE Info"
        TSEInfo.UseVisualStyleBackColor = True
        ' 
        ' TSEAktivate
        ' 
        TSEAktivate.Enabled = False
        TSEAktivate.Location = New Point(3, 71)
        TSEAktivate.Name = "TSEAktivate"
        TSEAktivate.Size = New Size(297, 42)
        TSEAktivate.TabIndex = 1
        TSEAktivate.Text = "TSE in Betrieb setzen!"
        TSEAktivate.UseVisualStyleBackColor = True
        ' 
        ' TSEDaten
        ' 
        TSEDaten.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TSEDaten.Location = New Point(303, 0)
        TSEDaten.Multiline = True
        TSEDaten.Name = "TSEDaten"
        TSEDaten.ReadOnly = True
        TSEDaten.ScrollBars = ScrollBars.Both
        TSEDaten.Size = New Size(517, 431)
        TSEDaten.TabIndex = 0
        TSEDaten.Text = "TSE PFLICHT: Seit 2021 muss jedes Kassensystem eine TSE technische Sicherheitseinrichtung haben. Bitte lesen sie dazu in der Anleitung das Kapitel TSE."
        ' 
        ' TabPassw
        ' 
        TabPassw.BackColor = Color.LightGray
        TabPassw.Controls.Add(LbPasswAktiv)
        TabPassw.Controls.Add(LbPwText)
        TabPassw.Controls.Add(LbPwText2)
        TabPassw.Controls.Add(LbPwText1)
        TabPassw.Controls.Add(TxPasswortWiederh)
        TabPassw.Controls.Add(TxPasswortNeu)
        TabPassw.Controls.Add(BtPwUebernahme)
        TabPassw.Location = New Point(4, 27)
        TabPassw.Name = "TabPassw"
        TabPassw.Padding = New Padding(3)
        TabPassw.Size = New Size(820, 456)
        TabPassw.TabIndex = 11
        TabPassw.Text = "Passwort"
        ' 
        ' LbPasswAktiv
        ' 
        LbPasswAktiv.AutoSize = True
        LbPasswAktiv.Location = New Point(328, 295)
        LbPasswAktiv.Name = "LbPasswAktiv"
        LbPasswAktiv.Size = New Size(47, 18)
        LbPasswAktiv.TabIndex = 7
        LbPasswAktiv.Text = "Label"
        ' 
        ' LbPwText
        ' 
        LbPwText.AutoSize = True
        LbPwText.Location = New Point(73, 388)
        LbPwText.Name = "LbPwText"
        LbPwText.Size = New Size(688, 18)
        LbPwText.TabIndex = 6
        LbPwText.Text = "Bitte notieren sie sich ihr neues Passwort bzw. PIN und bewaren sie ihn an einem sicheren Ort auf! "
        ' 
        ' LbPwText2
        ' 
        LbPwText2.AutoSize = True
        LbPwText2.Location = New Point(226, 140)
        LbPwText2.Name = "LbPwText2"
        LbPwText2.Size = New Size(214, 18)
        LbPwText2.TabIndex = 5
        LbPwText2.Text = "Neues Passwort wiederholen:"
        ' 
        ' LbPwText1
        ' 
        LbPwText1.AutoSize = True
        LbPwText1.Location = New Point(226, 79)
        LbPwText1.Name = "LbPwText1"
        LbPwText1.Size = New Size(319, 18)
        LbPwText1.TabIndex = 4
        LbPwText1.Text = "Neues Passwort:                       Nur Zahlen 0-9"
        ' 
        ' TxPasswortWiederh
        ' 
        TxPasswortWiederh.Location = New Point(222, 159)
        TxPasswortWiederh.Name = "TxPasswortWiederh"
        TxPasswortWiederh.Size = New Size(342, 26)
        TxPasswortWiederh.TabIndex = 2
        ' 
        ' TxPasswortNeu
        ' 
        TxPasswortNeu.Location = New Point(222, 104)
        TxPasswortNeu.Name = "TxPasswortNeu"
        TxPasswortNeu.Size = New Size(342, 26)
        TxPasswortNeu.TabIndex = 1
        ' 
        ' BtPwUebernahme
        ' 
        BtPwUebernahme.Location = New Point(222, 207)
        BtPwUebernahme.Name = "BtPwUebernahme"
        BtPwUebernahme.Size = New Size(342, 65)
        BtPwUebernahme.TabIndex = 0
        BtPwUebernahme.Text = "Passwort aktivieren"
        BtPwUebernahme.UseVisualStyleBackColor = True
        ' 
        ' Info
        ' 
        Info.BackColor = Color.FromArgb(CByte(224), CByte(224), CByte(224))
        Info.Controls.Add(Label11)
        Info.Controls.Add(Label10)
        Info.Controls.Add(PictureBox1)
        Info.Controls.Add(Info5)
        Info.Controls.Add(LabelText5)
        Info.Controls.Add(LabelText4)
        Info.Controls.Add(LabelText3)
        Info.Controls.Add(Info4)
        Info.Controls.Add(Info3)
        Info.Controls.Add(LabelText2)
        Info.Controls.Add(LabelText1)
        Info.Controls.Add(Info2)
        Info.Controls.Add(Info1)
        Info.Controls.Add(Version)
        Info.Location = New Point(4, 27)
        Info.Name = "Info"
        Info.Size = New Size(820, 456)
        Info.TabIndex = 6
        Info.Text = "Info"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(161, 53)
        Label11.Name = "Label11"
        Label11.Size = New Size(167, 18)
        Label11.TabIndex = 14
        Label11.Text = "kontakt@pos-software.example"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(433, 53)
        Label10.Name = "Label10"
        Label10.Size = New Size(139, 18)
        Label10.TabIndex = 13
        Label10.Text = "www.pos-software.example"
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(347, 11)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(63, 60)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 12
        PictureBox1.TabStop = False
        ' 
        ' Info5
        ' 
        Info5.AutoSize = True
        Info5.Location = New Point(371, 339)
        Info5.Name = "Info5"
        Info5.Size = New Size(17, 18)
        Info5.TabIndex = 11
        Info5.Text = "5"
        ' 
        ' LabelText5
        ' 
        LabelText5.AutoSize = True
        LabelText5.Location = New Point(220, 339)
        LabelText5.Name = "LabelText5"
        LabelText5.Size = New Size(128, 18)
        LabelText5.TabIndex = 10
        LabelText5.Text = "Exportieren aktiv:"
        ' 
        ' LabelText4
        ' 
        LabelText4.AutoSize = True
        LabelText4.Location = New Point(194, 299)
        LabelText4.Name = "LabelText4"
        LabelText4.Size = New Size(154, 18)
        LabelText4.TabIndex = 9
        LabelText4.Text = "Anzahl Bedienungen:"
        ' 
        ' LabelText3
        ' 
        LabelText3.AutoSize = True
        LabelText3.Location = New Point(161, 255)
        LabelText3.Name = "LabelText3"
        LabelText3.Size = New Size(187, 18)
        LabelText3.TabIndex = 8
        LabelText3.Text = "Registrierte KellKa Email:"
        ' 
        ' Info4
        ' 
        Info4.AutoSize = True
        Info4.Location = New Point(371, 299)
        Info4.Name = "Info4"
        Info4.Size = New Size(17, 18)
        Info4.TabIndex = 7
        Info4.Text = "4"
        ' 
        ' Info3
        ' 
        Info3.AutoSize = True
        Info3.Location = New Point(371, 255)
        Info3.Name = "Info3"
        Info3.Size = New Size(0, 18)
        Info3.TabIndex = 6
        ' 
        ' LabelText2
        ' 
        LabelText2.AutoSize = True
        LabelText2.Location = New Point(210, 211)
        LabelText2.Name = "LabelText2"
        LabelText2.Size = New Size(138, 18)
        LabelText2.TabIndex = 5
        LabelText2.Text = "Datenbankversion:"
        ' 
        ' LabelText1
        ' 
        LabelText1.AutoSize = True
        LabelText1.Location = New Point(239, 169)
        LabelText1.Name = "LabelText1"
        LabelText1.Size = New Size(109, 18)
        LabelText1.TabIndex = 4
        LabelText1.Text = "Registriert auf:"
        ' 
        ' Info2
        ' 
        Info2.AutoSize = True
        Info2.Location = New Point(371, 211)
        Info2.Name = "Info2"
        Info2.Size = New Size(17, 18)
        Info2.TabIndex = 3
        Info2.Text = "2"
        ' 
        ' Info1
        ' 
        Info1.AutoSize = True
        Info1.Location = New Point(371, 169)
        Info1.Name = "Info1"
        Info1.Size = New Size(17, 18)
        Info1.TabIndex = 2
        Info1.Text = "1"
        ' 
        ' Version
        ' 
        Version.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Version.BackColor = Color.White
        Version.BorderStyle = BorderStyle.Fixed3D
        Version.Location = New Point(3, 82)
        Version.Name = "Version"
        Version.Size = New Size(814, 40)
        Version.TabIndex = 1
        Version.Text = "Version"
        Version.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Einstellung
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = SystemColors.GrayText
        CausesValidation = False
        ClientSize = New Size(852, 572)
        Controls.Add(Button1)
        Controls.Add(TabControl1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "Einstellung"
        Text = "Einstellungen"
        TopMost = True
        Schluessel.ResumeLayout(False)
        Schluessel.PerformLayout()
        TabPage5.ResumeLayout(False)
        TabPage5.PerformLayout()
        Bon.ResumeLayout(False)
        Bon.PerformLayout()
        Drucker.ResumeLayout(False)
        Drucker.PerformLayout()
        TabControl1.ResumeLayout(False)
        Vorgaben.ResumeLayout(False)
        CType(DataGridView4, ComponentModel.ISupportInitialize).EndInit()
        CType(DataGridView2, ComponentModel.ISupportInitialize).EndInit()
        CType(DataGridView1, ComponentModel.ISupportInitialize).EndInit()
        TabGrunddaten1.ResumeLayout(False)
        TabGrunddaten1.PerformLayout()
        TabUmSt.ResumeLayout(False)
        CType(DataGridView3, ComponentModel.ISupportInitialize).EndInit()
        TabTSE.ResumeLayout(False)
        TabTSE.PerformLayout()
        TabPassw.ResumeLayout(False)
        TabPassw.PerformLayout()
        Info.ResumeLayout(False)
        Info.PerformLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

End Class
