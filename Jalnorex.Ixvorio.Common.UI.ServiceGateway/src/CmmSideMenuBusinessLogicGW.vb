Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' サイドメニューサービス
''' (calls CmmSideMenuBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmSideMenuBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>サイドメニュー情報の取得</summary>
  Public Function GetSideMenuInfoData(ByVal userContext As UserContextData) As CmmSideMenuInfoData
    ' Only userContext is passed. The typed CmmSideMenuInfoData that comes back is the same type
    ' the insert and update calls send.
    Return Me.Invoke(userContext, "GetSideMenuInfoData")
  End Function

  ''' <summary>サイドメニュー情報の登録</summary>
  Public Function InsertSideMenuInfoData(ByVal userContext As UserContextData, ByVal sideMenuInfoData As CmmSideMenuInfoData) As Integer
    ' Insert and update take the same CmmSideMenuInfoData and differ only in the operation string,
    ' so the caller chooses which one to call.
    Return Me.Invoke(userContext, "InsertSideMenuInfoData", sideMenuInfoData)
  End Function

  ''' <summary>サイドメニュー情報の更新</summary>
  Public Function UpdateSideMenuInfoData(ByVal userContext As UserContextData, ByVal sideMenuInfoData As CmmSideMenuInfoData) As Integer
    ' The Integer result of Invoke is returned unchanged.
    Return Me.Invoke(userContext, "UpdateSideMenuInfoData", sideMenuInfoData)
  End Function

End Class
