' Runs a table transfer for one komon record inside the caller's connection and transaction. Table
' names come from DataListLogic.GetDataList for the user's SubSystemID and SubSystemVersion with
' the argument "2". Each name is passed in list order to TransferUpdateDac.TransferCmmTable with
' komon.NaibuID and newID. No path sets a nonzero code: Code is set only after the loop, so a
' failing table call leaves by exception.
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

''' <summary>
''' テスト転送ロジック
''' テスト
''' </summary>
''' <remarks></remarks>
Public Class CmmTestTransferLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' テスト転送処理
    ''' </summary>
    ''' <param name="user">ユーザーコンテキストデータ</param>
    ''' <returns>転送結果情報(テスト):結果データ</returns>
    ''' <remarks></remarks>
    Public Function ExecTransfer(ByVal user As UserContextData, _
                                   ByVal con As SqlConnection, _
                                   ByVal trans As SqlTransaction, _
                                   ByVal komon As KomonsakiSelectData, _
                                   ByVal newID As Integer, _
                                   ByVal Setting As DataSet) As TransferResultData

        Dim result As New TransferResultData

        Logger.Instance.WriteTrace(LogLevel.TRACE, "enter")

        'パラメータチェック
        Assert(Not con Is Nothing, "con は必須です。")
        Assert(Not trans Is Nothing, "trans は必須です。")
        ' komon must be set because its fields are read in the trace line and its NaibuID in every
        ' transfer call.
        Assert(Not komon Is Nothing, "komon は必須です。")

        ' The loop is the first thing to assign this, so the trace below always logs 0 for it.
        Dim intClm As Integer

        '転送処理確認ログ
        Logger.Instance.WriteTrace(LogLevel.TRACE, "komon(" & intClm.ToString & "):[" & komon.NaibuID & "][" & komon.KomonsakiID & "][" & komon.Name & "][" & newID.ToString & "]")

        ' 対象テーブル一覧取得ロジック初期化
        Dim CmmTableList As DataListLogic = New DataListLogic
        ' An empty name list runs no transfers and still returns code 0.
        Dim DataName As String()

        ' 対象テーブル一覧取得
        DataName = CmmTableList.GetDataList(user, user.SubSystemID, user.SubSystemVersion, "2")

        '転送処理クラスの初期化
        Dim tf As New TransferUpdateDac
        '取得データ/テーブル名分データの処理を行う
        For intClm = 0 To DataName.Length - 1
            '転送処理　※本来はそのテーブル用に処理を記述
            tf.TransferCmmTable(con, trans, DataName(intClm), user, komon.NaibuID, newID)
        Next

        Logger.Instance.WriteTrace(LogLevel.TRACE, "leave")

        result.Code = 0
        result.Message = "正常。これはダミーです。"
        Return result
    End Function

End Class
