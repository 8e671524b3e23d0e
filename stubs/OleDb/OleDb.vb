' Stand-in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0), which Mono does not
' implement. Cynobex.vbproj compiles it in off Windows; VB then takes these types before those of System.Data.
' Only the members the till uses. Everything is handed on to SQLite through Mono.Data.Sqlite: the connection
' opens the SQLite file named by "Data Source" in the Jet connection string (its Jet password is not used),
' commands carry the Jet SQL of the code over to SQLite ("DELETE * FROM" becomes "DELETE FROM"; "?" parameters
' bind by position in both), and SQLite errors come out as OleDbException, as Jet's do.
Imports Mono.Data.Sqlite
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(connectionString As String)
            Dim Teile As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            ' Jet, like Windows, takes "\" in the path; FailIfMissing: Jet does not create a missing file either.
            Sqlite = New SqliteConnection("Data Source=" & CStr(Teile("Data Source")).Replace("\", "/") & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Try
                Sqlite.Open()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As New SqliteCommand

        Public Sub New()
        End Sub

        Public Sub New(cmdText As String, connection As OleDbConnection)
            Sqlite.CommandText = Jet.NachSqlite(cmdText)
            Sqlite.Connection = connection.Sqlite
        End Sub

        Public ReadOnly Property Parameters As SqliteParameterCollection
            Get
                Return Sqlite.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Jet.Weiter(Function() Sqlite.ExecuteNonQuery())
        End Function
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly Sqlite As SqliteDataAdapter
        Public ReadOnly Property SelectCommand As OleDbCommand

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
            Sqlite = New SqliteDataAdapter(SelectCommand.Sqlite)
        End Sub

        Public Property MissingSchemaAction As MissingSchemaAction
            Get
                Return Sqlite.MissingSchemaAction
            End Get
            Set(value As MissingSchemaAction)
                Sqlite.MissingSchemaAction = value
            End Set
        End Property

        Public Function Fill(dataSet As DataSet) As Integer
            Return Jet.Weiter(Function() Sqlite.Fill(dataSet))
        End Function

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Return Jet.Weiter(Function() Sqlite.Fill(dataSet, srcTable))
        End Function

        Public Function Fill(dataTable As DataTable) As Integer
            Return Jet.Weiter(Function() Sqlite.Fill(dataTable))
        End Function

        Public Function Update(dataSet As DataSet, srcTable As String) As Integer
            Return Jet.Weiter(Function() Sqlite.Update(dataSet, srcTable))
        End Function

        Public Function Update(dataTable As DataTable) As Integer
            Return Jet.Weiter(Function() Sqlite.Update(dataTable))
        End Function
    End Class

    ''' <summary>
    ''' Gives the adapter INSERT, UPDATE and DELETE commands from its SELECT, as long as it lives (the adapter
    ''' keeps it through its RowUpdating event).
    ''' </summary>
    Public Class OleDbCommandBuilder
        Private ReadOnly Sqlite As SqliteCommandBuilder

        Public Sub New(adapter As OleDbDataAdapter)
            Sqlite = New SqliteCommandBuilder(adapter.Sqlite)
        End Sub
    End Class

    Public Class OleDbException
        Inherits Common.DbException

        Public Sub New(message As String, innerException As Exception)
            MyBase.New(message, innerException)
        End Sub
    End Class

    Friend NotInheritable Class Jet
        Friend Shared Function NachSqlite(sql As String) As String
            Return Regex.Replace(sql, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
        End Function

        Friend Shared Function Weiter(Of T)(Aufruf As Func(Of T)) As T
            Try
                Return Aufruf()
            Catch ex As SqliteException
                Throw New OleDbException(ex.Message, ex)
            End Try
        End Function
    End Class

End Namespace
