Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

'----------------------------------------------------------------------------------
' PG IDE で実装したメソッドを自動的に生成
' ただし、実装したメソッドは PG IDE にて削除されないかぎり残り続きます）

Public Class CmmZaiSelectBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>
  ''' 共通部品用 処理区選択の初期選択処理区を取得する
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <returns>共通部品用 処理区選択の初期選択処理区情報</returns>
  Public Function GetZaiSelectData(
    ByVal userContext As UserContextData) _
  As ZaiSelectResultData
    ' Only the user context is sent, and the result is converted to ZaiSelectResultData.
    Return Me.Invoke(userContext, "GetZaiSelectData")
  End Function
  ''' <summary>
  ''' 共通部品用 処理区選択の前回選択処理区を記録する
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="PapwinID">プロジェクトID</param>
  Public Sub UpdateZaiSelectData(
        ByVal userContext As UserContextData, _
        ByVal PapwinID As Integer, _
        ByVal PapwinUnit As String, _
        ByVal KomonsakiName As String)
    ' The selection is sent as PapwinID, PapwinUnit and KomonsakiName in this order. The two
    ' strings can be swapped without a compile error.
    Me.Invoke(userContext, "UpdateZaiSelectData", PapwinID, PapwinUnit, KomonsakiName)
  End Sub

End Class
