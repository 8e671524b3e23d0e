''' <summary>
''' Service view (password 2105): runs the SQL statement typed in on Kasse.con and shows the result,
''' with export to Excel (Module1.dgvToExcel) and to a CSV file (Module1.Tabletocsv).
''' </summary>
Public Class SQLAnzeige
    Dim dsAnzeige As New DataSet

    Private Sub BtAusfuehren_Click(sender As Object, e As EventArgs) Handles BtAusfuehren.Click
        Try
            Kasse.daAnzeige = New OleDb.OleDbDataAdapter(TextBox1.Text, Kasse.con)
            dsAnzeige = New DataSet
            Kasse.daAnzeige.Fill(dsAnzeige)
            If dsAnzeige.Tables.Count > 0 Then DataGridView1.DataSource = dsAnzeige.Tables(0) Else DataGridView1.DataSource = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub BtExcel_Click(sender As Object, e As EventArgs) Handles BtExcel.Click
        dgvToExcel(DataGridView1)
    End Sub

    Private Sub BtCsv_Click(sender As Object, e As EventArgs) Handles BtCsv.Click
        If dsAnzeige.Tables.Count > 0 AndAlso SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            IO.File.WriteAllText(SaveFileDialog1.FileName, Tabletocsv(dsAnzeige.Tables(0)))
        End If
    End Sub

End Class
