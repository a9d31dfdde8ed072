Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' SQL Server 環境チェックサービス
''' (calls CmmSQLServerCheckLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmSQLServerCheckLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>モバイルで利用できるか</summary>
  Public Function isUseMobile(ByVal userContext As UserContextData) As Boolean
    Return Me.Invoke(userContext, "isUseMobile")
  End Function

End Class
