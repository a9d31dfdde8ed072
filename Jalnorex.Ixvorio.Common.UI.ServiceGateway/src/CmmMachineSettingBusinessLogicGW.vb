Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' マシン設定サービス
''' (calls CmmMachineSettingBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmMachineSettingBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>財務システム情報の取得</summary>
  Public Function GetZaiSystemInfoData(ByVal userContext As UserContextData) As DataSet
    ' Only userContext is passed. The operation string is "GetZaiSystemInfoData", not the
    ' "GetZaiSystemInfo" that the output-settings gateway uses.
    Return Me.Invoke(userContext, "GetZaiSystemInfoData")
  End Function

  ''' <summary>仕訳金額入力設定の更新</summary>
  Public Function UpdateShiwakeKingakuInputSetting(ByVal userContext As UserContextData, ByVal ds As DataSet) As Integer
    ' The DataSet ds is passed as the single argument after the operation name, and the Integer
    ' result is returned as is.
    Return Me.Invoke(userContext, "UpdateShiwakeKingakuInputSetting", ds)
  End Function

End Class
