Imports System.IO

Namespace Library

    ''' <summary>
    ''' Log levels. The code spells several levels more than one way; each spelling is here and
    ''' spellings of one level share its value. (VB ignores case, so ERROR also answers Error,
    ''' and C# writes LogLevel.ERROR.)
    ''' </summary>
    Public Enum LogLevel
        Trace = 0
        Debug = 1
        Info = 2
        Information = 2
        Warn = 3
        Warning = 3
        [ERROR] = 4
        Err = 4
        ERROR1 = 4
        Error_ = 4
        Errors = 4
        ErrorWarn = 4
        Exception = 4
        Fatal = 5
        CRITICAL = 5
        Scream = 5
    End Enum

    ''' <summary>
    ''' The program log: one line per entry, appended to
    ''' %APPDATA%\JalnorexSoftware\ePAP\Log\ePAP_yyyyMMdd.log.
    ''' </summary>
    Public Class Logger

        Private Shared ReadOnly _instance As New Logger()
        Private ReadOnly _lock As New Object()

        Public Shared ReadOnly Property Instance As Logger
            Get
                Return _instance
            End Get
        End Property

        Private Sub New()
        End Sub

        ''' <summary>The folder the log files are written to.</summary>
        Public ReadOnly Property LogFolder As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "JalnorexSoftware", "ePAP", "Log")
            End Get
        End Property

        ''' <summary>Writes a message; args, when given, fill its {0}, {1}, ...</summary>
        Public Sub WriteLine(ByVal level As LogLevel, ByVal message As String, ByVal ParamArray args As Object())
            If args IsNot Nothing AndAlso args.Length > 0 Then message = String.Format(message, args)
            Write(level, message)
        End Sub

        ''' <summary>Writes a message, and a detail (an exception's text) on the lines after it.</summary>
        Public Sub WriteTrace(ByVal level As LogLevel, ByVal message As String, Optional ByVal detail As String = Nothing)
            Write(level, If(detail Is Nothing, message, message & Environment.NewLine & detail))
        End Sub

        Private Sub Write(ByVal level As LogLevel, ByVal message As String)
            Dim now As DateTime = DateTime.Now
            Dim line As String = String.Format("{0:yyyy/MM/dd HH:mm:ss.fff} [{1}] {2}", now, level, message)
            SyncLock _lock
                Try
                    Directory.CreateDirectory(LogFolder)
                    File.AppendAllText(Path.Combine(LogFolder, "ePAP_" & now.ToString("yyyyMMdd") & ".log"), line & Environment.NewLine)
                Catch ex As IOException
                    System.Diagnostics.Trace.WriteLine(line)
                Catch ex As UnauthorizedAccessException
                    System.Diagnostics.Trace.WriteLine(line)
                End Try
            End SyncLock
        End Sub

    End Class

End Namespace
