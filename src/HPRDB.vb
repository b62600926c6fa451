''' <summary>
''' Data layer: the program's connections to its Access databases through ADO.NET's OLE DB
''' provider. The setting OleDbProvider of the config file may name another factory's invariant.
''' </summary>
Namespace HPRDB

    Friend Enum serverTyp
        ACCESS
    End Enum

    Friend Class providerFactory
        ''' <summary>
        ''' JET opens .mdb and .hpr files, OLEDB (the ACE engine) opens .accdb files.
        ''' </summary>
        Friend Enum AdoNetProvider
            JET
            OLEDB
        End Enum
    End Class

    Friend Module Datenbank
        ''' <summary>
        ''' Provider by file extension without the dot, filled by PrConst.init.
        ''' </summary>
        Friend provider As New Collection

        Friend Function getProvider(ByVal datei As String) As providerFactory.AdoNetProvider
            Return provider(IO.Path.GetExtension(datei).TrimStart("."c))
        End Function
    End Module

    Friend Class clsLogin
        Private ReadOnly user, password, database As String
        Private ReadOnly art As providerFactory.AdoNetProvider

        ''' <summary>
        ''' server, katalog, and the two switches are taken as the callers pass them; an Access
        ''' file needs none of them.
        ''' </summary>
        Friend Sub New(ByVal user As String, ByVal password As String, ByVal server As String, ByVal database As String,
                       ByVal provider As providerFactory.AdoNetProvider, ByVal katalog As String,
                       ByVal schalter1 As Boolean, ByVal schalter2 As Boolean)
            Me.user = user
            Me.password = password
            Me.database = database
            art = provider
        End Sub

        Friend Function GetConn() As clsConn
            Return New clsConn With {.Provider = art}
        End Function

        Friend Function GetConnStr() As String
            Dim b As New Common.DbConnectionStringBuilder
            b("Provider") = If(art = providerFactory.AdoNetProvider.JET, "Microsoft.Jet.OLEDB.4.0", "Microsoft.ACE.OLEDB.12.0")
            b("Data Source") = database
            b("User ID") = user
            b("Jet OLEDB:Database Password") = password
            Return b.ConnectionString
        End Function
    End Class

    Friend Class clsConn
        Friend Provider As providerFactory.AdoNetProvider
        Friend ReadOnly server As serverTyp = serverTyp.ACCESS
        Private verbindung As Common.DbConnection

        Friend Sub SetConn(ByVal connStr As String)
            Dim invariant As String = Configuration.ConfigurationManager.AppSettings("OleDbProvider")
            verbindung = Common.DbProviderFactories.GetFactory(If(invariant, "System.Data.OleDb")).CreateConnection()
            verbindung.ConnectionString = connStr
        End Sub

        Friend ReadOnly Property isClosed As Boolean
            Get
                Return verbindung.State = ConnectionState.Closed
            End Get
        End Property

        Friend Sub CloseConn()
            verbindung.Close()
        End Sub

        Friend Function befehl(ByVal sql As String) As Common.DbCommand
            If isClosed Then verbindung.Open()
            Dim cmd As Common.DbCommand = verbindung.CreateCommand()
            cmd.CommandText = sql
            Return cmd
        End Function

        ''' <summary>
        ''' Runs a statement that returns no rows. schalter is taken as the callers pass it.
        ''' </summary>
        Friend Sub CallSQL(ByVal sql As String, ByVal schalter As Boolean, ByVal leaveOpen As Boolean)
            Try
                befehl(sql).ExecuteNonQuery()
            Finally
                If Not leaveOpen Then CloseConn()
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Runs a select and holds its rows as a table named tableName.
    ''' </summary>
    Friend Class clsMultiDS
        Private ReadOnly ds As New DataSet
        Private ReadOnly sql As String
        Private ReadOnly conn As clsConn

        ''' <summary>
        ''' The connection stays open only with leaveOpen. schalter and zusatz are taken as the
        ''' callers pass them (False, Nothing).
        ''' </summary>
        Friend Sub New(ByVal sql As String, ByVal tableName As String, ByVal conn As clsConn, ByVal schalter As Boolean,
                       Optional ByVal zusatz As Object = Nothing, Optional ByVal leaveOpen As Boolean = False)
            Me.sql = sql
            Me.conn = conn
            Try
                Using leser As Common.DbDataReader = conn.befehl(sql).ExecuteReader()
                    ds.Tables.Add(tableName).Load(leser)
                End Using
            Finally
                If Not leaveOpen Then conn.CloseConn()
            End Try
        End Sub

        Friend Function DataTable(ByVal name As String) As Data.DataTable
            Return ds.Tables(name)
        End Function

        Friend Function get_DataTable(ByVal name As String) As Data.DataTable
            Return DataTable(name)
        End Function

        ''' <summary>
        ''' The schema of the select (one row per column), keyed by ColumnName.
        ''' </summary>
        Default Friend ReadOnly Property Item(ByVal tableName As String, ByVal leaveOpen As Boolean) As Data.DataTable
            Get
                Try
                    Using leser As Common.DbDataReader = conn.befehl(sql).ExecuteReader(CommandBehavior.SchemaOnly)
                        Dim schema As Data.DataTable = leser.GetSchemaTable()
                        schema.PrimaryKey = {schema.Columns("ColumnName")}
                        Return schema
                    End Using
                Finally
                    If Not leaveOpen Then conn.CloseConn()
                End Try
            End Get
        End Property
    End Class

End Namespace
