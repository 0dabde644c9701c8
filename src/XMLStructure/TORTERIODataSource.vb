Imports System.ComponentModel
Imports System.Data.Common

Namespace XMLStructure

    ''' <summary>
    ''' A project's database on ADO.NET. ProviderName is a DbProviderFactories invariant name
    ''' (System.Data.SqlClient by default) or the assembly-qualified name of a DbProviderFactory type
    ''' with a shared Instance field; ConnStr is that provider's connection string.
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class TORTERIODataSource

        Private pConnection As DbConnection
        Private pFactory As DbProviderFactory

        Public Property Name As String
        Public Property ProviderName As String = "System.Data.SqlClient"
        <Browsable(False)> Public Property ConnStr As String
        <DisplayName("Standard")> Public Property IsDefault As Boolean

        Public Shared Function Create(name As String, providerName As String, connStr As String, isDefault As Boolean) As TORTERIODataSource
            Dim ds As New TORTERIOSqlServerDS With {.Name = name, .ConnStr = connStr, .IsDefault = isDefault}
            If Not String.IsNullOrEmpty(providerName) Then ds.ProviderName = providerName
            Return ds
        End Function

        <Browsable(False)>
        Public ReadOnly Property Factory As DbProviderFactory
            Get
                If pFactory Is Nothing Then
                    Dim t As Type = If(ProviderName.Contains(","), Type.GetType(ProviderName, False), Nothing)
                    If t IsNot Nothing Then
                        pFactory = CType(t.GetField("Instance").GetValue(Nothing), DbProviderFactory)
                    Else
                        pFactory = DbProviderFactories.GetFactory(ProviderName)
                    End If
                End If
                Return pFactory
            End Get
        End Property

        ''' <summary>The open connection of this data source (opened on first use).</summary>
        <Browsable(False)>
        Public ReadOnly Property Connection As DbConnection
            Get
                OpenConnection()
                Return pConnection
            End Get
        End Property

        Public Sub OpenConnection()
            If pConnection Is Nothing Then
                pConnection = Factory.CreateConnection()
                pConnection.ConnectionString = ConnStr
            End If
            If pConnection.State <> ConnectionState.Open Then pConnection.Open()
        End Sub

        Public Sub CloseConnection()
            If pConnection IsNot Nothing Then pConnection.Close()
        End Sub

        Public Function GetNewParameter(name As String, value As Object) As DbParameter
            Dim p As DbParameter = Factory.CreateParameter()
            p.ParameterName = If(name.StartsWith("@"), name, "@" & name)
            p.Value = If(value, DBNull.Value)
            Return p
        End Function

        Private Function NewCommand(sql As String, params As DbParameter()) As DbCommand
            Dim cmd As DbCommand = Connection.CreateCommand()
            cmd.CommandText = sql
            If params IsNot Nothing Then cmd.Parameters.AddRange(params)
            Return cmd
        End Function

        Public Function RunQuery(sql As String, Optional params As DbParameter() = Nothing) As DataTable
            SyncLock Me
                Using cmd = NewCommand(sql, params), rd = cmd.ExecuteReader()
                    Dim dt As New DataTable
                    dt.Load(rd)
                    cmd.Parameters.Clear()
                    Return dt
                End Using
            End SyncLock
        End Function

        Public Sub ExcecuteNonQuery(sql As String, Optional params As DbParameter() = Nothing)
            SyncLock Me
                Using cmd = NewCommand(sql, params)
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                End Using
            End SyncLock
        End Sub

        ''' <summary>The first column of the first row; Nothing when there is no row or the value is NULL.</summary>
        Public Function GetValue(sql As String, Optional params As DbParameter() = Nothing) As Object
            SyncLock Me
                Using cmd = NewCommand(sql, params)
                    Dim v As Object = cmd.ExecuteScalar()
                    cmd.Parameters.Clear()
                    Return If(v Is DBNull.Value, Nothing, v)
                End Using
            End SyncLock
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The data source of a project's definition; SQL Server unless the definition names another provider.</summary>
    Public Class TORTERIOSqlServerDS : Inherits TORTERIODataSource
    End Class

End Namespace
