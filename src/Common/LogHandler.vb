Imports System.Collections.Concurrent

''' <summary>
''' Central logging on log4net (configured by InitLogging). Every entry is also raised as the
''' Log event; ShowError/ShowInfo show a message box as well.
''' </summary>
Public Class LogHandler

    Public Enum LogLevel
        Debug
        Info
        Errors
        ConsistencyErrors
    End Enum

    Public Enum LogAction
        None
        ShowMessage
    End Enum

    Public Shared Event Log(loglevel As LogLevel, action As LogAction, src As Type, msg As String, title As String, ex As Exception)

    Private Shared ReadOnly PerfCounters As New ConcurrentDictionary(Of String, PerfCounter)(StringComparer.OrdinalIgnoreCase)

    Private Class PerfCounter
        Public ReadOnly Watch As Stopwatch = Stopwatch.StartNew()
        Public LastMs As Long
    End Class

    Private Shared Sub Write(level As LogLevel, action As LogAction, src As Type, msg As String, title As String, ex As Exception)
        If src Is Nothing Then src = GetType(LogHandler)
        Dim logger = log4net.LogManager.GetLogger(src)
        Select Case level
            Case LogLevel.Debug : logger.Debug(msg, ex)
            Case LogLevel.Info : logger.Info(msg, ex)
            Case Else : logger.Error(msg, ex)
        End Select
        Try
            RaiseEvent Log(level, action, src, msg, title, ex)
        Catch
        End Try
    End Sub

    Public Shared Sub LogDebug(src As Type, msg As String)
        Write(LogLevel.Debug, LogAction.None, src, msg, Nothing, Nothing)
    End Sub

    Public Shared Sub LogInfo(src As Type, msg As String)
        Write(LogLevel.Info, LogAction.None, src, msg, Nothing, Nothing)
    End Sub

    Public Shared Sub LogError(src As Type, msg As String, Optional ex As Exception = Nothing)
        Write(LogLevel.Errors, LogAction.None, src, msg, Nothing, ex)
    End Sub

    Public Shared Sub ShowError(src As Type, msg As String, Optional ex As Exception = Nothing)
        ShowError(src, msg, Nothing, ex)
    End Sub

    Public Shared Sub ShowError(src As Type, msg As String, title As String, Optional ex As Exception = Nothing)
        If String.IsNullOrEmpty(title) Then title = "Fehler"
        Write(LogLevel.Errors, LogAction.ShowMessage, src, msg, title, ex)
        Dim text = msg
        If ex IsNot Nothing AndAlso (text Is Nothing OrElse Not text.Contains(ex.Message)) Then text &= vbNewLine & ex.Message
        MessageBox.Show(text, title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Public Shared Sub ShowInfo(src As Type, msg As String)
        Write(LogLevel.Info, LogAction.ShowMessage, src, msg, "Information", Nothing)
        MessageBox.Show(msg, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>Starts (or restarts) a named stopwatch for LogPerfInfo.</summary>
    Public Shared Sub CreatePerfCounter(name As String)
        PerfCounters(name) = New PerfCounter()
    End Sub

    Public Shared Sub DestroyPerfCounter(name As String)
        Dim counter As PerfCounter = Nothing
        If PerfCounters.TryRemove(name, counter) Then
            LogDebug(GetType(LogHandler), String.Format("Perf [{0}] gesamt: {1} ms", name, counter.Watch.ElapsedMilliseconds))
        End If
    End Sub

    ''' <summary>Logs msg with the time since the counter was created and since its last entry.</summary>
    Public Shared Sub LogPerfInfo(src As Type, counterName As String, msg As String)
        Dim counter As PerfCounter = Nothing
        If PerfCounters.TryGetValue(counterName, counter) Then
            Dim now = counter.Watch.ElapsedMilliseconds
            Dim delta = now - counter.LastMs
            counter.LastMs = now
            LogDebug(src, String.Format("Perf [{0}] {1}: {2} ms (+{3} ms)", counterName, msg, now, delta))
        Else
            LogDebug(src, String.Format("Perf [{0}] {1}", counterName, msg))
        End If
    End Sub

    ''' <summary>Runs action and logs how long it took. An exception is logged and, if rethrow, passed on.</summary>
    Public Shared Sub LogPerfInfoSection(action As Action, src As Type, counterName As String, sectionName As String, Optional rethrow As Boolean = True)
        Dim watch = Stopwatch.StartNew()
        Try
            action()
            LogDebug(src, String.Format("Perf [{0}] {1}: {2} ms", counterName, sectionName, watch.ElapsedMilliseconds))
        Catch ex As Exception
            LogError(src, String.Format("Perf [{0}] {1} fehlgeschlagen nach {2} ms", counterName, sectionName, watch.ElapsedMilliseconds), ex)
            If rethrow Then Throw
        End Try
    End Sub

End Class

Namespace Common
    ''' <summary>Lets "Common.LogHandler" resolve here rather than to System.Data.Common.</summary>
    Public Class LogHandler
        Inherits TORTERIO.LogHandler
    End Class
End Namespace
