<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Registrierung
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxEmail = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.BtSpeichern = New System.Windows.Forms.Button()
        Me.BtSchliessen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(420, 75)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CynoBex läuft als FREEWARE." & Global.Microsoft.VisualBasic.ChrW(10) & "E-Mail-Adresse und Freischaltcode werden hier eingetragen und in der Datenbank gespeichert."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "E-Mail-Adresse:"
        '
        'TxEmail
        '
        Me.TxEmail.Location = New System.Drawing.Point(130, 97)
        Me.TxEmail.Name = "TxEmail"
        Me.TxEmail.Size = New System.Drawing.Size(302, 20)
        Me.TxEmail.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Freischaltcode:"
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(130, 129)
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(302, 20)
        Me.TxCode.TabIndex = 4
        '
        'BtSpeichern
        '
        Me.BtSpeichern.Location = New System.Drawing.Point(130, 168)
        Me.BtSpeichern.Name = "BtSpeichern"
        Me.BtSpeichern.Size = New System.Drawing.Size(140, 35)
        Me.BtSpeichern.TabIndex = 5
        Me.BtSpeichern.Text = "Speichern"
        Me.BtSpeichern.UseVisualStyleBackColor = True
        '
        'BtSchliessen
        '
        Me.BtSchliessen.Location = New System.Drawing.Point(292, 168)
        Me.BtSchliessen.Name = "BtSchliessen"
        Me.BtSchliessen.Size = New System.Drawing.Size(140, 35)
        Me.BtSchliessen.TabIndex = 6
        Me.BtSchliessen.Text = "Weiter als Freeware"
        Me.BtSchliessen.UseVisualStyleBackColor = True
        '
        'Registrierung
        '
        Me.AcceptButton = Me.BtSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtSchliessen
        Me.ClientSize = New System.Drawing.Size(444, 215)
        Me.Controls.Add(Me.BtSchliessen)
        Me.Controls.Add(Me.BtSpeichern)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Registrierung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registrierung"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents BtSpeichern As System.Windows.Forms.Button
    Friend WithEvents BtSchliessen As System.Windows.Forms.Button
End Class
