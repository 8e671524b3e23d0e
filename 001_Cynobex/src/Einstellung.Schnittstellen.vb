' Saves the port and printer choices from this form's combo boxes to My.Settings as soon as a
' selection changes. For the two serial ports, the matching checkbox decides whether the port on
' Kasse is also switched at once by closing, renaming and reopening it.
Imports System.Management
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel
Partial Public Class Einstellung
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxSDr1.SelectedIndexChanged
        Try
            ' The setting is written before the port is touched, so a failed Open still leaves the
            ' new name saved, and the error only appears as a warning box.
            If CheckBox1.Checked Then
                My.Settings.DruckerComPort = ComboBoxSDr1.Text
                ' Close must come first because SerialPort rejects a PortName change while the
                ' port is open.
                Kasse.SerialPort1.Close()
                Kasse.SerialPort1.PortName = My.Settings.DruckerComPort
                Kasse.SerialPort1.Open()
            Else
                My.Settings.DruckerComPort = ComboBoxSDr1.Text
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler beim ComPort öffnen",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning)
        Finally
        End Try

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxKDispl.SelectedIndexChanged
        Try
            If CheckBox3.Checked Then
                My.Settings.KundendisplayComPort = ComboBoxKDispl.Text
                Kasse.SerialPort3.Close()
                Kasse.SerialPort3.PortName = My.Settings.KundendisplayComPort
                Kasse.SerialPort3.Open()
            Else
                My.Settings.KundendisplayComPort = ComboBoxKDispl.Text
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler beim ComPort öffnen",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning)
        Finally
        End Try
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxDr1.SelectedIndexChanged
        ' Only the name is stored here; nothing is reopened.
        My.Settings.DruckerName1 = ComboBoxDr1.Text
    End Sub


End Class
