' Stand-in for Excel automation (Microsoft.Office.Interop.Excel), a host program that is not to be had here.
' Only the members Module1.dgvToExcel uses. It keeps the cells of each new workbook, and when the application
' is made visible it writes each workbook as a CSV file (";" separated, UTF-8, number formats applied) into the
' data folder My Documents\Cynobex2 (on Mono: ~/Cynobex2), named Excel_<date>_<time>_Mappe<n>.csv.
Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application
        Private Sichtbar As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Property Visible As Boolean
            Get
                Return Sichtbar
            End Get
            Set(value As Boolean)
                Sichtbar = value
                If value Then Workbooks.Zeigen()
            End Set
        End Property
    End Class

    Public Class Workbooks
        Private ReadOnly Mappen As New List(Of Workbook)

        Public Function Add() As Workbook
            Mappen.Add(New Workbook)
            Return Mappen(Mappen.Count - 1)
        End Function

        Friend Sub Zeigen()
            Dim Name As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Cynobex2",
                                                 "Excel_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & "_Mappe")
            For n As Integer = 1 To Mappen.Count
                IO.File.WriteAllText(Name & n & ".csv", CType(Mappen(n - 1).ActiveSheet, Worksheet).AlsCsv(), Text.Encoding.UTF8)
            Next
        End Sub
    End Class

    Public Class Workbook
        Public ReadOnly Property ActiveSheet As Object = New Worksheet
    End Class

    Public Class Worksheet
        Friend ReadOnly Werte As New Dictionary(Of Drawing.Point, Object)
        Friend ReadOnly Formate As New List(Of KeyValuePair(Of Range, String))
        Public ReadOnly Property Cells As Range

        Public Sub New()
            Cells = New Range(Me, 1, 1, 1048576, 16384)
        End Sub

        Friend Function AlsCsv() As String
            Dim Csv As New Text.StringBuilder
            Dim Zeilen As Integer = 0, Spalten As Integer = 0
            For Each Zelle As Drawing.Point In Werte.Keys
                Zeilen = Math.Max(Zeilen, Zelle.Y)
                Spalten = Math.Max(Spalten, Zelle.X)
            Next
            For Zeile As Integer = 1 To Zeilen
                For Spalte As Integer = 1 To Spalten
                    If Spalte > 1 Then Csv.Append(";")
                    Dim Wert As Object = Nothing
                    If Not Werte.TryGetValue(New Drawing.Point(Spalte, Zeile), Wert) OrElse Wert Is Nothing OrElse IsDBNull(Wert) Then Continue For
                    Dim Anzeige As String = Wert.ToString()
                    For Each Format As KeyValuePair(Of Range, String) In Formate
                        If IsNumeric(Wert) And Not TypeOf Wert Is String And Not TypeOf Wert Is Boolean And Format.Key.Enthaelt(Zeile, Spalte) Then Anzeige = Strings.Format(Wert, Format.Value)
                    Next
                    If Anzeige.Contains(";") Or Anzeige.Contains("""") Or Anzeige.Contains(vbLf) Then Anzeige = """" & Anzeige.Replace("""", """""") & """"
                    Csv.Append(Anzeige)
                Next
                Csv.Append(vbCrLf)
            Next
            Return Csv.ToString()
        End Function
    End Class

    ''' <summary>
    ''' A block of cells of a sheet, from (Zeile1, Spalte1) to (Zeile2, Spalte2).
    ''' </summary>
    Public Class Range
        Private ReadOnly Blatt As Worksheet
        Private ReadOnly Zeile1, Spalte1, Zeile2, Spalte2 As Integer

        Friend Sub New(Blatt As Worksheet, Zeile1 As Integer, Spalte1 As Integer, Zeile2 As Integer, Spalte2 As Integer)
            Me.Blatt = Blatt
            Me.Zeile1 = Zeile1
            Me.Spalte1 = Spalte1
            Me.Zeile2 = Zeile2
            Me.Spalte2 = Spalte2
        End Sub

        Default Public ReadOnly Property Item(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Return New Range(Blatt, Zeile1 + RowIndex - 1, Spalte1 + ColumnIndex - 1, Zeile1 + RowIndex - 1, Spalte1 + ColumnIndex - 1)
            End Get
        End Property

        ''' <summary>
        ''' The block given in A1 form, e.g. "E06:G100" or "B5", relative to this one.
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As String) As Range
            Get
                Dim Ecken As String() = Cell1.ToUpperInvariant().Split(":"c)
                Dim Von As Drawing.Point = Zelle(Ecken(0)), Bis As Drawing.Point = Zelle(Ecken(Ecken.Length - 1))
                Return New Range(Blatt, Zeile1 + Von.Y - 1, Spalte1 + Von.X - 1, Zeile1 + Bis.Y - 1, Spalte1 + Bis.X - 1)
            End Get
        End Property

        ''' <summary>
        ''' The value of the block's first cell (the till sets single cells).
        ''' </summary>
        Public WriteOnly Property Value As Object
            Set(Wert As Object)
                Blatt.Werte(New Drawing.Point(Spalte1, Zeile1)) = Wert
            End Set
        End Property

        Public WriteOnly Property NumberFormat As Object
            Set(Format As Object)
                Blatt.Formate.Add(New KeyValuePair(Of Range, String)(Me, CStr(Format)))
            End Set
        End Property

        Friend Function Enthaelt(Zeile As Integer, Spalte As Integer) As Boolean
            Return Zeile >= Zeile1 And Zeile <= Zeile2 And Spalte >= Spalte1 And Spalte <= Spalte2
        End Function

        ''' <summary>
        ''' "E06" as column 5 (X), row 6 (Y).
        ''' </summary>
        Private Shared Function Zelle(A1 As String) As Drawing.Point
            Dim Spalte As Integer = 0, i As Integer = 0
            Do While Char.IsLetter(A1(i))
                Spalte = Spalte * 26 + AscW(A1(i)) - AscW("A"c) + 1
                i += 1
            Loop
            Return New Drawing.Point(Spalte, CInt(A1.Substring(i)))
        End Function
    End Class

End Namespace
