' Stand-in for the maker's logging library, which no registry serves: only the members that the
' Scanning Station calls.

Namespace RenleTro.Logger

    Public Enum LogLevel
        Debug
        Information
        Notification
        [Error]
    End Enum

    ''' <summary>
    ''' A destination for log messages. It takes the messages at or above its own level.
    ''' </summary>
    Public MustInherit Class LoggerBase

        Public ReadOnly Level As LogLevel

        Protected Sub New(level As LogLevel)
            Me.Level = level
        End Sub

        Public MustOverride Sub Write(level As LogLevel, message As String, detail As String)

    End Class

    Public NotInheritable Class AppLogger

        Private Shared ReadOnly Loggers As New List(Of LoggerBase)

        Public Shared Sub Add(destination As LoggerBase)
            SyncLock Loggers
                Loggers.Add(destination)
            End SyncLock
        End Sub

        Public Shared Sub LogMsg(level As LogLevel, message As String, Optional detail As String = "")
            SyncLock Loggers
                For Each destination In Loggers
                    If level >= destination.Level Then destination.Write(level, message, detail)
                Next
            End SyncLock
        End Sub

        Public Shared Sub LogMsg(level As LogLevel, message As String, ex As Exception)
            LogMsg(level, message, ex.ToString())
        End Sub

    End Class

    ''' <summary>
    ''' Appends timestamped lines to Application.log in the program's folder.
    ''' </summary>
    Public Class FileLogger
        Inherits LoggerBase

        Public Shared ReadOnly LogFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Application.log")

        Public Sub New(level As LogLevel)
            MyBase.New(level)
        End Sub

        Public Overrides Sub Write(level As LogLevel, message As String, detail As String)
            File.AppendAllText(LogFile, String.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2} {3}{4}", Date.Now, level, message, detail, Environment.NewLine))
        End Sub

    End Class

    ''' <summary>
    ''' Writes entries to the given event log through System.Diagnostics.EventLog, creating the
    ''' source there when it is new.
    ''' </summary>
    Public Class WindowsEventLogLogger
        Inherits LoggerBase

        Private ReadOnly Source As String

        Public Sub New(level As LogLevel, source As String, logName As String)
            MyBase.New(level)
            Me.Source = source
            If Not EventLog.SourceExists(source) Then EventLog.CreateEventSource(source, logName)
        End Sub

        Public Overrides Sub Write(level As LogLevel, message As String, detail As String)
            Dim entryType = If(level = LogLevel.Error, EventLogEntryType.Error, EventLogEntryType.Information)
            EventLog.WriteEntry(Source, message & " " & detail, entryType)
        End Sub

    End Class

End Namespace
