Imports System.IO

Namespace Global.RenleTro.Logger

    Public Enum LogLevel
        DEBUG_LVL = 0
        Verbose = 1
        Info = 2
        Warning = 3
        [Error] = 4
    End Enum

    Public Module LoggerConstants
        ''' <summary>Line break placed between a message and its detail.</summary>
        Public Const LEBRKR As String = vbCrLf
    End Module

    Public Interface ILogger
        ReadOnly Property Level As LogLevel
        Sub Write(level As LogLevel, line As String)
    End Interface

    ''' <summary>
    ''' Writes each line at or above its level to a log file beside the program.
    ''' </summary>
    Public Class FileLogger
        Implements ILogger

        Private ReadOnly m_Level As LogLevel
        Private ReadOnly m_Lock As New Object

        Public Sub New(level As LogLevel)
            m_Level = level
            Dim entry = Reflection.Assembly.GetEntryAssembly()
            Dim name As String = If(entry Is Nothing, "app", entry.GetName().Name)
            FileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name & ".log")
        End Sub

        Public ReadOnly Property FileName As String

        Public ReadOnly Property Level As LogLevel Implements ILogger.Level
            Get
                Return m_Level
            End Get
        End Property

        Public Sub Write(level As LogLevel, line As String) Implements ILogger.Write
            SyncLock m_Lock
                File.AppendAllText(FileName, String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1,-9} {2}{3}", Now, level, line, vbCrLf))
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' The program's log: every added logger gets the messages at or above its level;
    ''' LogMsgUncond writes to every logger whatever its level.
    ''' </summary>
    Public Class AppLogger
        Private Shared ReadOnly s_Loggers As New List(Of ILogger)

        Public Shared Sub Add(logger As ILogger)
            SyncLock s_Loggers
                s_Loggers.Add(logger)
            End SyncLock
        End Sub

        Public Shared Sub LogMsg(level As LogLevel, format As String, ParamArray args() As Object)
            Write(level, False, format, args)
        End Sub

        Public Shared Sub LogMsgUncond(level As LogLevel, format As String, ParamArray args() As Object)
            Write(level, True, format, args)
        End Sub

        Private Shared Sub Write(level As LogLevel, unconditional As Boolean, format As String, args() As Object)
            Dim line As String
            Try
                line = String.Format(format, args)
            Catch ex As FormatException
                ' More placeholders than arguments: keep the format and append what was given.
                line = format & " " & String.Join(" ", args)
            End Try
            SyncLock s_Loggers
                For Each sink In s_Loggers
                    If unconditional OrElse level >= sink.Level Then
                        Try
                            sink.Write(level, line)
                        Catch ex As IOException
                        End Try
                    End If
                Next
            End SyncLock
        End Sub
    End Class

End Namespace
