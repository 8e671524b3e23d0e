Partial Class Kasse
    Inherits System.Windows.Forms.Form

    Friend WithEvents Eingabe7 As Button
    Friend WithEvents EingabeP As Button
    Friend WithEvents Eingabe6 As Button
    Friend WithEvents Eingabe5 As Button
    Friend WithEvents Eingabe4 As Button
    Friend WithEvents EingabeC As Button
    Friend WithEvents Eingabe3 As Button
    Friend WithEvents Eingabe2 As Button
    Friend WithEvents Eingabe1 As Button
    Friend WithEvents GridSumme As Label
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents Rahmen As Label
    Friend WithEvents GegebenButton As Button
    Friend WithEvents EnterButton As Button
    Friend WithEvents btEinstellungen As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TSpeichern As Button
    Friend WithEvents TLaden As Button
    Friend WithEvents SerialPort1 As IO.Ports.SerialPort
    Friend WithEvents Button138 As Button
    Friend WithEvents Button137 As Button
    Friend WithEvents Button136 As Button
    Friend WithEvents Button135 As Button
    Friend WithEvents Button134 As Button
    Friend WithEvents Button133 As Button
    Friend WithEvents GegebenButton2 As Button
    Friend WithEvents Istgleich2 As Button
    Friend WithEvents Storno2 As Button
    Friend WithEvents Button132 As Button
    Friend WithEvents Button131 As Button
    Friend WithEvents Button130 As Button
    Friend WithEvents Button129 As Button
    Friend WithEvents Button128 As Button
    Friend WithEvents Button127 As Button
    Friend WithEvents Button126 As Button
    Friend WithEvents Button125 As Button
    Friend WithEvents Button124 As Button
    Friend WithEvents Button123 As Button
    Friend WithEvents Button122 As Button
    Friend WithEvents Button121 As Button
    Friend WithEvents Button120 As Button
    Friend WithEvents Button119 As Button
    Friend WithEvents Button118 As Button
    Friend WithEvents Button117 As Button
    Friend WithEvents Button116 As Button
    Friend WithEvents Button115 As Button
    Friend WithEvents Button114 As Button
    Friend WithEvents Button113 As Button
    Friend WithEvents Button112 As Button
    Friend WithEvents Button111 As Button
    Friend WithEvents Button110 As Button
    Friend WithEvents Button109 As Button
    Friend WithEvents Button108 As Button
    Friend WithEvents Button107 As Button





    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Panel1 = New Panel()
        Version = New Label()
        Button43 = New Button()
        Button45 = New Button()
        Button44 = New Button()
        TabControl1 = New TabControl()
        TabPage1 = New TabPage()
        Button1 = New Button()
        Button2 = New Button()
        Button3 = New Button()
        Button4 = New Button()
        Button5 = New Button()
        Button6 = New Button()
        Button7 = New Button()
        Button8 = New Button()
        Button9 = New Button()
        Button10 = New Button()
        Button11 = New Button()
        Button12 = New Button()
        Button13 = New Button()
        Button14 = New Button()
        Button15 = New Button()
        Button16 = New Button()
        Button17 = New Button()
        Button18 = New Button()
        Button19 = New Button()
        Button20 = New Button()
        Button21 = New Button()
        Button22 = New Button()
        Button23 = New Button()
        Button24 = New Button()
        Button25 = New Button()
        Button26 = New Button()
        Button27 = New Button()
        Button28 = New Button()
        Button29 = New Button()
        Button30 = New Button()
        Button31 = New Button()
        Button32 = New Button()
        Button33 = New Button()
        Button34 = New Button()
        Button35 = New Button()
        Button36 = New Button()
        Button37 = New Button()
        Button38 = New Button()
        btBeleg = New Button()
        Istgleich = New Button()
        Storno = New Button()
        GegebenButton = New Button()
        PfandPlus = New Button()
        BtStorno = New Button()
        BtRueckpfand = New Button()
        BtGutschein = New Button()
        btUnbar = New Button()
        TabPage2 = New TabPage()
        Button101 = New Button()
        Button102 = New Button()
        Button103 = New Button()
        Button104 = New Button()
        Button105 = New Button()
        Button106 = New Button()
        Button107 = New Button()
        Button108 = New Button()
        Button109 = New Button()
        Button110 = New Button()
        Button111 = New Button()
        Button112 = New Button()
        Button113 = New Button()
        Button114 = New Button()
        Button115 = New Button()
        Button116 = New Button()
        Button117 = New Button()
        Button118 = New Button()
        Button119 = New Button()
        Button120 = New Button()
        Button121 = New Button()
        Button122 = New Button()
        Button123 = New Button()
        Button124 = New Button()
        Button125 = New Button()
        Button126 = New Button()
        Button127 = New Button()
        Button128 = New Button()
        Button129 = New Button()
        Button130 = New Button()
        Button131 = New Button()
        Button132 = New Button()
        Button133 = New Button()
        Button134 = New Button()
        Button135 = New Button()
        Button136 = New Button()
        Button137 = New Button()
        Button138 = New Button()
        btBeleg1 = New Button()
        Istgleich2 = New Button()
        Storno2 = New Button()
        GegebenButton2 = New Button()
        PfandPlus2 = New Button()
        btStorno2 = New Button()
        BtRueckpfand2 = New Button()
        btGutschein2 = New Button()
        btUnbar1 = New Button()
        TabPage3 = New TabPage()
        DataGridView2 = New DataGridView()
        DataGridView3 = New DataGridView()
        TischnrLabel = New Label()
        TSumme = New Label()
        TNrBeleg = New Button()
        TNrBezahlt = New Button()
        Button40 = New Button()
        Button41 = New Button()
        Panel2 = New Panel()
        Label6 = New Label()
        Label2 = New Label()
        Label5 = New Label()
        Label1 = New Label()
        Label7 = New Label()
        Label3 = New Label()
        Label8 = New Label()
        Label4 = New Label()
        DataGridView1 = New DataGridView()
        GridSumme = New Label()
        GridMwSt = New Label()
        Rahmen = New Label()
        GroupBox2 = New GroupBox()
        TLaden = New Button()
        TSpeichern = New Button()
        Z_Gesamtbericht = New Button()
        Z_BedBericht = New Button()
        btEinstellungen = New Button()
        btTestbetrieb = New Button()
        Button42 = New Button()
        Button46 = New Button()
        GroupBox1 = New GroupBox()
        Eingabe7 = New Button()
        Eingabe8 = New Button()
        Eingabe9 = New Button()
        EingabeTnr = New Button()
        Eingabe4 = New Button()
        Eingabe5 = New Button()
        Eingabe6 = New Button()
        EingabeP = New Button()
        Eingabe1 = New Button()
        Eingabe2 = New Button()
        Eingabe3 = New Button()
        EnterButton = New Button()
        EingabeC = New Button()
        Eingabe0 = New Button()
        Eingabe50 = New Button()
        Eingabe20 = New Button()
        Eingabe10 = New Button()
        TextBox1 = New TextBox()
        StatusStrip1 = New StatusStrip()
        ToolStripStatusLabel1 = New ToolStripStatusLabel()
        ToolStripStatusLabel2 = New ToolStripStatusLabel()
        ToolStripStatusLabel3 = New ToolStripStatusLabel()
        ToolStripStatusLabel4 = New ToolStripStatusLabel()
        ToolStripStatusLabel5 = New ToolStripStatusLabel()
        Timer1 = New Timer(components)
        SerialPort1 = New IO.Ports.SerialPort(components)
        SerialPort2 = New IO.Ports.SerialPort(components)
        SerialPort3 = New IO.Ports.SerialPort(components)
        Panel1.SuspendLayout()
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        TabPage2.SuspendLayout()
        TabPage3.SuspendLayout()
        CType(DataGridView2, ComponentModel.ISupportInitialize).BeginInit()
        CType(DataGridView3, ComponentModel.ISupportInitialize).BeginInit()
        Panel2.SuspendLayout()
        CType(DataGridView1, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox2.SuspendLayout()
        GroupBox1.SuspendLayout()
        StatusStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.DarkSlateGray
        Panel1.Controls.Add(Button44)
        Panel1.Controls.Add(Button45)
        Panel1.Controls.Add(Button43)
        Panel1.Controls.Add(Version)
        Panel1.Dock = DockStyle.Top
        Panel1.Location = New Point(0, 0)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(1024, 30)
        ' 
        ' Version
        ' 
        Version.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Version.Font = New Font("Arial", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Version.ForeColor = Color.White
        Version.Location = New Point(0, 0)
        Version.Name = "Version"
        Version.Size = New Size(900, 30)
        Version.Text = "Version"
        Version.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Button43
        ' 
        Button43.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button43.BackColor = Color.LightGray
        Button43.Font = New Font("Arial", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button43.Location = New Point(904, 0)
        Button43.Name = "Button43"
        Button43.Size = New Size(40, 30)
        Button43.Text = "_"
        ' 
        ' Button45
        ' 
        Button45.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button45.BackColor = Color.LightGray
        Button45.Font = New Font("Arial", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button45.Location = New Point(944, 0)
        Button45.Name = "Button45"
        Button45.Size = New Size(40, 30)
        Button45.Text = ">>"
        ' 
        ' Button44
        ' 
        Button44.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button44.BackColor = Color.LightGray
        Button44.Font = New Font("Arial", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button44.Location = New Point(984, 0)
        Button44.Name = "Button44"
        Button44.Size = New Size(40, 30)
        Button44.Text = "X"
        ' 
        ' TabPage1
        ' 
        TabPage1.BackColor = Color.LightSteelBlue
        TabPage1.Controls.Add(Button1)
        TabPage1.Controls.Add(Button2)
        TabPage1.Controls.Add(Button3)
        TabPage1.Controls.Add(Button4)
        TabPage1.Controls.Add(Button5)
        TabPage1.Controls.Add(Button6)
        TabPage1.Controls.Add(Button7)
        TabPage1.Controls.Add(Button8)
        TabPage1.Controls.Add(Button9)
        TabPage1.Controls.Add(Button10)
        TabPage1.Controls.Add(Button11)
        TabPage1.Controls.Add(Button12)
        TabPage1.Controls.Add(Button13)
        TabPage1.Controls.Add(Button14)
        TabPage1.Controls.Add(Button15)
        TabPage1.Controls.Add(Button16)
        TabPage1.Controls.Add(Button17)
        TabPage1.Controls.Add(Button18)
        TabPage1.Controls.Add(Button19)
        TabPage1.Controls.Add(Button20)
        TabPage1.Controls.Add(Button21)
        TabPage1.Controls.Add(Button22)
        TabPage1.Controls.Add(Button23)
        TabPage1.Controls.Add(Button24)
        TabPage1.Controls.Add(Button25)
        TabPage1.Controls.Add(Button26)
        TabPage1.Controls.Add(Button27)
        TabPage1.Controls.Add(Button28)
        TabPage1.Controls.Add(Button29)
        TabPage1.Controls.Add(Button30)
        TabPage1.Controls.Add(Button31)
        TabPage1.Controls.Add(Button32)
        TabPage1.Controls.Add(Button33)
        TabPage1.Controls.Add(Button34)
        TabPage1.Controls.Add(Button35)
        TabPage1.Controls.Add(Button36)
        TabPage1.Controls.Add(Button37)
        TabPage1.Controls.Add(Button38)
        TabPage1.Controls.Add(btBeleg)
        TabPage1.Controls.Add(Istgleich)
        TabPage1.Controls.Add(Storno)
        TabPage1.Controls.Add(GegebenButton)
        TabPage1.Controls.Add(PfandPlus)
        TabPage1.Controls.Add(BtStorno)
        TabPage1.Controls.Add(BtRueckpfand)
        TabPage1.Controls.Add(BtGutschein)
        TabPage1.Controls.Add(btUnbar)
        TabPage1.Font = New Font("Arial", 10F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TabPage1.Location = New Point(4, 22)
        TabPage1.Name = "TabPage1"
        TabPage1.Size = New Size(497, 688)
        TabPage1.Text = "Tasten 1"
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(0, 0)
        Button1.Name = "Button1"
        Button1.Size = New Size(100, 76)
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(0, 75)
        Button2.Name = "Button2"
        Button2.Size = New Size(100, 76)
        ' 
        ' Button3
        ' 
        Button3.Location = New Point(0, 150)
        Button3.Name = "Button3"
        Button3.Size = New Size(100, 76)
        ' 
        ' Button4
        ' 
        Button4.Location = New Point(0, 225)
        Button4.Name = "Button4"
        Button4.Size = New Size(100, 76)
        ' 
        ' Button5
        ' 
        Button5.Location = New Point(0, 300)
        Button5.Name = "Button5"
        Button5.Size = New Size(100, 76)
        ' 
        ' Button6
        ' 
        Button6.Location = New Point(0, 375)
        Button6.Name = "Button6"
        Button6.Size = New Size(100, 76)
        ' 
        ' Button7
        ' 
        Button7.Location = New Point(0, 450)
        Button7.Name = "Button7"
        Button7.Size = New Size(100, 76)
        ' 
        ' Button8
        ' 
        Button8.Location = New Point(0, 525)
        Button8.Name = "Button8"
        Button8.Size = New Size(100, 76)
        ' 
        ' Button9
        ' 
        Button9.Location = New Point(99, 0)
        Button9.Name = "Button9"
        Button9.Size = New Size(100, 76)
        ' 
        ' Button10
        ' 
        Button10.Location = New Point(99, 75)
        Button10.Name = "Button10"
        Button10.Size = New Size(100, 76)
        ' 
        ' Button11
        ' 
        Button11.Location = New Point(99, 150)
        Button11.Name = "Button11"
        Button11.Size = New Size(100, 76)
        ' 
        ' Button12
        ' 
        Button12.Location = New Point(99, 225)
        Button12.Name = "Button12"
        Button12.Size = New Size(100, 76)
        ' 
        ' Button13
        ' 
        Button13.Location = New Point(99, 300)
        Button13.Name = "Button13"
        Button13.Size = New Size(100, 76)
        ' 
        ' Button14
        ' 
        Button14.Location = New Point(99, 375)
        Button14.Name = "Button14"
        Button14.Size = New Size(100, 76)
        ' 
        ' Button15
        ' 
        Button15.Location = New Point(99, 450)
        Button15.Name = "Button15"
        Button15.Size = New Size(100, 76)
        ' 
        ' Button16
        ' 
        Button16.Location = New Point(99, 525)
        Button16.Name = "Button16"
        Button16.Size = New Size(100, 76)
        ' 
        ' Button17
        ' 
        Button17.Location = New Point(198, 0)
        Button17.Name = "Button17"
        Button17.Size = New Size(100, 76)
        ' 
        ' Button18
        ' 
        Button18.Location = New Point(198, 75)
        Button18.Name = "Button18"
        Button18.Size = New Size(100, 76)
        ' 
        ' Button19
        ' 
        Button19.Location = New Point(198, 150)
        Button19.Name = "Button19"
        Button19.Size = New Size(100, 76)
        ' 
        ' Button20
        ' 
        Button20.Location = New Point(198, 225)
        Button20.Name = "Button20"
        Button20.Size = New Size(100, 76)
        ' 
        ' Button21
        ' 
        Button21.Location = New Point(198, 300)
        Button21.Name = "Button21"
        Button21.Size = New Size(100, 76)
        ' 
        ' Button22
        ' 
        Button22.Location = New Point(198, 375)
        Button22.Name = "Button22"
        Button22.Size = New Size(100, 76)
        ' 
        ' Button23
        ' 
        Button23.Location = New Point(198, 450)
        Button23.Name = "Button23"
        Button23.Size = New Size(100, 76)
        ' 
        ' Button24
        ' 
        Button24.Location = New Point(198, 525)
        Button24.Name = "Button24"
        Button24.Size = New Size(100, 76)
        ' 
        ' Button25
        ' 
        Button25.Location = New Point(297, 0)
        Button25.Name = "Button25"
        Button25.Size = New Size(100, 76)
        ' 
        ' Button26
        ' 
        Button26.Location = New Point(297, 75)
        Button26.Name = "Button26"
        Button26.Size = New Size(100, 76)
        ' 
        ' Button27
        ' 
        Button27.Location = New Point(297, 150)
        Button27.Name = "Button27"
        Button27.Size = New Size(100, 76)
        ' 
        ' Button28
        ' 
        Button28.Location = New Point(297, 225)
        Button28.Name = "Button28"
        Button28.Size = New Size(100, 76)
        ' 
        ' Button29
        ' 
        Button29.Location = New Point(297, 300)
        Button29.Name = "Button29"
        Button29.Size = New Size(100, 76)
        ' 
        ' Button30
        ' 
        Button30.Location = New Point(297, 375)
        Button30.Name = "Button30"
        Button30.Size = New Size(100, 76)
        ' 
        ' Button31
        ' 
        Button31.Location = New Point(297, 450)
        Button31.Name = "Button31"
        Button31.Size = New Size(100, 76)
        ' 
        ' Button32
        ' 
        Button32.Location = New Point(297, 525)
        Button32.Name = "Button32"
        Button32.Size = New Size(100, 76)
        ' 
        ' Button33
        ' 
        Button33.Location = New Point(396, 0)
        Button33.Name = "Button33"
        Button33.Size = New Size(100, 76)
        ' 
        ' Button34
        ' 
        Button34.Location = New Point(396, 75)
        Button34.Name = "Button34"
        Button34.Size = New Size(100, 76)
        ' 
        ' Button35
        ' 
        Button35.Location = New Point(396, 150)
        Button35.Name = "Button35"
        Button35.Size = New Size(100, 76)
        ' 
        ' Button36
        ' 
        Button36.Location = New Point(396, 225)
        Button36.Name = "Button36"
        Button36.Size = New Size(100, 76)
        ' 
        ' Button37
        ' 
        Button37.Location = New Point(396, 300)
        Button37.Name = "Button37"
        Button37.Size = New Size(100, 76)
        ' 
        ' Button38
        ' 
        Button38.Location = New Point(396, 375)
        Button38.Name = "Button38"
        Button38.Size = New Size(100, 76)
        ' 
        ' btBeleg
        ' 
        btBeleg.BackColor = Color.Khaki
        btBeleg.Enabled = False
        btBeleg.Location = New Point(396, 450)
        btBeleg.Name = "btBeleg"
        btBeleg.Size = New Size(100, 76)
        btBeleg.Text = "Beleg"
        btBeleg.Visible = False
        ' 
        ' Istgleich
        ' 
        Istgleich.BackColor = Color.LightGray
        Istgleich.Enabled = False
        Istgleich.Font = New Font("Arial", 24F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Istgleich.Location = New Point(396, 450)
        Istgleich.Name = "Istgleich"
        Istgleich.Size = New Size(100, 76)
        Istgleich.Text = "="
        ' 
        ' Storno
        ' 
        Storno.BackColor = Color.LightGray
        Storno.Enabled = False
        Storno.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Storno.Location = New Point(396, 525)
        Storno.Name = "Storno"
        Storno.Size = New Size(51, 76)
        Storno.Text = "Storno"
        ' 
        ' GegebenButton
        ' 
        GegebenButton.BackColor = Color.LightGray
        GegebenButton.Enabled = False
        GegebenButton.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GegebenButton.Location = New Point(446, 525)
        GegebenButton.Name = "GegebenButton"
        GegebenButton.Size = New Size(51, 76)
        GegebenButton.Text = "Gegeben"
        ' 
        ' PfandPlus
        ' 
        PfandPlus.BackColor = Color.LightGray
        PfandPlus.Location = New Point(0, 600)
        PfandPlus.Name = "PfandPlus"
        PfandPlus.Size = New Size(100, 76)
        PfandPlus.Text = "Pfand+"
        ' 
        ' BtStorno
        ' 
        BtStorno.BackColor = Color.LightGray
        BtStorno.Location = New Point(99, 600)
        BtStorno.Name = "BtStorno"
        BtStorno.Size = New Size(100, 76)
        BtStorno.Text = "Storno Modus"
        ' 
        ' BtRueckpfand
        ' 
        BtRueckpfand.BackColor = Color.LightGray
        BtRueckpfand.Location = New Point(198, 600)
        BtRueckpfand.Name = "BtRueckpfand"
        BtRueckpfand.Size = New Size(100, 76)
        BtRueckpfand.Text = "Rückpfand"
        ' 
        ' BtGutschein
        ' 
        BtGutschein.BackColor = Color.LightGray
        BtGutschein.Location = New Point(297, 600)
        BtGutschein.Name = "BtGutschein"
        BtGutschein.Size = New Size(100, 76)
        BtGutschein.Text = "Gutschein"
        ' 
        ' btUnbar
        ' 
        btUnbar.BackColor = Color.LightGray
        btUnbar.Enabled = False
        btUnbar.Location = New Point(396, 600)
        btUnbar.Name = "btUnbar"
        btUnbar.Size = New Size(100, 76)
        btUnbar.Text = "Unbar"
        ' 
        ' TabPage2
        ' 
        TabPage2.BackColor = Color.PaleGreen
        TabPage2.Controls.Add(Button101)
        TabPage2.Controls.Add(Button102)
        TabPage2.Controls.Add(Button103)
        TabPage2.Controls.Add(Button104)
        TabPage2.Controls.Add(Button105)
        TabPage2.Controls.Add(Button106)
        TabPage2.Controls.Add(Button107)
        TabPage2.Controls.Add(Button108)
        TabPage2.Controls.Add(Button109)
        TabPage2.Controls.Add(Button110)
        TabPage2.Controls.Add(Button111)
        TabPage2.Controls.Add(Button112)
        TabPage2.Controls.Add(Button113)
        TabPage2.Controls.Add(Button114)
        TabPage2.Controls.Add(Button115)
        TabPage2.Controls.Add(Button116)
        TabPage2.Controls.Add(Button117)
        TabPage2.Controls.Add(Button118)
        TabPage2.Controls.Add(Button119)
        TabPage2.Controls.Add(Button120)
        TabPage2.Controls.Add(Button121)
        TabPage2.Controls.Add(Button122)
        TabPage2.Controls.Add(Button123)
        TabPage2.Controls.Add(Button124)
        TabPage2.Controls.Add(Button125)
        TabPage2.Controls.Add(Button126)
        TabPage2.Controls.Add(Button127)
        TabPage2.Controls.Add(Button128)
        TabPage2.Controls.Add(Button129)
        TabPage2.Controls.Add(Button130)
        TabPage2.Controls.Add(Button131)
        TabPage2.Controls.Add(Button132)
        TabPage2.Controls.Add(Button133)
        TabPage2.Controls.Add(Button134)
        TabPage2.Controls.Add(Button135)
        TabPage2.Controls.Add(Button136)
        TabPage2.Controls.Add(Button137)
        TabPage2.Controls.Add(Button138)
        TabPage2.Controls.Add(btBeleg1)
        TabPage2.Controls.Add(Istgleich2)
        TabPage2.Controls.Add(Storno2)
        TabPage2.Controls.Add(GegebenButton2)
        TabPage2.Controls.Add(PfandPlus2)
        TabPage2.Controls.Add(btStorno2)
        TabPage2.Controls.Add(BtRueckpfand2)
        TabPage2.Controls.Add(btGutschein2)
        TabPage2.Controls.Add(btUnbar1)
        TabPage2.Font = New Font("Arial", 10F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TabPage2.Location = New Point(4, 22)
        TabPage2.Name = "TabPage2"
        TabPage2.Size = New Size(497, 688)
        TabPage2.Text = "Tasten 2"
        ' 
        ' Button101
        ' 
        Button101.Location = New Point(0, 0)
        Button101.Name = "Button101"
        Button101.Size = New Size(100, 76)
        ' 
        ' Button102
        ' 
        Button102.Location = New Point(0, 76)
        Button102.Name = "Button102"
        Button102.Size = New Size(100, 76)
        ' 
        ' Button103
        ' 
        Button103.Location = New Point(0, 151)
        Button103.Name = "Button103"
        Button103.Size = New Size(100, 76)
        ' 
        ' Button104
        ' 
        Button104.Location = New Point(0, 226)
        Button104.Name = "Button104"
        Button104.Size = New Size(100, 76)
        ' 
        ' Button105
        ' 
        Button105.Location = New Point(0, 301)
        Button105.Name = "Button105"
        Button105.Size = New Size(100, 76)
        ' 
        ' Button106
        ' 
        Button106.Location = New Point(0, 376)
        Button106.Name = "Button106"
        Button106.Size = New Size(100, 76)
        ' 
        ' Button107
        ' 
        Button107.Location = New Point(0, 451)
        Button107.Name = "Button107"
        Button107.Size = New Size(100, 76)
        ' 
        ' Button108
        ' 
        Button108.Location = New Point(0, 526)
        Button108.Name = "Button108"
        Button108.Size = New Size(100, 76)
        ' 
        ' Button109
        ' 
        Button109.Location = New Point(99, 0)
        Button109.Name = "Button109"
        Button109.Size = New Size(100, 76)
        ' 
        ' Button110
        ' 
        Button110.Location = New Point(99, 76)
        Button110.Name = "Button110"
        Button110.Size = New Size(100, 76)
        ' 
        ' Button111
        ' 
        Button111.Location = New Point(99, 151)
        Button111.Name = "Button111"
        Button111.Size = New Size(100, 76)
        ' 
        ' Button112
        ' 
        Button112.Location = New Point(99, 226)
        Button112.Name = "Button112"
        Button112.Size = New Size(100, 76)
        ' 
        ' Button113
        ' 
        Button113.Location = New Point(99, 301)
        Button113.Name = "Button113"
        Button113.Size = New Size(100, 76)
        ' 
        ' Button114
        ' 
        Button114.Location = New Point(99, 376)
        Button114.Name = "Button114"
        Button114.Size = New Size(100, 76)
        ' 
        ' Button115
        ' 
        Button115.Location = New Point(99, 451)
        Button115.Name = "Button115"
        Button115.Size = New Size(100, 76)
        ' 
        ' Button116
        ' 
        Button116.Location = New Point(99, 526)
        Button116.Name = "Button116"
        Button116.Size = New Size(100, 76)
        ' 
        ' Button117
        ' 
        Button117.Location = New Point(198, 0)
        Button117.Name = "Button117"
        Button117.Size = New Size(100, 76)
        ' 
        ' Button118
        ' 
        Button118.Location = New Point(198, 76)
        Button118.Name = "Button118"
        Button118.Size = New Size(100, 76)
        ' 
        ' Button119
        ' 
        Button119.Location = New Point(198, 151)
        Button119.Name = "Button119"
        Button119.Size = New Size(100, 76)
        ' 
        ' Button120
        ' 
        Button120.Location = New Point(198, 226)
        Button120.Name = "Button120"
        Button120.Size = New Size(100, 76)
        ' 
        ' Button121
        ' 
        Button121.Location = New Point(198, 301)
        Button121.Name = "Button121"
        Button121.Size = New Size(100, 76)
        ' 
        ' Button122
        ' 
        Button122.Location = New Point(198, 376)
        Button122.Name = "Button122"
        Button122.Size = New Size(100, 76)
        ' 
        ' Button123
        ' 
        Button123.Location = New Point(198, 451)
        Button123.Name = "Button123"
        Button123.Size = New Size(100, 76)
        ' 
        ' Button124
        ' 
        Button124.Location = New Point(198, 526)
        Button124.Name = "Button124"
        Button124.Size = New Size(100, 76)
        ' 
        ' Button125
        ' 
        Button125.Location = New Point(297, 0)
        Button125.Name = "Button125"
        Button125.Size = New Size(100, 76)
        ' 
        ' Button126
        ' 
        Button126.Location = New Point(297, 76)
        Button126.Name = "Button126"
        Button126.Size = New Size(100, 76)
        ' 
        ' Button127
        ' 
        Button127.Location = New Point(297, 151)
        Button127.Name = "Button127"
        Button127.Size = New Size(100, 76)
        ' 
        ' Button128
        ' 
        Button128.Location = New Point(297, 226)
        Button128.Name = "Button128"
        Button128.Size = New Size(100, 76)
        ' 
        ' Button129
        ' 
        Button129.Location = New Point(297, 301)
        Button129.Name = "Button129"
        Button129.Size = New Size(100, 76)
        ' 
        ' Button130
        ' 
        Button130.Location = New Point(297, 376)
        Button130.Name = "Button130"
        Button130.Size = New Size(100, 76)
        ' 
        ' Button131
        ' 
        Button131.Location = New Point(297, 451)
        Button131.Name = "Button131"
        Button131.Size = New Size(100, 76)
        ' 
        ' Button132
        ' 
        Button132.Location = New Point(297, 526)
        Button132.Name = "Button132"
        Button132.Size = New Size(100, 76)
        ' 
        ' Button133
        ' 
        Button133.Location = New Point(396, 0)
        Button133.Name = "Button133"
        Button133.Size = New Size(100, 76)
        ' 
        ' Button134
        ' 
        Button134.Location = New Point(396, 76)
        Button134.Name = "Button134"
        Button134.Size = New Size(100, 76)
        ' 
        ' Button135
        ' 
        Button135.Location = New Point(396, 151)
        Button135.Name = "Button135"
        Button135.Size = New Size(100, 76)
        ' 
        ' Button136
        ' 
        Button136.Location = New Point(396, 226)
        Button136.Name = "Button136"
        Button136.Size = New Size(100, 76)
        ' 
        ' Button137
        ' 
        Button137.Location = New Point(396, 301)
        Button137.Name = "Button137"
        Button137.Size = New Size(100, 76)
        ' 
        ' Button138
        ' 
        Button138.Location = New Point(396, 376)
        Button138.Name = "Button138"
        Button138.Size = New Size(100, 76)
        ' 
        ' btBeleg1
        ' 
        btBeleg1.BackColor = Color.Khaki
        btBeleg1.Enabled = False
        btBeleg1.Location = New Point(396, 451)
        btBeleg1.Name = "btBeleg1"
        btBeleg1.Size = New Size(100, 76)
        btBeleg1.Text = "Beleg"
        btBeleg1.Visible = False
        ' 
        ' Istgleich2
        ' 
        Istgleich2.BackColor = Color.LightGray
        Istgleich2.Enabled = False
        Istgleich2.Font = New Font("Arial", 24F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Istgleich2.Location = New Point(396, 451)
        Istgleich2.Name = "Istgleich2"
        Istgleich2.Size = New Size(100, 76)
        Istgleich2.Text = "="
        ' 
        ' Storno2
        ' 
        Storno2.BackColor = Color.LightGray
        Storno2.Enabled = False
        Storno2.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Storno2.Location = New Point(396, 526)
        Storno2.Name = "Storno2"
        Storno2.Size = New Size(51, 76)
        Storno2.Text = "Storno"
        ' 
        ' GegebenButton2
        ' 
        GegebenButton2.BackColor = Color.LightGray
        GegebenButton2.Enabled = False
        GegebenButton2.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GegebenButton2.Location = New Point(446, 526)
        GegebenButton2.Name = "GegebenButton2"
        GegebenButton2.Size = New Size(51, 76)
        GegebenButton2.Text = "Gegeben"
        ' 
        ' PfandPlus2
        ' 
        PfandPlus2.BackColor = Color.LightGray
        PfandPlus2.Location = New Point(0, 601)
        PfandPlus2.Name = "PfandPlus2"
        PfandPlus2.Size = New Size(100, 76)
        PfandPlus2.Text = "Pfand+"
        ' 
        ' btStorno2
        ' 
        btStorno2.BackColor = Color.LightGray
        btStorno2.Location = New Point(99, 601)
        btStorno2.Name = "btStorno2"
        btStorno2.Size = New Size(100, 76)
        btStorno2.Text = "Storno Modus"
        ' 
        ' BtRueckpfand2
        ' 
        BtRueckpfand2.BackColor = Color.LightGray
        BtRueckpfand2.Location = New Point(198, 601)
        BtRueckpfand2.Name = "BtRueckpfand2"
        BtRueckpfand2.Size = New Size(100, 76)
        BtRueckpfand2.Text = "Rückpfand"
        ' 
        ' btGutschein2
        ' 
        btGutschein2.BackColor = Color.LightGray
        btGutschein2.Location = New Point(297, 601)
        btGutschein2.Name = "btGutschein2"
        btGutschein2.Size = New Size(100, 76)
        btGutschein2.Text = "Gutschein"
        ' 
        ' btUnbar1
        ' 
        btUnbar1.BackColor = Color.LightGray
        btUnbar1.Enabled = False
        btUnbar1.Location = New Point(396, 601)
        btUnbar1.Name = "btUnbar1"
        btUnbar1.Size = New Size(100, 76)
        btUnbar1.Text = "Unbar"
        ' 
        ' TabPage3
        ' 
        TabPage3.BackColor = Color.Wheat
        TabPage3.Controls.Add(DataGridView2)
        TabPage3.Controls.Add(DataGridView3)
        TabPage3.Controls.Add(TischnrLabel)
        TabPage3.Controls.Add(TSumme)
        TabPage3.Controls.Add(TNrBeleg)
        TabPage3.Controls.Add(TNrBezahlt)
        TabPage3.Controls.Add(Button40)
        TabPage3.Controls.Add(Button41)
        TabPage3.Location = New Point(4, 22)
        TabPage3.Name = "TabPage3"
        TabPage3.Size = New Size(497, 688)
        TabPage3.Text = "Tische"
        ' 
        ' DataGridView2
        ' 
        DataGridView2.AllowUserToAddRows = False
        DataGridView2.AllowUserToDeleteRows = False
        DataGridView2.BackgroundColor = Color.White
        DataGridView2.Location = New Point(6, 6)
        DataGridView2.MultiSelect = False
        DataGridView2.Name = "DataGridView2"
        DataGridView2.ReadOnly = True
        DataGridView2.RowHeadersVisible = False
        DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView2.Size = New Size(160, 560)
        ' 
        ' DataGridView3
        ' 
        DataGridView3.AllowUserToAddRows = False
        DataGridView3.AllowUserToDeleteRows = False
        DataGridView3.BackgroundColor = Color.White
        DataGridView3.Location = New Point(172, 6)
        DataGridView3.MultiSelect = False
        DataGridView3.Name = "DataGridView3"
        DataGridView3.ReadOnly = True
        DataGridView3.RowHeadersVisible = False
        DataGridView3.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView3.Size = New Size(319, 560)
        ' 
        ' TischnrLabel
        ' 
        TischnrLabel.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TischnrLabel.Location = New Point(6, 572)
        TischnrLabel.Name = "TischnrLabel"
        TischnrLabel.Size = New Size(160, 30)
        TischnrLabel.Text = "Tisch:"
        TischnrLabel.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TSumme
        ' 
        TSumme.Font = New Font("Arial", 14F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TSumme.Location = New Point(172, 572)
        TSumme.Name = "TSumme"
        TSumme.Size = New Size(319, 30)
        TSumme.Text = "0,00"
        TSumme.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' TNrBeleg
        ' 
        TNrBeleg.Font = New Font("Arial", 11F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TNrBeleg.Location = New Point(6, 608)
        TNrBeleg.Name = "TNrBeleg"
        TNrBeleg.Size = New Size(122, 70)
        TNrBeleg.Text = "Beleg"
        ' 
        ' TNrBezahlt
        ' 
        TNrBezahlt.Font = New Font("Arial", 11F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TNrBezahlt.Location = New Point(127, 608)
        TNrBezahlt.Name = "TNrBezahlt"
        TNrBezahlt.Size = New Size(122, 70)
        TNrBezahlt.Text = "Bezahlt"
        ' 
        ' Button40
        ' 
        Button40.Font = New Font("Arial", 11F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button40.Location = New Point(248, 608)
        Button40.Name = "Button40"
        Button40.Size = New Size(122, 70)
        Button40.Text = "Aktualisieren"
        ' 
        ' Button41
        ' 
        Button41.Font = New Font("Arial", 11F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button41.Location = New Point(369, 608)
        Button41.Name = "Button41"
        Button41.Size = New Size(122, 70)
        Button41.Text = "Zurück"
        ' 
        ' TabControl1
        ' 
        TabControl1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Controls.Add(TabPage3)
        TabControl1.Font = New Font("Arial", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TabControl1.Location = New Point(2, 32)
        TabControl1.Name = "TabControl1"
        TabControl1.Size = New Size(505, 714)
        ' 
        ' Panel2
        ' 
        Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Panel2.BackColor = Color.Black
        Panel2.BorderStyle = BorderStyle.Fixed3D
        Panel2.Controls.Add(Label6)
        Panel2.Controls.Add(Label2)
        Panel2.Controls.Add(Label5)
        Panel2.Controls.Add(Label1)
        Panel2.Controls.Add(Label7)
        Panel2.Controls.Add(Label3)
        Panel2.Controls.Add(Label8)
        Panel2.Controls.Add(Label4)
        Panel2.Location = New Point(510, 32)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(510, 110)
        ' 
        ' Label6
        ' 
        Label6.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.Gray
        Label6.Location = New Point(4, 2)
        Label6.Name = "Label6"
        Label6.Size = New Size(300, 14)
        Label6.Text = "Artikel / Meldung"
        ' 
        ' Label2
        ' 
        Label2.Font = New Font("Arial", 16F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(4, 16)
        Label2.Name = "Label2"
        Label2.Size = New Size(498, 34)
        Label2.Text = ""
        ' 
        ' Label5
        ' 
        Label5.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label5.ForeColor = Color.Gray
        Label5.Location = New Point(4, 52)
        Label5.Name = "Label5"
        Label5.Size = New Size(200, 14)
        Label5.Text = "Anzahl / Bedienung"
        ' 
        ' Label1
        ' 
        Label1.Font = New Font("Arial", 18F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.Yellow
        Label1.Location = New Point(4, 66)
        Label1.Name = "Label1"
        Label1.Size = New Size(200, 36)
        Label1.Text = ""
        ' 
        ' Label7
        ' 
        Label7.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.Gray
        Label7.Location = New Point(210, 52)
        Label7.Name = "Label7"
        Label7.Size = New Size(210, 14)
        Label7.Text = "Betrag"
        Label7.TextAlign = ContentAlignment.TopRight
        ' 
        ' Label3
        ' 
        Label3.Font = New Font("Arial", 22F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.ForeColor = Color.Lime
        Label3.Location = New Point(210, 66)
        Label3.Name = "Label3"
        Label3.Size = New Size(210, 36)
        Label3.Text = ""
        Label3.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label8
        ' 
        Label8.Font = New Font("Arial", 7F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label8.ForeColor = Color.Gray
        Label8.Location = New Point(424, 52)
        Label8.Name = "Label8"
        Label8.Size = New Size(78, 14)
        Label8.Text = "Währung"
        ' 
        ' Label4
        ' 
        Label4.Font = New Font("Arial", 18F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label4.ForeColor = Color.Lime
        Label4.Location = New Point(424, 66)
        Label4.Name = "Label4"
        Label4.Size = New Size(78, 36)
        Label4.Text = "€"
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' DataGridView1
        ' 
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        DataGridView1.BackgroundColor = Color.White
        DataGridView1.Location = New Point(510, 146)
        DataGridView1.MultiSelect = False
        DataGridView1.Name = "DataGridView1"
        DataGridView1.ReadOnly = True
        DataGridView1.RowHeadersVisible = False
        DataGridView1.RowTemplate.Height = 30
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.Size = New Size(510, 258)
        ' 
        ' GridSumme
        ' 
        GridSumme.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        GridSumme.Font = New Font("Arial", 14F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        GridSumme.Location = New Point(512, 406)
        GridSumme.Name = "GridSumme"
        GridSumme.Size = New Size(300, 30)
        GridSumme.Text = "Summe: 0,00"
        GridSumme.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' GridMwSt
        ' 
        GridMwSt.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        GridMwSt.Font = New Font("Arial", 10F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        GridMwSt.Location = New Point(814, 406)
        GridMwSt.Name = "GridMwSt"
        GridMwSt.Size = New Size(204, 30)
        GridMwSt.Text = "USt: 0,00"
        GridMwSt.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Rahmen
        ' 
        Rahmen.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        Rahmen.BorderStyle = BorderStyle.FixedSingle
        Rahmen.Location = New Point(508, 144)
        Rahmen.Name = "Rahmen"
        Rahmen.Size = New Size(514, 294)
        Rahmen.Text = ""
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        GroupBox2.BackColor = Color.LightYellow
        GroupBox2.Controls.Add(TLaden)
        GroupBox2.Controls.Add(TSpeichern)
        GroupBox2.Controls.Add(Z_Gesamtbericht)
        GroupBox2.Controls.Add(Z_BedBericht)
        GroupBox2.Controls.Add(btEinstellungen)
        GroupBox2.Controls.Add(btTestbetrieb)
        GroupBox2.Controls.Add(Button42)
        GroupBox2.Controls.Add(Button46)
        GroupBox2.Font = New Font("Arial", 10F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        GroupBox2.Location = New Point(510, 146)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(510, 258)
        GroupBox2.Text = "Programmiermodus"
        GroupBox2.Visible = False
        ' 
        ' TLaden
        ' 
        TLaden.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TLaden.Location = New Point(8, 22)
        TLaden.Name = "TLaden"
        TLaden.Size = New Size(244, 54)
        TLaden.Text = "Tasten laden"
        ' 
        ' TSpeichern
        ' 
        TSpeichern.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        TSpeichern.Location = New Point(258, 22)
        TSpeichern.Name = "TSpeichern"
        TSpeichern.Size = New Size(244, 54)
        TSpeichern.Text = "Tasten speichern"
        ' 
        ' Z_Gesamtbericht
        ' 
        Z_Gesamtbericht.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Z_Gesamtbericht.Location = New Point(8, 80)
        Z_Gesamtbericht.Name = "Z_Gesamtbericht"
        Z_Gesamtbericht.Size = New Size(244, 54)
        Z_Gesamtbericht.Text = "Z-Gesamtbericht"
        ' 
        ' Z_BedBericht
        ' 
        Z_BedBericht.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Z_BedBericht.Location = New Point(258, 80)
        Z_BedBericht.Name = "Z_BedBericht"
        Z_BedBericht.Size = New Size(244, 54)
        Z_BedBericht.Text = "Z-Hauptkasse"
        ' 
        ' btEinstellungen
        ' 
        btEinstellungen.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btEinstellungen.Location = New Point(8, 138)
        btEinstellungen.Name = "btEinstellungen"
        btEinstellungen.Size = New Size(244, 54)
        btEinstellungen.Text = "Einstellungen"
        ' 
        ' btTestbetrieb
        ' 
        btTestbetrieb.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btTestbetrieb.Location = New Point(258, 138)
        btTestbetrieb.Name = "btTestbetrieb"
        btTestbetrieb.Size = New Size(244, 54)
        btTestbetrieb.Text = "Testbetrieb"
        ' 
        ' Button42
        ' 
        Button42.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button42.Location = New Point(8, 196)
        Button42.Name = "Button42"
        Button42.Size = New Size(244, 54)
        Button42.Text = "Protokoll löschen"
        ' 
        ' Button46
        ' 
        Button46.Font = New Font("Arial", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Button46.Location = New Point(258, 196)
        Button46.Name = "Button46"
        Button46.Size = New Size(244, 54)
        Button46.Text = "Tastatur"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        GroupBox1.Controls.Add(Eingabe7)
        GroupBox1.Controls.Add(Eingabe8)
        GroupBox1.Controls.Add(Eingabe9)
        GroupBox1.Controls.Add(EingabeTnr)
        GroupBox1.Controls.Add(Eingabe4)
        GroupBox1.Controls.Add(Eingabe5)
        GroupBox1.Controls.Add(Eingabe6)
        GroupBox1.Controls.Add(EingabeP)
        GroupBox1.Controls.Add(Eingabe1)
        GroupBox1.Controls.Add(Eingabe2)
        GroupBox1.Controls.Add(Eingabe3)
        GroupBox1.Controls.Add(EnterButton)
        GroupBox1.Controls.Add(EingabeC)
        GroupBox1.Controls.Add(Eingabe0)
        GroupBox1.Controls.Add(Eingabe50)
        GroupBox1.Controls.Add(Eingabe20)
        GroupBox1.Controls.Add(Eingabe10)
        GroupBox1.Font = New Font("Arial", 20F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        GroupBox1.Location = New Point(510, 440)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(320, 304)
        GroupBox1.Text = ""
        ' 
        ' Eingabe7
        ' 
        Eingabe7.Location = New Point(6, 18)
        Eingabe7.Name = "Eingabe7"
        Eingabe7.Size = New Size(76, 68)
        Eingabe7.Text = "7"
        ' 
        ' Eingabe8
        ' 
        Eingabe8.Location = New Point(83, 18)
        Eingabe8.Name = "Eingabe8"
        Eingabe8.Size = New Size(76, 68)
        Eingabe8.Text = "8"
        ' 
        ' Eingabe9
        ' 
        Eingabe9.Location = New Point(160, 18)
        Eingabe9.Name = "Eingabe9"
        Eingabe9.Size = New Size(76, 68)
        Eingabe9.Text = "9"
        ' 
        ' EingabeTnr
        ' 
        EingabeTnr.Location = New Point(237, 18)
        EingabeTnr.Name = "EingabeTnr"
        EingabeTnr.Size = New Size(76, 68)
        EingabeTnr.Text = "T"
        ' 
        ' Eingabe4
        ' 
        Eingabe4.Location = New Point(6, 88)
        Eingabe4.Name = "Eingabe4"
        Eingabe4.Size = New Size(76, 68)
        Eingabe4.Text = "4"
        ' 
        ' Eingabe5
        ' 
        Eingabe5.Location = New Point(83, 88)
        Eingabe5.Name = "Eingabe5"
        Eingabe5.Size = New Size(76, 68)
        Eingabe5.Text = "5"
        ' 
        ' Eingabe6
        ' 
        Eingabe6.Location = New Point(160, 88)
        Eingabe6.Name = "Eingabe6"
        Eingabe6.Size = New Size(76, 68)
        Eingabe6.Text = "6"
        ' 
        ' EingabeP
        ' 
        EingabeP.Location = New Point(237, 88)
        EingabeP.Name = "EingabeP"
        EingabeP.Size = New Size(76, 68)
        EingabeP.Text = "P"
        ' 
        ' Eingabe1
        ' 
        Eingabe1.Location = New Point(6, 158)
        Eingabe1.Name = "Eingabe1"
        Eingabe1.Size = New Size(76, 68)
        Eingabe1.Text = "1"
        ' 
        ' Eingabe2
        ' 
        Eingabe2.Location = New Point(83, 158)
        Eingabe2.Name = "Eingabe2"
        Eingabe2.Size = New Size(76, 68)
        Eingabe2.Text = "2"
        ' 
        ' Eingabe3
        ' 
        Eingabe3.Location = New Point(160, 158)
        Eingabe3.Name = "Eingabe3"
        Eingabe3.Size = New Size(76, 68)
        Eingabe3.Text = "3"
        ' 
        ' EnterButton
        ' 
        EnterButton.Font = New Font("Arial", 14F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        EnterButton.Location = New Point(237, 158)
        EnterButton.Name = "EnterButton"
        EnterButton.Size = New Size(76, 138)
        EnterButton.Text = "Enter"
        ' 
        ' EingabeC
        ' 
        EingabeC.Location = New Point(6, 228)
        EingabeC.Name = "EingabeC"
        EingabeC.Size = New Size(76, 68)
        EingabeC.Text = "C"
        ' 
        ' Eingabe0
        ' 
        Eingabe0.Location = New Point(83, 228)
        Eingabe0.Name = "Eingabe0"
        Eingabe0.Size = New Size(153, 68)
        Eingabe0.Text = "0"
        ' 
        ' Eingabe50
        ' 
        Eingabe50.BackColor = Color.PaleGreen
        Eingabe50.Location = New Point(324, 18)
        Eingabe50.Name = "Eingabe50"
        Eingabe50.Size = New Size(76, 68)
        Eingabe50.Text = "50"
        ' 
        ' Eingabe20
        ' 
        Eingabe20.BackColor = Color.PaleGreen
        Eingabe20.Location = New Point(324, 88)
        Eingabe20.Name = "Eingabe20"
        Eingabe20.Size = New Size(76, 68)
        Eingabe20.Text = "20"
        ' 
        ' Eingabe10
        ' 
        Eingabe10.BackColor = Color.PaleGreen
        Eingabe10.Location = New Point(324, 158)
        Eingabe10.Name = "Eingabe10"
        Eingabe10.Size = New Size(76, 68)
        Eingabe10.Text = "10"
        ' 
        ' TextBox1
        ' 
        TextBox1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        TextBox1.Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        TextBox1.Location = New Point(510, 440)
        TextBox1.Multiline = True
        TextBox1.Name = "TextBox1"
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Vertical
        TextBox1.Size = New Size(510, 304)
        TextBox1.Visible = False
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New ToolStripItem() {ToolStripStatusLabel1, ToolStripStatusLabel2, ToolStripStatusLabel3, ToolStripStatusLabel4, ToolStripStatusLabel5})
        StatusStrip1.Location = New Point(0, 746)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Size = New Size(1024, 22)
        ' 
        ' ToolStripStatusLabel1
        ' 
        ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        ToolStripStatusLabel1.Text = ""
        ' 
        ' ToolStripStatusLabel2
        ' 
        ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        ToolStripStatusLabel2.Text = ""
        ' 
        ' ToolStripStatusLabel3
        ' 
        ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        ToolStripStatusLabel3.Text = "RegMod"
        ' 
        ' ToolStripStatusLabel4
        ' 
        ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        ToolStripStatusLabel4.Text = "HK"
        ' 
        ' ToolStripStatusLabel5
        ' 
        ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        ToolStripStatusLabel5.Text = "Tischnr: 0 "
        ' 
        ' Timer1
        ' 
        Timer1.Enabled = True
        Timer1.Interval = 1000
        ' 
        ' Kasse
        ' 
        ClientSize = New Size(1024, 768)
        Controls.Add(Panel1)
        Controls.Add(StatusStrip1)
        Controls.Add(GroupBox2)
        Controls.Add(TextBox1)
        Controls.Add(GroupBox1)
        Controls.Add(GridSumme)
        Controls.Add(GridMwSt)
        Controls.Add(DataGridView1)
        Controls.Add(Panel2)
        Controls.Add(TabControl1)
        Controls.Add(Rahmen)
        Font = New Font("Arial", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.None
        Name = "Kasse"
        StartPosition = FormStartPosition.CenterScreen
        Text = " CynoBex 2026"
        Panel1.ResumeLayout(False)
        TabControl1.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        TabPage2.ResumeLayout(False)
        TabPage3.ResumeLayout(False)
        CType(DataGridView2, ComponentModel.ISupportInitialize).EndInit()
        CType(DataGridView3, ComponentModel.ISupportInitialize).EndInit()
        Panel2.ResumeLayout(False)
        CType(DataGridView1, ComponentModel.ISupportInitialize).EndInit()
        GroupBox2.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
End Class
