<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TastenDesign
    Inherits System.Windows.Forms.Form

    'Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TastenDesign))
        Me.CBArtikel = New System.Windows.Forms.ComboBox()
        Me.CBPreis = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Abbruch = New System.Windows.Forms.Button()
        Me.Uebernehmen = New System.Windows.Forms.Button()
        Me.Loeschen = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CBDrucker = New System.Windows.Forms.ComboBox()
        Me.CBPfand = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UStID = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CBUSt = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CheckBoxND = New System.Windows.Forms.CheckBox()
        Me.btFarbe = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CBArtikel
        '
        Me.CBArtikel.DisplayMember = "Artikel"
        resources.ApplyResources(Me.CBArtikel, "CBArtikel")
        Me.CBArtikel.FormattingEnabled = True
        Me.CBArtikel.Name = "CBArtikel"
        Me.CBArtikel.Sorted = True
        Me.CBArtikel.ValueMember = "Artikel"
        '
        'CBPreis
        '
        Me.CBPreis.DisplayMember = "Preis"
        Me.CBPreis.DropDownHeight = 200
        resources.ApplyResources(Me.CBPreis, "CBPreis")
        Me.CBPreis.FormattingEnabled = True
        Me.CBPreis.Name = "CBPreis"
        Me.CBPreis.Sorted = True
        Me.CBPreis.ValueMember = "Preis"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Abbruch
        '
        resources.ApplyResources(Me.Abbruch, "Abbruch")
        Me.Abbruch.Name = "Abbruch"
        Me.Abbruch.UseVisualStyleBackColor = True
        '
        'Uebernehmen
        '
        resources.ApplyResources(Me.Uebernehmen, "Uebernehmen")
        Me.Uebernehmen.Name = "Uebernehmen"
        Me.Uebernehmen.UseVisualStyleBackColor = True
        '
        'Loeschen
        '
        resources.ApplyResources(Me.Loeschen, "Loeschen")
        Me.Loeschen.Name = "Loeschen"
        Me.Loeschen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.CBDrucker)
        Me.GroupBox1.Controls.Add(Me.CBPfand)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.UStID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CBUSt)
        Me.GroupBox1.Controls.Add(Me.CBArtikel)
        Me.GroupBox1.Controls.Add(Me.CBPreis)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'CBDrucker
        '
        Me.CBDrucker.DisplayMember = "USt"
        Me.CBDrucker.DropDownHeight = 200
        Me.CBDrucker.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CBDrucker, "CBDrucker")
        Me.CBDrucker.FormatString = "N2"
        Me.CBDrucker.FormattingEnabled = True
        Me.CBDrucker.Name = "CBDrucker"
        Me.CBDrucker.ValueMember = "USt"
        '
        'CBPfand
        '
        Me.CBPfand.DisplayMember = "Pfand"
        Me.CBPfand.DropDownHeight = 200
        resources.ApplyResources(Me.CBPfand, "CBPfand")
        Me.CBPfand.FormattingEnabled = True
        Me.CBPfand.Name = "CBPfand"
        Me.CBPfand.Sorted = True
        Me.CBPfand.ValueMember = "Pfand"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'UStID
        '
        Me.UStID.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.UStID, "UStID")
        Me.UStID.Name = "UStID"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'CBUSt
        '
        Me.CBUSt.DisplayMember = "USt"
        Me.CBUSt.DropDownHeight = 200
        Me.CBUSt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CBUSt, "CBUSt")
        Me.CBUSt.FormatString = "N2"
        Me.CBUSt.FormattingEnabled = True
        Me.CBUSt.Name = "CBUSt"
        Me.CBUSt.ValueMember = "USt"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Yellow
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CheckBoxND
        '
        Me.CheckBoxND.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.CheckBoxND, "CheckBoxND")
        Me.CheckBoxND.Name = "CheckBoxND"
        Me.CheckBoxND.UseVisualStyleBackColor = False
        '
        'btFarbe
        '
        Me.btFarbe.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        resources.ApplyResources(Me.btFarbe, "btFarbe")
        Me.btFarbe.Name = "btFarbe"
        Me.btFarbe.UseVisualStyleBackColor = False
        '
        'TastenDesign
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.Controls.Add(Me.btFarbe)
        Me.Controls.Add(Me.CheckBoxND)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Abbruch)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Loeschen)
        Me.Controls.Add(Me.Uebernehmen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "TastenDesign"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CBArtikel As System.Windows.Forms.ComboBox
    Friend WithEvents CBPreis As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Abbruch As System.Windows.Forms.Button
    Friend WithEvents Uebernehmen As System.Windows.Forms.Button
    Friend WithEvents Loeschen As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CBUSt As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxND As System.Windows.Forms.CheckBox
    Friend WithEvents UStID As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btFarbe As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents CBPfand As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CBDrucker As ComboBox
End Class
