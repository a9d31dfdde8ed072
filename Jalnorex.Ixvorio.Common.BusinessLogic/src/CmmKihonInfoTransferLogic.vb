' Implements a transfer step that checks its inputs, writes trace entries and returns a fixed
' result without touching the database. ExecTransfer asserts that the connection, transaction and
' client selection are present. It logs the selected client's NaibuID, KomonsakiID and Name,
' blocks the calling thread for five seconds and then reports code 0 with a fixed message. The
' connection and transaction are only checked for presence and are never used.
Option Strict On
Option Explicit On

Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>
''' 基本情報転送ビジネスロジック
''' </summary>
''' <remarks>
''' </remarks>
Public Class CmmKihonInfoTransferLogic
    Inherits BusinessLogicBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' ExecTransfer --- 転送
    ''' </summary>
    ''' <param name="user">ユーザーコンテキストデータ</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="komon">顧問先選択データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecTransfer(ByVal user As UserContextData, _
                                 ByVal con As SqlClient.SqlConnection, _
                                 ByVal trans As SqlClient.SqlTransaction, _
                                 ByVal komon As Framework.Data.KomonsakiSelectData) As TransferResultData

        Dim i As Integer

        ' 戻り値
        Dim info As New TransferResultData

        Logger.Instance.WriteTrace(Framework.Library.LogLevel.Trace, "enter")

        ' 事前条件の検査
        ' アサーションとは、プログラム上の前提条件をあらかじめ入力しておくものです
        Assert(Not con Is Nothing, "con は必須です。")
        Assert(Not trans Is Nothing, "trans は必須です。")
        Assert(Not komon Is Nothing, "komon は必須です。")


        ' --> START 機密情報ログ出力 20110517
        ' komon(*):[*][*][*]
        Logger.Instance.WriteTrace(Framework.Library.LogLevel.Trace, "komon(" & i.ToString & "):[" & komon.NaibuID & "][" & komon.KomonsakiID & "][" & komon.Name & "]")
        ' <-- END 機密情報ログ出力 20110517

        ' スレッドを 5 秒間、スリープ状態にして処理をダミーにする
        System.Threading.Thread.Sleep(5000)

        Logger.Instance.WriteTrace(Framework.Library.LogLevel.Trace, "leave")

        ' また、このようにしてリターンデータを作ります
        info.Code = 0
        info.Message = "正常。これはダミーです。"

        Return info

    End Function


End Class
