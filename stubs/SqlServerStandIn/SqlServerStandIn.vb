' Stands in for SQL Server, which can't run here: an ADO.NET provider that hands each statement on to SQLite (Mono.Data.Sqlite).
Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.SqlServerStandIn

    ''' <summary>
    ''' Provider of a data source definition: Provider="SqlServerStandIn.SqlServerStandInFactory, Stubs"
    ''' (or the invariant name SqlServerStandIn where DbProviderFactories registers it).
    ''' </summary>
    Public NotInheritable Class SqlServerStandInFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New SqlServerStandInFactory

        Public Overrides Function CreateConnection() As DbConnection
            Return New StandInConnection
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New StandInCommand
        End Function

        Public Overrides Function CreateParameter() As DbParameter
            Return New SqliteParameter
        End Function
    End Class

    ''' <summary>
    ''' ConnectionString "Data Source=&lt;SQLite file&gt;[;Schema=&lt;T-SQL script&gt;]". A database without tables
    ''' gets the schema script (default Database/Schema.sql beside the program) on open.
    ''' </summary>
    Public Class StandInConnection
        Inherits DbConnection

        Friend ReadOnly Inner As New SqliteConnection
        Private pConnStr As String = ""
        Private pFile As String = ""

        Public Overrides Property ConnectionString As String
            Get
                Return pConnStr
            End Get
            Set(value As String)
                pConnStr = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Path.GetFileNameWithoutExtension(pFile)
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return pFile
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub Open()
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = pConnStr}
            pFile = Path.GetFullPath(CStr(b("Data Source")))
            Inner.ConnectionString = "Data Source=" & pFile & ";BinaryGUID=False"
            Inner.Open()
            Using cmd As New SqliteCommand("SELECT count(*) FROM sqlite_master WHERE type = 'table'", Inner)
                If CLng(cmd.ExecuteScalar()) > 0 Then Return
            End Using
            Dim schema = If(b.ContainsKey("Schema"), CStr(b("Schema")), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Database", "Schema.sql"))
            For Each batch In Regex.Split(File.ReadAllText(schema), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If batch.Trim() = "" OrElse Regex.IsMatch(batch, "\bCREATE\s+FUNCTION\b", RegexOptions.IgnoreCase) Then Continue For
                Using cmd As New StandInCommand With {.Connection = Me, .CommandText = batch}
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Inner.BeginTransaction()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New StandInCommand With {.Connection = Me}
        End Function
    End Class

    ''' <summary>Runs its T-SQL text on the connection's SQLite database after <see cref="TSql.Translate"/>.</summary>
    Public Class StandInCommand
        Inherits DbCommand

        Private ReadOnly pInner As New SqliteCommand
        Private pConnection As StandInConnection

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return pConnection
            End Get
            Set(value As DbConnection)
                pConnection = CType(value, StandInConnection)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return pInner.Parameters
            End Get
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return pInner.Transaction
            End Get
            Set(value As DbTransaction)
                pInner.Transaction = CType(value, SqliteTransaction)
            End Set
        End Property

        Public Overrides Sub Cancel()
            pInner.Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqliteParameter
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Ready().ExecuteNonQuery()
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Return Ready().ExecuteScalar()
        End Function

        ''' <summary>The rows are read at once; the reader carries no key information (as SqlClient's by default).</summary>
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Dim dt As New DataTable
            Using rd = Ready().ExecuteReader()
                For i = 0 To rd.FieldCount - 1
                    Dim name = rd.GetName(i), n = 0
                    While dt.Columns.Contains(If(n = 0, name, name & n))
                        n += 1
                    End While
                    dt.Columns.Add(If(n = 0, name, name & n), rd.GetFieldType(i))
                Next
                While rd.Read()
                    Dim values(rd.FieldCount - 1) As Object
                    rd.GetValues(values)
                    dt.Rows.Add(values)
                End While
            End Using
            Return dt.CreateDataReader()
        End Function

        Private Function Ready() As SqliteCommand
            pInner.Connection = pConnection.Inner
            Dim sql = TSql.Translate(CommandText)
            Dim m = TSql.IfExists.Match(sql)
            If m.Success Then
                pInner.CommandText = "SELECT EXISTS(" & m.Groups("cond").Value & ")"
                sql = m.Groups(If(CLng(pInner.ExecuteScalar()) <> 0, "then", "else")).Value
            End If
            pInner.CommandText = sql
            Return pInner
        End Function
    End Class

    ''' <summary>The T-SQL forms of the program's statements and schema script, rewritten for SQLite.</summary>
    Public Module TSql

        Friend ReadOnly IfExists As New Regex("^\s*if\s+exists\s*\((?<cond>.*?)\)\s*begin(?<then>.*?)\bend\s+else\s+begin(?<else>.*)\bend\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        Private ReadOnly CrossApplySplit As New Regex("CROSS\s+APPLY\s*\(\s*select\s+\*\s+from\s+spSplitString\s*\(([^,]+),\s*'(.)'\s*\)\s*\)\s*as\s+(\w+)", RegexOptions.IgnoreCase)

        Private ReadOnly Rules As String(,) = {
            {"\[dbo\]\.|\bdbo\.", ""},
            {"\bint\s+IDENTITY\s*\(\s*1\s*,\s*1\s*\)", "INTEGER"},
            {"\(\s*max\s*\)", ""},
            {"\bNEWID\s*\(\s*\)", "lower(hex(randomblob(4))||'-'||hex(randomblob(2))||'-'||hex(randomblob(2))||'-'||hex(randomblob(2))||'-'||hex(randomblob(6)))"},
            {"\bGETDATE\s*\(\s*\)", "datetime('now','localtime')"},
            {"\bISNULL\s*\(", "IFNULL("},
            {"=\s*'True'", "= 1"},
            {"=\s*'False'", "= 0"},
            {"\bsys\.tables\b", "(SELECT name FROM sqlite_master WHERE type = 'table')"}}

        Public Function Translate(sql As String) As String
            For i = 0 To Rules.GetUpperBound(0)
                sql = Regex.Replace(sql, Rules(i, 0), Rules(i, 1), RegexOptions.IgnoreCase)
            Next
            Dim m = CrossApplySplit.Match(sql)
            If m.Success Then
                Dim aliasName = m.Groups(3).Value
                Dim list = String.Format("replace(replace(ifnull({0},''),'\','\\'),'""','\""')", m.Groups(1).Value)
                sql = sql.Substring(0, m.Index) & String.Format("CROSS JOIN json_each('[""' || replace({0},'{1}','"",""') || '""]') AS {2}", list, m.Groups(2).Value, aliasName) & sql.Substring(m.Index + m.Length)
                sql = Regex.Replace(sql, "\b" & aliasName & "\.PNR\b", aliasName & ".value", RegexOptions.IgnoreCase)
            End If
            Return sql
        End Function
    End Module

End Namespace
