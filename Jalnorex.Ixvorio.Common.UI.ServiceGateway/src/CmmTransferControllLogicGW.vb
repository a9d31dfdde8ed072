Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

''' <summary>
''' 振替処理制御サービスゲートウェイ
''' </summary>
Public Class CmmTransferControllLogicGW
    Inherits ServiceGatewayBase

    '----------------------------------------------------------------------------------
    ' PG IDE で実装したメソッドを自動的に生成されたコード
    ' ※実装したメソッドは PG IDE にて削除されない限り残りさが保持される
    '----------------------------------------------------------------------------------
    ''' <summary>
    ''' 振替処理を実行する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="Data">振替処理の種類</param>
    ''' <returns>振替処理結果情報</returns>
    Public Function ExecTransfer(
       ByVal userContext As UserContextData,
       ByVal Data As TransferData) As TransferResultData
        ' Data is sent as given, and the result is converted to TransferResultData, so the
        ' server operation must return a compatible type.
        Return Me.Invoke(userContext, "ExecTransfer", Data)
    End Function
    ''' <summary>
    ''' 補助科目システムでデータが使用されているか問い合わせる
    ''' </summary>
    ''' <param name="targetKomon">調べたい処理区分番号</param>
    ''' <param name="subSystemID">問い合わせるシステムのID</param>
    ''' <returns>1件でもデータが入っていればTrue</returns>
    Public Function HasSubSystemDataUsed(
       ByVal userContext As UserContextData,
       ByVal targetKomon() As ShoriKbnCollection,
       ByVal subSystemID As String) As UserContextData
        ' The ShoriKbnCollection array is sent whole, followed by subSystemID.
        Return Me.Invoke(userContext, "HasSubSystemDataUsed", targetKomon, subSystemID)
    End Function
    ''' <summary>
    ''' 指定されたコード以外の配下の処理区情報を取得する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="jimushoID">所内番号</param>
    ''' <param name="naibuID">内部番号</param>
    Public Function GetKomonsakiInfo(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal naibuID As Integer) As DataSet
        ' jimushoID goes first in all three lookups. The second argument picks the lookup: an
        ' internal number, a komonsakiID string, or a parent's internal number.
        Return Me.Invoke(userContext, "GetKomonsakiInfo", jimushoID, naibuID)
    End Function

    ''' <summary>
    ''' 処理区コードを指定して、処理区情報を取得する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="jimushoID">所内番号</param>
    ''' <param name="komonsakiID">処理区ID</param>
    Public Function GetKomonsakiInfoByKomonsakiID(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal komonsakiID As String) As DataSet
        Return Me.Invoke(userContext, "GetKomonsakiInfoByKomonsakiID", jimushoID, komonsakiID)
    End Function

    ''' <summary>
    ''' 親の内部番号を指定して、処理区情報を取得する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="jimushoID">所内番号</param>
    ''' <param name="parentNaibuID">親の内部番号</param>
    Public Function GetKomonsakiInfoByParentNaibuID(ByVal userContext As UserContextData, ByVal jimushoID As String, ByVal parentNaibuID As Integer) As DataSet
        Return Me.Invoke(userContext, "GetKomonsakiInfoByParentNaibuID", jimushoID, parentNaibuID)
    End Function

    ''' <summary>
    ''' 月次締め完了チェック
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="TransferData">振替データ</param>
    ''' <returns>チェック結果</returns>
    '''<remarks>2012/08/06</remarks>
    Public Function TransferErrorChek( _
           ByVal userContext As UserContextData, _
           ByVal TransferData As TransferData) As Integer
        ' TransferErrorChek and GenyokinZandakaCheck return Integer, while ChoseigakuCheck,
        ' TsuukiCheck and CheckZaiShiwakeDenpyoZeroYen return Boolean, so read each result
        ' with its own type. The string keeps the spelling "Chek", which must match the
        ' server.
        Return Me.Invoke(userContext, "TransferErrorChek", TransferData)
    End Function

    ''' <summary>
    ''' 科目集計対象チェック
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="TransferData">振替データ</param>
    ''' <returns>チェック結果</returns>
    '''<remarks>2012/08/07</remarks>
    Public Function ChoseigakuCheck( _
           ByVal userContext As UserContextData, _
           ByVal TransferData As TransferData) As Boolean
        Return Me.Invoke(userContext, "ChoseigakuCheck", TransferData)
    End Function

    ''' <summary>
    ''' 現金の期間前残高チェック
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="TransferData">振替データ</param>
    ''' <returns>チェック結果</returns>
    '''<remarks>2012/08/24</remarks>
    Public Function GenyokinZandakaCheck( _
           ByVal userContext As UserContextData, _
           ByVal TransferData As TransferData) As Integer
        Return Me.Invoke(userContext, "GenyokinZandakaCheck", TransferData)
    End Function

    ''' <summary>
    ''' 通期（外貨）の期間前残高チェック
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="TransferData">振替データ</param>
    ''' <returns>チェック結果</returns>
    Public Function TsuukiCheck( _
           ByVal userContext As UserContextData, _
           ByVal TransferData As TransferData) As Boolean
        Return Me.Invoke(userContext, "TsuukiCheck", TransferData)
    End Function

    ''' <summary>
    ''' 前年度の内部番号かの確認をします。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="NaibuID">内部番号</param>
    ''' <returns>チェック結果</returns>
    '''<remarks>2013/04/11</remarks>
    Public Function CheckZennenNaibuID(ByVal userContext As UserContextData, _
                                       ByVal NaibuID As Integer) As Boolean
        ' Unlike the other checks here, this one sends an internal number rather than
        ' TransferData.
        Return Me.Invoke(userContext, "CheckZennenNaibuID", NaibuID)
    End Function

    ''' <summary>
    ''' 残高移行済みかどうかチェックを行います。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="TransferData">振替データ</param>
    ''' <returns>チェック結果</returns>
    '''<remarks>2014/06/30</remarks>
    Public Function CheckZaiProject(ByVal userContext As UserContextData, ByVal TransferData As TransferData) As ZaiPjTransferCheckData
        ' The result is converted to ZaiPjTransferCheckData rather than a plain flag, so
        ' callers read the outcome from its fields.
        Return Me.Invoke(userContext, "CheckZaiProject", TransferData)
    End Function

    ''' <summary>
    ''' 振替伝票の金額が“0"円ではない場合のチェックを行います。
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="transferData">振替データ</param>
    ''' <returns>チェック結果</returns>
    '''<remarks>2015/01/30</remarks>
    Public Function CheckZaiShiwakeDenpyoZeroYen(ByVal userContext As UserContextData, _
                                            ByVal transferData As TransferData) As Boolean
        Return Me.Invoke(userContext, "CheckZaiShiwakeDenpyoZeroYen", transferData)
    End Function

End Class
