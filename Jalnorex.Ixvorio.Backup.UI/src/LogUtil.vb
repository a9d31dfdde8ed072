' Writes and maintains a comma-separated backup log in Shift_JIS, one line per entry holding a
' timestamp, destination, status and message. A single shared instance is created when the class
' is first used; its constructor builds the path from a registry setting and ensures an event
' source exists, which the methods use to report read, write or delete failures instead of
' throwing them. PutBackupLog appends entries, GetLogLastLineValue reads fields from the final
' line, and DeleteBeforeLog and PutLastReplaceLog read the whole file into an array and rewrite
' it. Line breaks in messages become tabs, so each entry occupies exactly one physical line, which
' the last-line logic relies on.
Imports System.IO

''' <summary>
''' ログ出力用ユーティリティクラスです
''' </summary>
''' <remarks></remarks>
Public Class LogUtil

#Region "Constractor"
    ''' <summary>
    ''' コンストラクタ(Singleton対応)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        'ログ出力ディレクトリの取得
        m_LogFilePath = Jalnorex.Ixvorio.Framework.Library.RegUtil.GetSettingString("ePAPFolder", "SystemInfo") + con_BackupLogFileName

        'イベントログに出力する場合の、EventLogNameの存在確認
        If System.Diagnostics.EventLog.SourceExists(con_EventLogName) = False Then
            ' The source is created only when missing, so the EventLog.WriteEntry calls in the
            ' catch blocks have a registered source to write under.
            System.Diagnostics.EventLog.CreateEventSource(con_EventLogName, "")
        End If

    End Sub


#End Region

#Region "Declaration & Variants"
    ''' <summary>
    ''' The constructor joins the registry folder value directly to this name without adding a
    ''' separator, so the setting must end with a path separator for the log to land inside that
    ''' folder.
    ''' </summary>
    Public Const con_BackupLogFileName As String = "DBBackup.log"
    Public Const con_EventLogName As String = "e-PAP BackupLogUtil"
    ''' <summary>
    ''' Every method reads the path through LogFilePath on each call, so setting that property
    ''' redirects all later reads, writes and deletes.
    ''' </summary>
    Private m_LogFilePath As String
    Private Const sepa As String = ","

    ''' <summary>
    ''' log出力列の定義です
    ''' </summary>
    ''' <remarks></remarks>
    Enum LogColNum As Integer
        ''' <summary>時間(yyyy/MM/dd HH:mm:ss)</summary>
        TimeStamp = 1
        ''' <summary>バックアップ先</summary>
        Backupsaki = 2
        ''' <summary>状態</summary>
        Status = 3
        ''' <summary>message</summary>
        Message = 4
        ''' <summary>1行</summary>
        Line = 9
    End Enum

    ''' <summary>
    ''' シングルトン(ログ出力解放まで1つのインスタンスを利用する)
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_LogUtil As New LogUtil


#End Region

#Region "Properties"
    ''' <summary>
    ''' インスタンス
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Instance() As LogUtil
        Get
            ' The Shared field is initialised with New LogUtil, so the private constructor runs
            ' when the type is first used and every caller receives this same instance.
            Return m_LogUtil
        End Get
    End Property


    ''' <summary>
    ''' ログファイル名
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    ''' <remarks>デフォルトは「DBBackup.log」</remarks>
    Public Property LogFilePath() As String
        Get
            Return m_LogFilePath
        End Get
        Set(ByVal Value As String)
            m_LogFilePath = Value
        End Set
    End Property


#End Region

#Region "Method"

    ''' <summary>
    ''' ログファイルに1行出力<br></br>
    ''' </summary>
    ''' <param name="format">書込み文字列(argを指定した場合はString.Formatと同様の形式で指定する)</param>
    ''' <param name="backupsaki">バックアップ先</param>
    ''' <param name="backupStatus">バックアップ状態</param>
    ''' <param name="arg">書込み文字列で使用する変数</param>
    ''' <remarks></remarks>
    Public Sub PutBackupLog(ByVal backupsaki As String, _
                                   ByVal backupStatus As String, _
                                   ByVal format As String, _
                                   ByVal ParamArray arg() As Object)
        Dim sw As System.IO.StreamWriter = Nothing

        Dim now As DateTime = DateTime.Now
        Dim sb As New System.Text.StringBuilder()
        ' The yyyy/MM/dd HH:mm:ss format contains no comma, which keeps the timestamp whole in the
        ' first field when GetLogLastLineValue splits the line.
        sb.Append(now.ToString("yyyy/MM/dd HH:mm:ss"))
        sb.Append(sepa)

        'バックアップ先の追加
        If backupsaki <> "" Then
            sb.Append(backupsaki)
        End If
        ' The separator is written even when a field is empty, so every line has at least four
        ' fields; an entry with no destination looks like "timestamp,,OK,message".
        sb.Append(sepa)

        'バックアップ状態の追加
        If backupStatus <> "" Then
            sb.Append(backupStatus)
        End If
        sb.Append(sepa)

        'メッセージの整形及び項目分(TAB区切り)の生成
        If arg.Length = 0 Then
            ' Without arguments the text is appended literally, so braces in a plain message are
            ' not read as format items; with arguments AppendFormat fills {0}, {1} and so on.
            sb.Append(format.Replace(vbCrLf, vbTab))
        Else
            sb.AppendFormat(format.Replace(vbCrLf, vbTab), arg)
        End If

        '改行
        sb.Append(vbCrLf)

        'ファイル出力
        Dim logFile As String = LogFilePath
        ' The directory is created first so the initial write into a new folder can succeed.
        Dim logFileInfo As System.IO.FileInfo = New System.IO.FileInfo(logFile)
        If Not System.IO.Directory.Exists(logFileInfo.DirectoryName) Then
            System.IO.Directory.CreateDirectory(logFileInfo.DirectoryName)
        End If
        Try
            ' Opened in append mode with Shift_JIS, the same encoding the readers use; a write
            ' failure is logged to the event log and not passed to the caller.
            sw = New System.IO.StreamWriter(logFile, True, System.Text.Encoding.GetEncoding("Shift_JIS"))
            sw.Write(sb)
        Catch ex As System.Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの書き込みに失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            If Not sw Is Nothing Then sw.Close()
        End Try

    End Sub

    ''' <summary>
    ''' ログファイルのうち末尾にある行を取得するメソッドです。
    ''' </summary>
    ''' <param name="logCol">取得する列</param>
    ''' <returns>末尾の行の指定された列の値</returns>
    ''' <remarks></remarks>
    Public Function GetLogLastLineValue(ByVal logCol As LogColNum) As String
        Dim sr As System.IO.StreamReader
        Dim buf As String = ""
        Dim logarray() As String = Nothing
        Dim TmpLine As Integer = Nothing
        Dim strline As String = ""

        TmpLine = 0
        'ログファイルの存在確認
        If Not File.Exists(LogFilePath) Then Return ""

        Try
            sr = New System.IO.StreamReader(LogFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
            buf = sr.ReadLine()
            While Not buf Is Nothing
                ' The array grows by one per line, so after the loop TmpLine equals the line count
                ' and TmpLine - 1 indexes the last line.
                ReDim Preserve logarray(TmpLine)
                logarray(TmpLine) = buf
                buf = sr.ReadLine()
                TmpLine += 1
            End While
        Catch ex As System.Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの読み込みに失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            If Not sr Is Nothing Then sr.Close()
            sr = Nothing
        End Try
        ' An empty file leaves logarray Nothing, giving an empty result.
        If logarray Is Nothing OrElse logarray.Length = 0 Then Return ""

        strline = logarray(TmpLine - 1)
        Dim retStr As String = ""
        Try
            Select Case logCol
                Case LogColNum.TimeStamp
                    ' CType turns the one-character string into a Char array, so Split cuts on
                    ' commas.
                    Dim spstr() As String = strline.Split(CType(",", Char()))
                    retStr = spstr(0)
                Case LogColNum.Backupsaki, LogColNum.Status, LogColNum.Message
                    Dim spstr() As String = strline.Split(CType(",", Char()))
                    ' LogColNum values equal 1-based column positions, so logCol - 1 is the array
                    ' index; a line with fewer fields than the requested column yields "".
                    If spstr.Length >= logCol Then
                        ' Only the message may contain commas, so for Message every piece from
                        ' index 3 onward is rejoined: "T,D,OK,copied,3 files" splits into five
                        ' parts and returns "copied,3 files".
                        If logCol = LogColNum.Message AndAlso spstr.Length > 4 Then
                            ' ログ本文にカンマ区切りの場合は、2件以上でも表示する
                            For idx As Integer = LogColNum.Message - 1 To spstr.Length - 1
                                ' 念のためカンマ区切りにして結合
                                If retStr <> "" Then retStr += ","
                                retStr += spstr(idx)
                            Next
                        Else
                            retStr = spstr(logCol - 1)
                        End If
                    Else
                        retStr = ""
                    End If
                Case LogColNum.Line
                    ' Line (9) is not a column; it returns the whole last line unsplit.
                    retStr = strline
            End Select

        Catch ex As System.Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの値の取得に失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            logarray = Nothing
        End Try
        Return retStr

    End Function

    ''' <summary>
    '''     ログファイルを削除します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DelLogFIle()
        Try
            ' File.Delete does not fail when the file is already absent; other failures are sent
            ' to the event log.
            System.IO.File.Delete(LogFilePath)
        Catch ex As Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの削除に失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    '''     指定した行までの行をログファイルから削除します。
    ''' </summary>
    ''' <param name="ArgDelLine">この行(を含む)までを削除する行の内容</param>
    ''' <remarks></remarks>
    Public Sub DeleteBeforeLog(ByVal ArgDelLine As String)
        Dim sr As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter
        Dim buf As String = ""
        Dim logarray() As String = Nothing
        Dim count As Integer = Nothing
        Dim joinFlg As Boolean = False

        count = 0
        joinFlg = False
        Try
            'ログファイルの存在確認
            If Not File.Exists(LogFilePath) Then Return

            joinFlg = False
            sr = New System.IO.StreamReader(LogFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
            ' The test comes before ReadLine, so the final Nothing is processed too. Lines are
            ' collected only after the first line exactly equal to ArgDelLine, and that line
            ' itself is dropped.
            While Not buf Is Nothing
                buf = sr.ReadLine()

                If joinFlg = True Then
                    ReDim Preserve logarray(count)
                    logarray(count) = buf
                    count += 1
                Else
                    If ArgDelLine.Equals(buf) = True Then
                        joinFlg = True
                    End If
                End If

            End While
        Catch ex As System.Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの読み込みに失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            If Not sr Is Nothing Then sr.Close()
            sr = Nothing
        End Try

        '-----------------------------------------
        'ログファイルにログ出力
        '-----------------------------------------
        If logarray Is Nothing Then Return
        ' If no line matched, logarray stays Nothing and the file is untouched; if the match was
        ' the last line, logarray holds only the trailing Nothing and the file is rewritten empty.
        If logarray.Length <= 0 Then Return

        Try
            ' Overwrite mode; the trailing Nothing and any blank lines are skipped, so blank lines
            ' after the marker are removed as well.
            sw = New System.IO.StreamWriter(LogFilePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

            For count = 0 To logarray.Length - 1
                If logarray(count) IsNot Nothing AndAlso logarray(count).Trim.Length > 0 Then
                    sw.WriteLine(logarray(count))
                End If
            Next

        Catch ex As Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの書き込みに失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            If Not sw Is Nothing Then sw.Close()
            sw = Nothing
        End Try
    End Sub

    ''' <summary>
    '''     ログファイルの最終行を、ログで置き換えます
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PutLastReplaceLog(ByVal backupsaki As String, _
                            ByVal backupStatus As String, _
                            ByVal format As String)
        Dim sr As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter
        Dim buf As String = ""
        Dim logarray() As String = Nothing
        Dim count As Integer = Nothing
        Dim joinFlg As Boolean = False

        count = 0
        joinFlg = False
        Try
            'ログファイルの存在確認
            If Not File.Exists(LogFilePath) Then Return

            joinFlg = False
            sr = New System.IO.StreamReader(LogFilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))
            While Not buf Is Nothing
                buf = sr.ReadLine()
                ' Unlike GetLogLastLineValue, the final Nothing from ReadLine is stored as well,
                ' so the array ends with one Nothing after the real lines.
                ReDim Preserve logarray(count)
                logarray(count) = buf
                count += 1
            End While
        Catch ex As System.Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの読み込みに失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            If Not sr Is Nothing Then sr.Close()
            sr = Nothing
        End Try

        '-----------------------------------------
        'ログファイルにログ出力
        '-----------------------------------------
        If logarray Is Nothing Then Return
        ' An empty file gives an array holding only Nothing, length 1, so there is no last line to
        ' replace and nothing is rewritten.
        If logarray.Length <= 1 Then Return

        Dim replaceString As String = ""

        Dim now As DateTime = DateTime.Now
        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()
        ' The replacement uses the same field layout as PutBackupLog but takes no format
        ' arguments, so format is inserted literally.
        replaceString = now.ToString("yyyy/MM/dd HH:mm:ss")
        replaceString += ","

        'バックアップ先の追加
        If backupsaki <> "" Then
            replaceString += backupsaki
        End If
        replaceString += ","

        'バックアップ状態の追加
        If backupStatus <> "" Then
            replaceString += backupStatus
        End If
        replaceString += ","

        'メッセージの整形及び項目分(TAB区切り)の生成
        replaceString += format.Replace(vbCrLf, vbTab)

        ' Length - 2 skips the trailing Nothing: a three-line file gives a four-element array, and
        ' element 2, the third line, is replaced.
        logarray(logarray.Length() - 2) = replaceString

        Try
            ' The whole file is rewritten from the array, with Nothing and blank entries skipped.
            sw = New System.IO.StreamWriter(LogFilePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

            For count = 0 To logarray.Length - 1
                If logarray(count) IsNot Nothing AndAlso logarray(count).Trim.Length > 0 Then
                    sw.WriteLine(logarray(count))
                End If
            Next

        Catch ex As System.Exception
            System.Diagnostics.EventLog.WriteEntry(con_EventLogName, LogFilePath + "ファイルの書き込みに失敗しました。" + vbCrLf + vbCrLf + ex.Message)
        Finally
            If Not sw Is Nothing Then sw.Close()
            sw = Nothing
        End Try
    End Sub

#End Region

End Class
