Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>
''' Stand-in for the Access database engine (Jet/ACE OLE DB), which this machine does not have.
''' App.Mono.config registers this factory and points the data layer at it. It opens the file that
''' the OLE DB connection string names as a SQLite database and passes the SQL on, putting table
''' names that start with a digit in brackets, as Jet takes them (from 2018M1980 -> [2018M1980]).
''' The database password is ignored.
''' </summary>
Public NotInheritable Class AccessSqliteFactory
    Inherits DbProviderFactory

    Public Shared ReadOnly Instance As New AccessSqliteFactory

    Public Overrides Function CreateConnection() As DbConnection
        Return New AccessSqliteConnection
    End Function
End Class

Friend Class AccessSqliteConnection
    Inherits DbConnection

    Private ReadOnly sqlite As New SqliteConnection
    Private oleDbString As String = ""

    Public Overrides Property ConnectionString As String
        Get
            ' The getter returns the string exactly as set, password included, even after Open,
            ' whereas OleDbConnection drops the password from it once opened unless Persist
            ' Security Info is true.
            Return oleDbString
        End Get
        Set(ByVal value As String)
            oleDbString = value
            Dim oleDb As New DbConnectionStringBuilder With {.ConnectionString = value}
            ' Only Data Source is read from the OLE DB string, and backslashes become the
            ' platform's separator. Provider and User ID are ignored, so JET and ACE strings open
            ' alike, where OleDbConnection would load the named engine.
            Dim datei As String = CStr(oleDb("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            sqlite.ConnectionString = New SqliteConnectionStringBuilder With {.DataSource = datei, .FailIfMissing = True}.ConnectionString
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return sqlite.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return sqlite.DataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' Gives the SQLite library's version, not a Jet or ACE version as OleDbConnection
            ' would.
            Return sqlite.ServerVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return sqlite.State
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        sqlite.ChangeDatabase(databaseName)
    End Sub

    Public Overrides Sub Close()
        sqlite.Close()
    End Sub

    Public Overrides Sub Open()
        sqlite.Open()
    End Sub

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Return sqlite.BeginTransaction(isolationLevel)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New AccessSqliteCommand(sqlite.CreateCommand(), Me)
    End Function
End Class

Friend Class AccessSqliteCommand
    Inherits DbCommand

    Private Shared ReadOnly tabelleMitZiffer As New Regex("(?<=\b(from|join|into|update|table)\s+)(\d\w*)", RegexOptions.IgnoreCase)
    Private ReadOnly sqlite As SqliteCommand
    Private verbindung As DbConnection
    Private jetSql As String = ""

    Friend Sub New(ByVal sqlite As SqliteCommand, ByVal verbindung As DbConnection)
        Me.sqlite = sqlite
        Me.verbindung = verbindung
    End Sub

    Public Overrides Property CommandText As String
        Get
            Return jetSql
        End Get
        Set(ByVal value As String)
            jetSql = value
            sqlite.CommandText = tabelleMitZiffer.Replace(value, "[$2]")
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return sqlite.CommandTimeout
        End Get
        Set(ByVal value As Integer)
            sqlite.CommandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return sqlite.CommandType
        End Get
        Set(ByVal value As CommandType)
            sqlite.CommandType = value
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Get
            Return sqlite.UpdatedRowSource
        End Get
        Set(ByVal value As UpdateRowSource)
            sqlite.UpdatedRowSource = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return verbindung
        End Get
        Set(ByVal value As DbConnection)
            verbindung = value
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return sqlite.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return sqlite.Transaction
        End Get
        Set(ByVal value As DbTransaction)
            sqlite.Transaction = value
        End Set
    End Property

    Public Overrides Sub Cancel()
        sqlite.Cancel()
    End Sub

    Public Overrides Sub Prepare()
        sqlite.Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return sqlite.CreateParameter()
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return sqlite.ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return sqlite.ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return sqlite.ExecuteScalar()
    End Function
End Class
