Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' システムモード設定サービス
''' (calls CmmSystemModeSetteiBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmSystemModeSetteiBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>動作設定の取得</summary>
  Public Function GetActionSettei(ByVal userContext As UserContextData) As SystemModeSetteiResultData
    ' Only userContext is passed, and the result comes back as SystemModeSetteiResultData.
    Return Me.Invoke(userContext, "GetActionSettei")
  End Function

  ''' <summary>動作設定の更新</summary>
  Public Function SetActionSettei(ByVal userContext As UserContextData, ByVal formMode As SystemModeSetteiData) As SystemModeSetteiResultData
    ' formMode is the one argument. Unlike the Integer-returning updates in the other gateways,
    ' this returns SystemModeSetteiResultData, the same type as GetActionSettei.
    Return Me.Invoke(userContext, "SetActionSettei", formMode)
  End Function

End Class
