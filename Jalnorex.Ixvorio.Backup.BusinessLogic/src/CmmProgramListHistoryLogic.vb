' Serves the backup/restore/delete history screen: it reads the history rows and three menu lists,
' deletes selected history entries, and turns a Shori name into the brKbn code. Both data methods
' open the "Pap05DB" connection and switch it to PAP05LOGDB. They then hand that connection to
' CmmBackupProgramHistoryDac and dispose of it in Finally. brKbn is the string "0", "1" or "2",
' matching the Shori values. Deleting runs inside one transaction; reading does not.
Imports System.Data.SqlClient

Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
''' <summary>
''' Contain business logic for [ Backup ]
''' </summary>
<ClassVersion("1.0.0")> _
Public Class CmmProgramListHistoryLogic
    Inherits BusinessLogicBase

    '[Backup]画面遷移元
    Public Enum Shori
        ''' <summary>
        ''' These values are the codes GetBRKbn returns. GetBRKbn matches on the member names
        ''' ("BACKUP", "RESTORE", "DELETE"), so renaming a member changes which input strings it
        ''' accepts.
        ''' </summary>
        BACKUP = 0
        RESTORE = 1
        DELETE = 2
    End Enum
    ''' <summary>
    ''' [バックアップ/リストア/削除履歴照会]画面の履歴リストを取得する
    ''' </summary>
    ''' <param name="userContext">ユーザーコンテキスト</param>
    ''' <param name="brKbn">
    ''' 0：バックアップ/　1：リストア/　2：削除
    ''' </param>
    Public Function GetProgramListHistoryData(ByVal userContext As Framework.Data.UserContextData, ByVal brKbn As String) As CmmBackupProgramHistoryData

        Dim cmmBackupProgramHistoryDac As New CmmBackupProgramHistoryDac
        Dim cmmBackupProgramHistoryData As New Data.CmmBackupProgramHistoryData
        ' Holds each DAC result in turn. The first call replaces this initial instance, and only
        ' one DataSet property is copied out of each result.
        Dim cmmBackupProgramHistoryLogData As New Data.CmmBackupProgramHistoryData

        Dim con As SqlConnection = Nothing
        Dim tran As SqlTransaction = Nothing

        Try
            con = Framework.DataAccess.Connection.Create("Pap05DB")
            con.Open()
            ' Every history and menu query runs against PAP05LOGDB. ChangeDatabase needs an open
            ' connection, so it must stay after Open.
            con.ChangeDatabase("PAP05LOGDB")
            ' tran stays Nothing, so the four reads below are not grouped in a transaction.
            '履歴テーブルのデータ取得
            cmmBackupProgramHistoryLogData = cmmBackupProgramHistoryDac.GetBackupProgramHistory(userContext.JimushoID, brKbn, con, tran, 0)
            ' Only the history DataSet is taken from this result; the other properties of the
            ' returned object are dropped when the next call overwrites the variable.
            cmmBackupProgramHistoryData.CmmBackupProgramHistoryDs = cmmBackupProgramHistoryLogData.CmmBackupProgramHistoryDs

            '年度メニュー
            cmmBackupProgramHistoryLogData = cmmBackupProgramHistoryDac.GetNendoMenu(userContext.JimushoID, brKbn, con, tran, 0)
            cmmBackupProgramHistoryData.CmmNendoMenuDS = cmmBackupProgramHistoryLogData.CmmNendoMenuDS

            'サブシステム"メニュー
            cmmBackupProgramHistoryLogData = cmmBackupProgramHistoryDac.GetSubSystemNameMenu(userContext.JimushoID, brKbn, con, tran, 0)
            cmmBackupProgramHistoryData.CmmSubSystemNameMenuDS = cmmBackupProgramHistoryLogData.CmmSubSystemNameMenuDS

            'ドライブ名"メニュー
            cmmBackupProgramHistoryLogData = cmmBackupProgramHistoryDac.GetBackupDriveKindMenu(userContext.JimushoID, brKbn, con, tran, 0)
            cmmBackupProgramHistoryData.CmmBackupDriveNameMenuDS = cmmBackupProgramHistoryLogData.CmmBackupDriveNameMenuDS

            Return cmmBackupProgramHistoryData

        Catch ex As Exception
            ' The exception is rethrown to the caller, and Finally still disposes of the
            ' connection.
            Throw ex
        Finally
            '後始末
            If Not con Is Nothing Then
                '接続の破棄
                con.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    '''　[Backup]テーブルの項目を削除する
    ''' </summary>
    ''' <param name="userContext">ユーザーコンテキスト</param>
    ''' <param name="programID">対象データ</param>
    ''' <param name="brKbn">
    ''' 0：バックアップ/　1：リストア/　2：削除
    ''' </param>
    Public Sub DeleteProgramListHistoryData(ByVal userContext As Framework.Data.UserContextData, ByVal programID As ArrayList, ByVal brKbn As String)

        Dim cmmBackupProgramHistoryDac As New CmmBackupProgramHistoryDac
        Dim con As SqlConnection = Nothing
        Dim tran As SqlTransaction = Nothing
        Dim i As Integer
        Try
            '接続の作成
            con = Framework.DataAccess.Connection.Create("Pap05DB")
            '接続を開く
            con.Open()
            ' The switch to PAP05LOGDB happens before BeginTransaction, so the transaction is on
            ' the log database.
            con.ChangeDatabase("PAP05LOGDB")
            'トランザクションの開始
            tran = con.BeginTransaction()
            ' This inner Try makes a failure in any single delete roll back every delete made in
            ' this call. An empty programID list commits a transaction that changes nothing.
            Try
                '削除処理実行
                For i = 0 To programID.Count - 1
                    ' Each element is converted with CType, so a non-numeric element throws here
                    ' and rolls back the earlier deletes. For example, programID {5, 8} gives two
                    ' DAC calls, both under tran.
                    cmmBackupProgramHistoryDac.DeleteCmmBackupProgramHistory(userContext.JimushoID, CType(programID(i), Integer), brKbn, con, tran, 0)
                Next

                'トランザクションのコミット
                tran.Commit()
            Catch ex As Exception
                'トランザクションのロールバック
                tran.Rollback()
                Throw ex
            End Try
        Catch ex As Exception
            ' This catches failures from Create, Open, ChangeDatabase or BeginTransaction, which
            ' happen before any transaction exists to roll back.
            Throw ex
        Finally
            '後始末
            If Not con Is Nothing Then
                '接続の破棄
                con.Dispose()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' 作業区分をbrkbnに変換する
    ''' </summary>
    ''' <param name="userContext">ユーザーコンテキスト</param>
    ''' <param name="shoriKbn">　
    ''' Shori.BACKUP / Shori.RESTORE / Shori.DELETE の名前</param>
    ''' <returns>brkbn　　0：バックアップ/　1;リストア/　2：削除 </returns>
    Public Function GetBRKbn(ByVal userContext As Framework.Data.UserContextData, ByVal shoriKbn As String) As String

        ' outputBrkbn is a String, so the Integer literals below are converted, for example
        ' "RESTORE" gives 1 and then "1". A shoriKbn that matches no Case leaves it Nothing, and
        ' Nothing is returned.
        Dim outputBrkbn As String
        Select Case shoriKbn
            Case Shori.RESTORE.ToString
                outputBrkbn = 1
            Case Shori.BACKUP.ToString
                outputBrkbn = 0
            Case Shori.DELETE.ToString
                outputBrkbn = 2
        End Select
        Return outputBrkbn

    End Function

End Class
