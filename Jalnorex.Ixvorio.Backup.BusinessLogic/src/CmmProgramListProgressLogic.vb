' Supports the progress step of a backup, restore or delete run. It reads version rows for one
' subsystem and year through FwkVersionSystemDac, and writes one row into the program history log
' through CmmProgramListProgressDac. The read passes no connection from this class. The insert
' opens its own connection, switches it to PAP05LOGDB, and disposes of it afterwards. The insert
' stamps the row with the current local time of the running process rather than with a date
' supplied by the caller.
Imports System.Data.SqlClient

Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
''' <summary>
''' Contain business logic for [CmmProgramListProgress]
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmProgramListProgressLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' システムバージョン管理テーブルを検索し、取得したデータをDataSet化し返す
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <param name="SubSystemID">サブシステムＩＤ</param>
    ''' <param name="Nendo">年度</param>
    ''' <returns>検索結果のデータを格納したDataSetオブジェクト</returns>
    ''' <remarks>システムバージョン管理テーブルからデータを検索し、返す</remarks>
    Public Function GetFwkVersionSystemLogic(ByVal UserContext As Framework.Data.UserContextData, ByVal SubSystemID As String, ByVal Nendo As String) As FwkVersionSystemData
        '　DACクラスの初期化
        Dim fwkVersionSystemDac As New FwkVersionSystemDac

        ' SubSystemID and Nendo are passed on unchanged as strings, and the DAC result is returned
        ' as is.
        Return fwkVersionSystemDac.SelectSystemListSubNendo(UserContext, SubSystemID, Nendo, 0)
    End Function
    ''' <summary>
    ''' []テーブルの項目を登録する
    ''' </summary>
    ''' <param name="UserContext">ユーザコンテキスト情報</param>
    ''' <param name="JimushoID">事務所番号</param>
    ''' <param name="ProgramHistoryID">プログラム履歴ID</param>
    ''' <param name="BRKbn">BRKbn（0:Backup、1:Restore、2:Delete）</param>
    ''' <param name="SubSystemName">サブシステム名</param>
    ''' <param name="DisplayVersion">表示バージョン</param>
    ''' <param name="Revision">表示リビジョン</param>
    ''' <param name="Nendo">年度</param>
    ''' <param name="BackupDrive">バックアップ先ドライブ</param>
    ''' <param name="BackupDriveKind">[新規登録]時に選択した格納先ドライブ選択（0:HDD、1:FD）</param>
    ''' <param name="LastUpdateUserID">最終更新ユーザーID</param>
    ''' <returns>登録した行数　正常:1　異常:0</returns>
    Public Function InsertBackupProgramHistory(ByVal UserContext As Framework.Data.UserContextData, _
                                         ByVal JimushoID As String, _
                                         ByVal ProgramHistoryID As Integer, _
                                         ByVal BRKbn As String, _
                                         ByVal SubSystemName As String, _
                                         ByVal DisplayVersion As String, _
                                         ByVal Revision As String, _
                                         ByVal Nendo As Integer, _
                                         ByVal BackupDrive As String, _
                                         ByVal BackupDriveKind As String, _
                                         ByVal LastUpdateUserID As String) As Integer

        'DACクラスの初期化()
        Dim cmmProgramListProgressDac As New CmmProgramListProgressDac


        ' tran stays Nothing throughout, so the insert runs without an explicit transaction on
        ' this connection.
        Dim con As SqlConnection = Nothing
        Dim tran As SqlTransaction = Nothing

        'データベースに接続
        con = Framework.DataAccess.Connection.Create("Pap05DB")
        ' Create is called outside the Try, so if it throws, Finally never runs; there is also no
        ' connection to dispose of in that case. If Open fails, it is inside the Try, so the
        ' connection is still disposed of.
        Try
            con.Open()
            ' The history table lives in PAP05LOGDB. This call must follow Open, because
            ' ChangeDatabase needs an open connection.
            con.ChangeDatabase("PAP05LOGDB")

            ' Date.Now is read at the moment of this call, so the stored time reflects when the
            ' insert ran. The row count from the DAC is returned directly.
            Return cmmProgramListProgressDac.InsertBackupProgramHistory(JimushoID,
                                                            ProgramHistoryID, _
                                                            BRKbn, _
                                                            SubSystemName, _
                                                            DisplayVersion, _
                                                            Revision, _
                                                            Nendo, _
                                                            Date.Now, _
                                                            BackupDrive, _
                                                            BackupDriveKind, _
                                                            LastUpdateUserID, con, tran, 0)
        Catch ex As Exception
            ' The exception is rethrown; Finally disposes of the connection whether the insert
            ' succeeded or failed.
            Throw ex
        Finally
            '後始末
            If Not con Is Nothing Then
                '接続の破棄
                con.Dispose()
            End If

        End Try
    End Function
End Class
