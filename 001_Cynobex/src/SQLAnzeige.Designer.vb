<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SQLAnzeige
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
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.BtAusfuehren = New System.Windows.Forms.Button()
        Me.BtExcel = New System.Windows.Forms.Button()
        Me.BtCsv = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(634, 70)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Select * from Gesamt"
        '
        'BtAusfuehren
        '
        Me.BtAusfuehren.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtAusfuehren.Location = New System.Drawing.Point(652, 12)
        Me.BtAusfuehren.Name = "BtAusfuehren"
        Me.BtAusfuehren.Size = New System.Drawing.Size(120, 30)
        Me.BtAusfuehren.TabIndex = 1
        Me.BtAusfuehren.Text = "Ausführen"
        Me.BtAusfuehren.UseVisualStyleBackColor = True
        '
        'BtExcel
        '
        Me.BtExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtExcel.Location = New System.Drawing.Point(652, 52)
        Me.BtExcel.Name = "BtExcel"
        Me.BtExcel.Size = New System.Drawing.Size(57, 30)
        Me.BtExcel.TabIndex = 2
        Me.BtExcel.Text = "Excel"
        Me.BtExcel.UseVisualStyleBackColor = True
        '
        'BtCsv
        '
        Me.BtCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtCsv.Location = New System.Drawing.Point(715, 52)
        Me.BtCsv.Name = "BtCsv"
        Me.BtCsv.Size = New System.Drawing.Size(57, 30)
        Me.BtCsv.TabIndex = 3
        Me.BtCsv.Text = "CSV"
        Me.BtCsv.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 94)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(760, 405)
        Me.DataGridView1.TabIndex = 4
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "CSV-Datei|*.csv"
        Me.SaveFileDialog1.Title = "CSV-Datei speichern"
        '
        'SQLAnzeige
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 511)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.BtCsv)
        Me.Controls.Add(Me.BtExcel)
        Me.Controls.Add(Me.BtAusfuehren)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "SQLAnzeige"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SQL-Anzeige"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents BtAusfuehren As System.Windows.Forms.Button
    Friend WithEvents BtExcel As System.Windows.Forms.Button
    Friend WithEvents BtCsv As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
