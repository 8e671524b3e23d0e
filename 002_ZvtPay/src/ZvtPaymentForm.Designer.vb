<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ZvtPaymentForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblBetrag = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblResponse = New System.Windows.Forms.Label()
        Me.btnRetry = New System.Windows.Forms.Button()
        Me.btnEinstellungen = New System.Windows.Forms.Button()
        Me.btnSchliessen = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblBetrag
        '
        Me.lblBetrag.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBetrag.Location = New System.Drawing.Point(16, 16)
        Me.lblBetrag.Name = "lblBetrag"
        Me.lblBetrag.Size = New System.Drawing.Size(520, 28)
        Me.lblBetrag.TabIndex = 0
        Me.lblBetrag.Text = "0,00 €"
        Me.lblBetrag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(16, 56)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(520, 24)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "Bereit"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblResponse
        '
        Me.lblResponse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblResponse.Location = New System.Drawing.Point(16, 88)
        Me.lblResponse.Name = "lblResponse"
        Me.lblResponse.Size = New System.Drawing.Size(520, 160)
        Me.lblResponse.TabIndex = 2
        '
        'btnRetry
        '
        Me.btnRetry.Location = New System.Drawing.Point(16, 260)
        Me.btnRetry.Name = "btnRetry"
        Me.btnRetry.Size = New System.Drawing.Size(100, 32)
        Me.btnRetry.TabIndex = 3
        Me.btnRetry.Text = "Erneut"
        Me.btnRetry.UseVisualStyleBackColor = True
        '
        'btnEinstellungen
        '
        Me.btnEinstellungen.Location = New System.Drawing.Point(130, 260)
        Me.btnEinstellungen.Name = "btnEinstellungen"
        Me.btnEinstellungen.Size = New System.Drawing.Size(110, 32)
        Me.btnEinstellungen.TabIndex = 4
        Me.btnEinstellungen.Text = "Einstellungen"
        Me.btnEinstellungen.UseVisualStyleBackColor = True
        '
        'btnSchliessen
        '
        Me.btnSchliessen.Location = New System.Drawing.Point(436, 260)
        Me.btnSchliessen.Name = "btnSchliessen"
        Me.btnSchliessen.Size = New System.Drawing.Size(100, 32)
        Me.btnSchliessen.TabIndex = 5
        Me.btnSchliessen.Text = "Beenden"
        Me.btnSchliessen.UseVisualStyleBackColor = True
        '
        'ZvtPaymentForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 320)
        Me.Controls.Add(Me.btnSchliessen)
        Me.Controls.Add(Me.btnEinstellungen)
        Me.Controls.Add(Me.btnRetry)
        Me.Controls.Add(Me.lblResponse)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblBetrag)
        Me.Name = "ZvtPaymentForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ZVT-Zahlung (Ingenico Move 5000)"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblBetrag As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblResponse As System.Windows.Forms.Label
    Friend WithEvents btnRetry As System.Windows.Forms.Button
    Friend WithEvents btnEinstellungen As System.Windows.Forms.Button
    Friend WithEvents btnSchliessen As System.Windows.Forms.Button

End Class
