<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Einstellung
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ComboBoxSDr1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDr1 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxDr1 As System.Windows.Forms.ComboBox
    Friend WithEvents Drucker As System.Windows.Forms.TabPage
    Friend WithEvents TxtBkZeile1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBkZeile2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBkZeile3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBkZeile4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Bon As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Schluessel As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxKDispl As System.Windows.Forms.ComboBox
    Friend WithEvents Zeile1aktiv As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBoxKellner As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Schluesselcode As System.Windows.Forms.Label
    Friend WithEvents BedienungNr As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Farbe As System.Windows.Forms.TextBox
    Friend WithEvents BedName As System.Windows.Forms.TextBox
    Friend WithEvents IndexNr As System.Windows.Forms.Label
    Friend WithEvents Uebernehmen As System.Windows.Forms.Button
    Friend WithEvents Suche As System.Windows.Forms.Button
    Friend WithEvents AktSchluessel As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ZeileBonFuss2 As System.Windows.Forms.CheckBox
    Friend WithEvents ZeileBonFuss1 As System.Windows.Forms.CheckBox
    Friend WithEvents Zeile4aktiv As System.Windows.Forms.CheckBox
    Friend WithEvents Zeile3aktiv As System.Windows.Forms.CheckBox
    Friend WithEvents Zeile2aktiv As System.Windows.Forms.CheckBox
    Friend WithEvents StatusUmsatz As System.Windows.Forms.CheckBox
    Friend WithEvents Info As System.Windows.Forms.TabPage
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents CynoBexMaximiert As System.Windows.Forms.CheckBox
    Friend WithEvents loeschen As System.Windows.Forms.Button
    Friend WithEvents PlusImnr As System.Windows.Forms.Button
    Friend WithEvents MinusImnr As System.Windows.Forms.Button
    Friend WithEvents LabelImagenr As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Kellnermodus As System.Windows.Forms.CheckBox
    Friend WithEvents Vorgaben As System.Windows.Forms.TabPage
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Waehrung As System.Windows.Forms.Label
    Friend WithEvents WaehrungAuswahl As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckGesamtBonZus As System.Windows.Forms.CheckBox
    Friend WithEvents Info2 As System.Windows.Forms.Label
    Friend WithEvents Info1 As System.Windows.Forms.Label
    Friend WithEvents LabelText2 As System.Windows.Forms.Label
    Friend WithEvents LabelText1 As System.Windows.Forms.Label
    Friend WithEvents Info5 As System.Windows.Forms.Label
    Friend WithEvents LabelText5 As System.Windows.Forms.Label
    Friend WithEvents LabelText4 As System.Windows.Forms.Label
    Friend WithEvents LabelText3 As System.Windows.Forms.Label
    Friend WithEvents Info4 As System.Windows.Forms.Label
    Friend WithEvents Info3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TischnrErzw As System.Windows.Forms.CheckBox
    Friend WithEvents TabGrunddaten1 As System.Windows.Forms.TabPage
    Friend WithEvents TabTSE As System.Windows.Forms.TabPage
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSoftware As System.Windows.Forms.TextBox
    Friend WithEvents txtSerNr As System.Windows.Forms.TextBox
    Friend WithEvents txtModel As System.Windows.Forms.TextBox
    Friend WithEvents txtMarke As System.Windows.Forms.TextBox
    Friend WithEvents txtUSTID As System.Windows.Forms.TextBox
    Friend WithEvents txtSteuernr As System.Windows.Forms.TextBox
    Friend WithEvents txtLand As System.Windows.Forms.TextBox
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents txtPLZ As System.Windows.Forms.TextBox
    Friend WithEvents txtStrasse As System.Windows.Forms.TextBox
    Friend WithEvents txtUnternehmen As System.Windows.Forms.TextBox
    Friend WithEvents lbVersion As System.Windows.Forms.Label
    Friend WithEvents lbTaxVersion As System.Windows.Forms.Label
    Friend WithEvents txtKassenID As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TabUmSt As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents TSEInfo As System.Windows.Forms.Button
    Friend WithEvents TSEAktivate As System.Windows.Forms.Button
    Friend WithEvents TSEaktiv As System.Windows.Forms.CheckBox
    Friend WithEvents lbTSEStatus As System.Windows.Forms.Label
    Public se1 As Cynobex.TSE
    Public adminPin() As Byte
    Public adminPuk() As Byte
    Public timeAdminPin() As Byte
    Public timeAdminPuk() As Byte
    Public clientId As String
    Public client02 As String
    Public client03 As String
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TabPassw As System.Windows.Forms.TabPage
    Friend WithEvents TxPasswortWiederh As System.Windows.Forms.TextBox
    Friend WithEvents TxPasswortNeu As System.Windows.Forms.TextBox
    Friend WithEvents BtPwUebernahme As System.Windows.Forms.Button
    Friend WithEvents LbPwText2 As System.Windows.Forms.Label
    Friend WithEvents LbPwText1 As System.Windows.Forms.Label
    Friend WithEvents LbPwText As System.Windows.Forms.Label
    Friend WithEvents LbPasswAktiv As System.Windows.Forms.Label
    Friend WithEvents CbUnbarSperren As System.Windows.Forms.CheckBox
    Friend WithEvents btChangeErrMapKey As System.Windows.Forms.Button
    Friend WithEvents cbPfandSperren As System.Windows.Forms.CheckBox
    Friend WithEvents cbGutschSperren As System.Windows.Forms.CheckBox
    Friend WithEvents txtErrMapKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtErrMapKey2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents ZeileKellner As System.Windows.Forms.CheckBox
    Friend WithEvents ZeileAbholbonAktiv As System.Windows.Forms.CheckBox
    Friend WithEvents TxtBKZeile5 As System.Windows.Forms.TextBox
    Friend WithEvents LbBspText As System.Windows.Forms.Label
    Friend WithEvents LbBon As System.Windows.Forms.Label
    Friend WithEvents LbKassierTisch As System.Windows.Forms.Label
    Friend WithEvents LbBonIDTimeDate As System.Windows.Forms.Label
    Friend WithEvents ZeileBonID As System.Windows.Forms.CheckBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents cbPfandDrucken As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As Label
    Friend WithEvents CheckBox5 As CheckBox
    Friend WithEvents CheckBoxSumUp As CheckBox
    Friend WithEvents ComboBoxDr3 As ComboBox
    Friend WithEvents CheckBoxDr3 As CheckBox
    Friend WithEvents ComboBoxDr2 As ComboBox
    Friend WithEvents CheckBoxDr2 As CheckBox
    Friend WithEvents CheckBoxZVT As CheckBox
    Friend WithEvents CbDr3Eb As CheckBox
    Friend WithEvents CbDr3EbA As CheckBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents TBKopfDr3 As TextBox
    Friend WithEvents TBKopfDr2 As TextBox
    Friend WithEvents CbDr2Eb As CheckBox
    Friend WithEvents Label29 As Label
    Friend WithEvents CbDr2EbA As CheckBox
    Friend WithEvents CbDr1Eb As CheckBox
    Friend WithEvents CbDr1EbA As CheckBox
    Friend WithEvents BtAnfBestBuchen As Button
    Friend WithEvents TxtAnfangsBest As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents LaTxtSer As Label
    Friend WithEvents BtSuSEinrichten As Button
    Friend WithEvents BtZVTEinrichten As Button
    Friend WithEvents Label33 As Label
    Public dtdgv As System.Data.DataTable
    Public adapter As System.Data.OleDb.OleDbDataAdapter
    Private Index As Integer
    Private Imagenr As Integer
    Private Startmerker As Boolean
    Public Testz As Testzeit
End Class
