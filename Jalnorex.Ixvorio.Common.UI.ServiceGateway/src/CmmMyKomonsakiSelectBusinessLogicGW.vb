Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' マイ顧問先サービス
''' (calls CmmMyKomonsakiSelectBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmMyKomonsakiSelectBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>マイ顧問先の取得</summary>
  Public Function GetMykomon(ByVal userContext As UserContextData) As DataSet
    ' Only userContext is passed, so it alone selects which rows come back.
    Return Me.Invoke(userContext, "GetMykomon")
  End Function

  ''' <summary>マイ顧問先の更新 (delete + insert in one transaction)</summary>
  Public Sub UpdateMykomon(ByVal userContext As UserContextData, ByVal myKomonsakiCollection As MyKomonsakiCollection)
    ' Whatever Invoke returns is discarded here, so the caller gets no result from the update.
    Me.Invoke(userContext, "UpdateMykomon", myKomonsakiCollection)
  End Sub

  ''' <summary>顧問先一覧</summary>
  Public Function GetKomonsakiList(ByVal userContext As UserContextData) As KomonsakiSelectResultData
    ' This uses the operation "GetKomonsakiList", a different name from "KomonsakiList" in
    ' CmmKomonsakiSelectBusinessLogicGW, though both return KomonsakiSelectResultData.
    Return Me.Invoke(userContext, "GetKomonsakiList")
  End Function

End Class
