' Carries out the system-year update step of a transfer for one client record. It checks that the
' connection, transaction and client data were supplied, writes trace entries on entry and exit,
' and hands the work to TransferUpdateDac.UpdateSystemNendo. The connection and transaction come
' from the caller, and nothing here commits, rolls back or closes them. The result object from the
' data-access layer is returned as it is.
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>システム年度更新ロジック</summary>
Public Class CmmTransferUpdateLogic : Inherits BusinessLogicBase

    ''' <summary>移転処理（システム年度更新）</summary>
    ''' <param name="user">必須：ログインユーザのユーザーコンテキスト情報</param>
    ''' <param name="con">必須：DBコネクション</param>
    ''' <param name="trans">必須：DBトランザクション</param>
    ''' <param name="userID">必須：（実行）ユーザー名</param>
    ''' <param name="jimushoID">引き継ぎ元事務所ID</param>
    ''' <param name="komon">必須：対象の顧問先データ</param>
    ''' <param name="newID">この移転処理で新規作成したID</param>
    ''' <return>処理結果データ</return>
    Public Function UpdateSystemNendo(ByVal user As UserContextData, _
                ByVal con As SqlClient.SqlConnection, _
                ByVal trans As SqlClient.SqlTransaction, _
                ByVal userID As String, _
                ByVal jimushoID As String, _
                ByVal komon As KomonsakiSelectData, _
                ByVal SubSystemID As String _
                , ByVal newID As Integer _
                , ByVal NewUpdflg As Boolean _
                , ByVal motoNaibuID As Integer _
                , ByVal tonenNaibuID As Integer _
                ) As TransferResultData

        Dim dac As New TransferUpdateDac
        Dim i As Integer

        Logger.Instance.WriteTrace(LogLevel.Info, "enter")
        Assert(con IsNot Nothing, "con は必須です。")
        Assert(trans IsNot Nothing, "trans は必須です。")
        Assert(komon IsNot Nothing, "komon は必須です。")
        ' Traces the client's internal ID, client ID and name, so that a failing transfer can be
        ' matched to its record in the log.
        Logger.Instance.WriteTrace(LogLevel.Info, "komon(" & i.ToString & "):[" & CStr(komon.NaibuID) & "][" & komon.KomonsakiID & "][" & komon.Name & "]")

        '--Mod 2010/12/22 ログインアカウント機能の影響
        Dim ret As TransferResultData _
                  = dac.UpdateSystemNendo(con, trans, user, komon _
                                          , SubSystemID _
                                          , newID _
                                          , NewUpdflg _
                                          , motoNaibuID _
                                          , tonenNaibuID _
                                          )

        ' No try block surrounds the data-access call, so an exception from it skips the "leave"
        ' trace and goes straight to the caller, which holds the transaction.
        Logger.Instance.WriteTrace(LogLevel.Info, "leave")
        Return ret
        '--End Mod 2010/12/22 ここまで
    End Function
End Class
