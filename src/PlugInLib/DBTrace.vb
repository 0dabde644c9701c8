Imports System.Data.Common
Imports TORTERIO.XMLStructure

Namespace PlugInLib

    ''' <summary>Usage and error trace rows in the project database (table T_FM_TRACE).</summary>
    Public Class DBTrace

        Private Const InsertSql As String = "INSERT INTO T_FM_TRACE (UID, Application, Category, Action, Value, Details, Computer, CRDAT) VALUES (@uid, @application, @category, @action, @value, @details, @computer, @crdat)"

        ''' <param name="background">True writes on a worker thread, so the caller does not wait for the database.</param>
        Public Sub WriteLog(ds As TORTERIODataSource, userId As Integer, application As String, category As String, action As String, value As String, details As String, background As Boolean)
            Dim params As DbParameter() = {
                ds.GetNewParameter("@uid", userId),
                ds.GetNewParameter("@application", If(application, "")),
                ds.GetNewParameter("@category", If(category, "")),
                ds.GetNewParameter("@action", If(action, "")),
                ds.GetNewParameter("@value", If(value, "")),
                ds.GetNewParameter("@details", If(details, "")),
                ds.GetNewParameter("@computer", Environment.MachineName),
                ds.GetNewParameter("@crdat", DateTime.Now)}
            If background Then
                Task.Run(Sub()
                             Try
                                 ds.ExcecuteNonQuery(InsertSql, params)
                             Catch ex As Exception
                                 LogHandler.LogDebug(GetType(DBTrace), "Trace-Zeile konnte nicht geschrieben werden: " & ex.Message)
                             End Try
                         End Sub)
            Else
                ds.ExcecuteNonQuery(InsertSql, params)
            End If
        End Sub

    End Class

End Namespace
