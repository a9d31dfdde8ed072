Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' コンバート管理サービス
''' (calls CmmConvertManagementLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmConvertManagementLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>未実行のコンバート (table ConvertManagement)</summary>
  Public Function GetConvertManagementInfo(ByVal userContext As UserContextData) As DataSet
    Return Me.Invoke(userContext, "GetConvertManagementInfo")
  End Function

End Class
