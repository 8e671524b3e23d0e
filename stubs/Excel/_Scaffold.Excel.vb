' TEMPORARY placeholder for the Excel stand-in.
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Public Visible As Boolean
        Public Workbooks As New Workbooks
    End Class
    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class
    Public Class Workbook
        Public ActiveSheet As Object = New Worksheet
    End Class
    Public Class Worksheet
        Public Cells As Object
    End Class
End Namespace
