' Stand-in for the maker's logging library (namespace RenleTro.Logger): LogLevel, AppLogger,
' FileLogger and ActivityLogger, as the Unit Master program calls them.
Imports System.IO
Imports System.Reflection

Namespace RenleTro.Logger

    ''' <summary>Severity of a log line, lowest first. A FileLogger keeps lines at or above its level.</summary>
    Public Enum LogLevel
        Trace = 0
        Debug = 10
        Info = 20
        Informational = 21
        Important = 30
        Warning = 40
        [Error] = 50
        Errors = 51
        Error1 = 52
        Error2 = 53
        Exception = 60
        Exception_ = 61
        FatalError = 70
    End Enum

    ''' <summary>Where the log files go: beside the program, named after it.</summary>
    Friend NotInheritable Class LogFiles
        Friend Shared ReadOnly WriteLock As New Object()

        Friend Shared Function PathFor(suffix As String) As String
            Dim entry As Assembly = Assembly.GetEntryAssembly()
            Dim name As String = If(entry Is Nothing, "RenleTro", entry.GetName().Name)
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name & suffix)
        End Function

        Friend Shared Sub Append(file As String, line As String)
            SyncLock WriteLock
                System.IO.File.AppendAllText(file, line & Environment.NewLine)
            End SyncLock
        End Sub
    End Class

    ''' <summary>Writes the lines at or above its level to "program.log" beside the program.</summary>
    Public Class FileLogger
        Private ReadOnly _level As LogLevel
        Private ReadOnly _file As String

        Public Sub New(level As LogLevel)
            _level = level
            _file = LogFiles.PathFor(".log")
        End Sub

        Friend Sub Write(level As LogLevel, message As String)
            If level < _level Then Return
            LogFiles.Append(_file, String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}", DateTime.Now, level, message))
        End Sub
    End Class

    ''' <summary>Keeps the loggers the program adds and hands each message to all of them.</summary>
    Public NotInheritable Class AppLogger
        Private Shared ReadOnly _loggers As New List(Of FileLogger)

        Private Sub New()
        End Sub

        Public Shared Sub Add(sink As FileLogger)
            SyncLock _loggers
                _loggers.Add(sink)
            End SyncLock
        End Sub

        ''' <summary>Formats the message (String.Format only when arguments are given) and logs it.</summary>
        Public Shared Sub LogMsg(level As LogLevel, format As String, ParamArray args() As Object)
            Dim text As String = If(format, String.Empty)
            If args IsNot Nothing AndAlso args.Length > 0 Then
                Try
                    text = String.Format(text, args)
                Catch ex As FormatException
                    ' A logger must not throw into the caller's Catch block.
                    text = text & " " & String.Join(" | ", args)
                End Try
            End If
            Dim loggers As FileLogger()
            SyncLock _loggers
                loggers = _loggers.ToArray()
            End SyncLock
            For Each sink In loggers
                sink.Write(level, text)
            Next
        End Sub
    End Class

    ''' <summary>Writes timestamped activity lines to "program.activity.log" beside the program.</summary>
    Public NotInheritable Class ActivityLogger
        Private Sub New()
        End Sub

        Public Shared Sub Log(text As String)
            LogFiles.Append(LogFiles.PathFor(".activity.log"), String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1}", DateTime.Now, text))
        End Sub
    End Class

End Namespace
