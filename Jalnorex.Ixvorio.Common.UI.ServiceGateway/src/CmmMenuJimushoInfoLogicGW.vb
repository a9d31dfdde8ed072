Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' メニュー用事務所情報サービス
''' (calls CmmMenuJimushoInfoLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmMenuJimushoInfoLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>事務所情報 (export folder, completion display)</summary>
  Public Function MenuJimushoInfo(ByVal userContext As UserContextData) As MenuJimushoInfoResultData
    Return Me.Invoke(userContext, "MenuJimushoInfo")
  End Function

End Class
