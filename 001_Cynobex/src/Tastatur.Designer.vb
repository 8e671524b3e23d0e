<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tastatur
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(45, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 50)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(111, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(60, 50)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(177, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 50)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(243, 12)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(60, 50)
        Me.Button4.TabIndex = 3
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(309, 12)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(60, 50)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(375, 12)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(60, 50)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(441, 12)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(60, 50)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(507, 12)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(60, 50)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(573, 12)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(60, 50)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(639, 12)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(60, 50)
        Me.Button10.TabIndex = 9
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(705, 12)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(60, 50)
        Me.Button11.TabIndex = 10
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(771, 12)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(94, 49)
        Me.Button12.TabIndex = 11
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(24, 68)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(60, 50)
        Me.Button13.TabIndex = 12
        Me.Button13.Text = "Q"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(90, 68)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(60, 50)
        Me.Button14.TabIndex = 13
        Me.Button14.Text = "W"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(156, 68)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(60, 50)
        Me.Button15.TabIndex = 14
        Me.Button15.Text = "E"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(222, 68)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(60, 50)
        Me.Button16.TabIndex = 15
        Me.Button16.Text = "R"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(288, 68)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(60, 50)
        Me.Button17.TabIndex = 16
        Me.Button17.Text = "Button17"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(354, 68)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(60, 50)
        Me.Button18.TabIndex = 17
        Me.Button18.Text = "Button18"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(420, 68)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(60, 50)
        Me.Button19.TabIndex = 18
        Me.Button19.Text = "Button19"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button20
        '
        Me.Button20.Location = New System.Drawing.Point(486, 68)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(60, 50)
        Me.Button20.TabIndex = 19
        Me.Button20.Text = "Button20"
        Me.Button20.UseVisualStyleBackColor = True
        '
        'Button21
        '
        Me.Button21.Location = New System.Drawing.Point(552, 68)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(60, 50)
        Me.Button21.TabIndex = 20
        Me.Button21.Text = "Button21"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'Button22
        '
        Me.Button22.Location = New System.Drawing.Point(618, 68)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(60, 50)
        Me.Button22.TabIndex = 21
        Me.Button22.Text = "Button22"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'Button23
        '
        Me.Button23.Location = New System.Drawing.Point(684, 68)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(60, 50)
        Me.Button23.TabIndex = 22
        Me.Button23.Text = "Button23"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'Button24
        '
        Me.Button24.Location = New System.Drawing.Point(771, 67)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(94, 101)
        Me.Button24.TabIndex = 23
        Me.Button24.Text = "Button24"
        Me.Button24.UseVisualStyleBackColor = True
        '
        'Button25
        '
        Me.Button25.Location = New System.Drawing.Point(45, 124)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(60, 50)
        Me.Button25.TabIndex = 24
        Me.Button25.Text = "Button25"
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        Me.Button26.Location = New System.Drawing.Point(111, 124)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(60, 50)
        Me.Button26.TabIndex = 25
        Me.Button26.Text = "Button26"
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.Location = New System.Drawing.Point(177, 124)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(60, 50)
        Me.Button27.TabIndex = 26
        Me.Button27.Text = "Button27"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.Location = New System.Drawing.Point(243, 124)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(60, 50)
        Me.Button28.TabIndex = 27
        Me.Button28.Text = "Button28"
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.Location = New System.Drawing.Point(309, 124)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(60, 50)
        Me.Button29.TabIndex = 28
        Me.Button29.Text = "Button29"
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        Me.Button30.Location = New System.Drawing.Point(375, 124)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(60, 50)
        Me.Button30.TabIndex = 29
        Me.Button30.Text = "Button30"
        Me.Button30.UseVisualStyleBackColor = True
        '
        'Button31
        '
        Me.Button31.Location = New System.Drawing.Point(441, 124)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(60, 50)
        Me.Button31.TabIndex = 30
        Me.Button31.Text = "Button31"
        Me.Button31.UseVisualStyleBackColor = True
        '
        'Button32
        '
        Me.Button32.Location = New System.Drawing.Point(507, 124)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(60, 50)
        Me.Button32.TabIndex = 31
        Me.Button32.Text = "Button32"
        Me.Button32.UseVisualStyleBackColor = True
        '
        'Button33
        '
        Me.Button33.Location = New System.Drawing.Point(573, 124)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(60, 50)
        Me.Button33.TabIndex = 32
        Me.Button33.Text = "Button33"
        Me.Button33.UseVisualStyleBackColor = True
        '
        'Button34
        '
        Me.Button34.Location = New System.Drawing.Point(639, 124)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(60, 50)
        Me.Button34.TabIndex = 33
        Me.Button34.Text = "Button34"
        Me.Button34.UseVisualStyleBackColor = True
        '
        'Button35
        '
        Me.Button35.Location = New System.Drawing.Point(705, 124)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(60, 50)
        Me.Button35.TabIndex = 34
        Me.Button35.Text = "Button35"
        Me.Button35.UseVisualStyleBackColor = True
        '
        'Button36
        '
        Me.Button36.Location = New System.Drawing.Point(24, 180)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(60, 50)
        Me.Button36.TabIndex = 35
        Me.Button36.Text = "Button36"
        Me.Button36.UseVisualStyleBackColor = True
        '
        'Button37
        '
        Me.Button37.Location = New System.Drawing.Point(90, 180)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(60, 50)
        Me.Button37.TabIndex = 36
        Me.Button37.Text = "Button37"
        Me.Button37.UseVisualStyleBackColor = True
        '
        'Button38
        '
        Me.Button38.Location = New System.Drawing.Point(156, 180)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(60, 50)
        Me.Button38.TabIndex = 37
        Me.Button38.Text = "Button38"
        Me.Button38.UseVisualStyleBackColor = True
        '
        'Button39
        '
        Me.Button39.Location = New System.Drawing.Point(222, 180)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(60, 50)
        Me.Button39.TabIndex = 38
        Me.Button39.Text = "Button39"
        Me.Button39.UseVisualStyleBackColor = True
        '
        'Button40
        '
        Me.Button40.Location = New System.Drawing.Point(288, 180)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(60, 50)
        Me.Button40.TabIndex = 39
        Me.Button40.Text = "Button40"
        Me.Button40.UseVisualStyleBackColor = True
        '
        'Button41
        '
        Me.Button41.Location = New System.Drawing.Point(354, 180)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(60, 50)
        Me.Button41.TabIndex = 40
        Me.Button41.Text = "Button41"
        Me.Button41.UseVisualStyleBackColor = True
        '
        'Button42
        '
        Me.Button42.Location = New System.Drawing.Point(420, 180)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(60, 50)
        Me.Button42.TabIndex = 41
        Me.Button42.Text = "Button42"
        Me.Button42.UseVisualStyleBackColor = True
        '
        'Button43
        '
        Me.Button43.Location = New System.Drawing.Point(486, 180)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(60, 50)
        Me.Button43.TabIndex = 42
        Me.Button43.Text = "Button43"
        Me.Button43.UseVisualStyleBackColor = True
        '
        'Button44
        '
        Me.Button44.Location = New System.Drawing.Point(552, 180)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(60, 50)
        Me.Button44.TabIndex = 43
        Me.Button44.Text = "Button44"
        Me.Button44.UseVisualStyleBackColor = True
        '
        'Button45
        '
        Me.Button45.Location = New System.Drawing.Point(618, 180)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(60, 50)
        Me.Button45.TabIndex = 44
        Me.Button45.Text = "Button45"
        Me.Button45.UseVisualStyleBackColor = True
        '
        'Button46
        '
        Me.Button46.Location = New System.Drawing.Point(684, 180)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(60, 50)
        Me.Button46.TabIndex = 45
        Me.Button46.Text = "Button46"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'Button48
        '
        Me.Button48.Location = New System.Drawing.Point(111, 236)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(60, 50)
        Me.Button48.TabIndex = 47
        Me.Button48.Text = "Button48"
        Me.Button48.UseVisualStyleBackColor = True
        '
        'Button49
        '
        Me.Button49.Location = New System.Drawing.Point(177, 236)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(456, 50)
        Me.Button49.TabIndex = 48
        Me.Button49.Text = "Button49"
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Button50
        '
        Me.Button50.Location = New System.Drawing.Point(639, 236)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(60, 50)
        Me.Button50.TabIndex = 49
        Me.Button50.Text = "Button50"
        Me.Button50.UseVisualStyleBackColor = True
        '
        'Button51
        '
        Me.Button51.Location = New System.Drawing.Point(705, 236)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(60, 50)
        Me.Button51.TabIndex = 50
        Me.Button51.Text = "Button51"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Location = New System.Drawing.Point(805, 240)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(60, 50)
        Me.Button52.TabIndex = 51
        Me.Button52.Text = "Button52"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Button47
        '
        Me.Button47.Location = New System.Drawing.Point(24, 236)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(81, 50)
        Me.Button47.TabIndex = 52
        Me.Button47.Text = "SHIFT"
        Me.Button47.UseVisualStyleBackColor = True
        '
        'Tastatur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(912, 302)
        Me.Controls.Add(Me.Button47)
        Me.Controls.Add(Me.Button52)
        Me.Controls.Add(Me.Button51)
        Me.Controls.Add(Me.Button50)
        Me.Controls.Add(Me.Button49)
        Me.Controls.Add(Me.Button48)
        Me.Controls.Add(Me.Button46)
        Me.Controls.Add(Me.Button45)
        Me.Controls.Add(Me.Button44)
        Me.Controls.Add(Me.Button43)
        Me.Controls.Add(Me.Button42)
        Me.Controls.Add(Me.Button41)
        Me.Controls.Add(Me.Button40)
        Me.Controls.Add(Me.Button39)
        Me.Controls.Add(Me.Button38)
        Me.Controls.Add(Me.Button37)
        Me.Controls.Add(Me.Button36)
        Me.Controls.Add(Me.Button35)
        Me.Controls.Add(Me.Button34)
        Me.Controls.Add(Me.Button33)
        Me.Controls.Add(Me.Button32)
        Me.Controls.Add(Me.Button31)
        Me.Controls.Add(Me.Button30)
        Me.Controls.Add(Me.Button29)
        Me.Controls.Add(Me.Button28)
        Me.Controls.Add(Me.Button27)
        Me.Controls.Add(Me.Button26)
        Me.Controls.Add(Me.Button25)
        Me.Controls.Add(Me.Button24)
        Me.Controls.Add(Me.Button23)
        Me.Controls.Add(Me.Button22)
        Me.Controls.Add(Me.Button21)
        Me.Controls.Add(Me.Button20)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimizeBox = False
        Me.Name = "Tastatur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tastatur"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents Button19 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button23 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents Button27 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button36 As Button
    Friend WithEvents Button37 As Button
    Friend WithEvents Button38 As Button
    Friend WithEvents Button39 As Button
    Friend WithEvents Button40 As Button
    Friend WithEvents Button41 As Button
    Friend WithEvents Button42 As Button
    Friend WithEvents Button43 As Button
    Friend WithEvents Button44 As Button
    Friend WithEvents Button45 As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents Button48 As Button
    Friend WithEvents Button49 As Button
    Friend WithEvents Button50 As Button
    Friend WithEvents Button51 As Button
    Friend WithEvents Button52 As Button
    Friend WithEvents Button47 As Button
End Class
