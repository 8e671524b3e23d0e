<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EinstellungenForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblIp = New System.Windows.Forms.Label()
        Me.txtIp = New System.Windows.Forms.TextBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.lblPasswort = New System.Windows.Forms.Label()
        Me.txtPasswort = New System.Windows.Forms.TextBox()
        Me.lblLastBelegCaption = New System.Windows.Forms.Label()
        Me.lblLastBeleg = New System.Windows.Forms.Label()
        Me.btnSpeichern = New System.Windows.Forms.Button()
        Me.btnAbbrechen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblIp
        '
        Me.lblIp.AutoSize = True
        Me.lblIp.Location = New System.Drawing.Point(16, 20)
        Me.lblIp.Name = "lblIp"
        Me.lblIp.Size = New System.Drawing.Size(61, 13)
        Me.lblIp.TabIndex = 0
        Me.lblIp.Text = "IP-Adresse:"
        '
        'txtIp
        '
        Me.txtIp.Location = New System.Drawing.Point(140, 16)
        Me.txtIp.Name = "txtIp"
        Me.txtIp.Size = New System.Drawing.Size(240, 20)
        Me.txtIp.TabIndex = 1
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(16, 56)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(29, 13)
        Me.lblPort.TabIndex = 2
        Me.lblPort.Text = "Port:"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(140, 52)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(100, 20)
        Me.txtPort.TabIndex = 3
        '
        'lblPasswort
        '
        Me.lblPasswort.AutoSize = True
        Me.lblPasswort.Location = New System.Drawing.Point(16, 92)
        Me.lblPasswort.Name = "lblPasswort"
        Me.lblPasswort.Size = New System.Drawing.Size(77, 13)
        Me.lblPasswort.TabIndex = 4
        Me.lblPasswort.Text = "ZVT-Passwort:"
        '
        'txtPasswort
        '
        Me.txtPasswort.Location = New System.Drawing.Point(140, 88)
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.Size = New System.Drawing.Size(100, 20)
        Me.txtPasswort.TabIndex = 5
        '
        'lblLastBelegCaption
        '
        Me.lblLastBelegCaption.AutoSize = True
        Me.lblLastBelegCaption.Location = New System.Drawing.Point(16, 144)
        Me.lblLastBelegCaption.Name = "lblLastBelegCaption"
        Me.lblLastBelegCaption.Size = New System.Drawing.Size(86, 13)
        Me.lblLastBelegCaption.TabIndex = 7
        Me.lblLastBelegCaption.Text = "Letzte Beleg-Nr.:"
        '
        'lblLastBeleg
        '
        Me.lblLastBeleg.AutoSize = True
        Me.lblLastBeleg.Location = New System.Drawing.Point(140, 144)
        Me.lblLastBeleg.Name = "lblLastBeleg"
        Me.lblLastBeleg.Size = New System.Drawing.Size(10, 13)
        Me.lblLastBeleg.TabIndex = 8
        Me.lblLastBeleg.Text = "-"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(200, 180)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(90, 32)
        Me.btnSpeichern.TabIndex = 6
        Me.btnSpeichern.Text = "Speichern"
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbrechen.Location = New System.Drawing.Point(300, 180)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(90, 32)
        Me.btnAbbrechen.TabIndex = 7
        Me.btnAbbrechen.Text = "Abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'EinstellungenForm
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAbbrechen
        Me.ClientSize = New System.Drawing.Size(400, 240)
        Me.Controls.Add(Me.lblLastBeleg)
        Me.Controls.Add(Me.lblLastBelegCaption)
        Me.Controls.Add(Me.btnAbbrechen)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.txtPasswort)
        Me.Controls.Add(Me.lblPasswort)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.txtIp)
        Me.Controls.Add(Me.lblIp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EinstellungenForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Einstellungen – Ingenico Move 5000"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblIp As System.Windows.Forms.Label
    Friend WithEvents txtIp As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswort As System.Windows.Forms.Label
    Friend WithEvents txtPasswort As System.Windows.Forms.TextBox
    Friend WithEvents lblLastBelegCaption As System.Windows.Forms.Label
    Friend WithEvents lblLastBeleg As System.Windows.Forms.Label
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
End Class
