' Sums the Preis of non-test 'Anfangsbestand' rows in Gesamt over the shared connection con and
' returns it rounded to two decimals, or 0 when none exist.
Imports System.Data.OleDb

Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    Public Function Wechselgeld() As Single
        'Wechselgeld auslesen
        Dim WG_Table As DataSet
        Dim SQL As String
        Dim WGAdapter As OleDbDataAdapter
        Dim value As Single
        'Wechselgeldtabelle auslesen
        WG_Table = New DataSet

        SQL = "Select sum(Preis) as Preis, GV_Typ from Gesamt where (Test_Bit = 0) and (GV_Typ = 'Anfangsbestand') group by GV_Typ"
        WGAdapter = New OleDbDataAdapter(SQL, con)

        con.Open()
        Try
            WG_Table.Clear()
            WGAdapter.Fill(WG_Table, "WG_Table")
        Finally
            ' Closing in Finally keeps con closed even when Fill throws.
            con.Close()
        End Try

        ' The fixed GV_Typ filter means grouping yields one row or none.
        If WG_Table.Tables(0).Rows.Count = 1 Then
            value = CSng(Format(WG_Table.Tables(0).Rows(0).Item(0), "#0.00"))
        Else
            value = 0
        End If

        Return value
    End Function

End Class
