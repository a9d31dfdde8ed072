Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 顧問先値サービス (meeting link per client)
''' (calls CmmKmnValueBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmKmnValueBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>顧問先値の取得</summary>
  Public Function GetKomonsakiValue(ByVal userContext As UserContextData) As DataSet
    Return Me.Invoke(userContext, "GetKomonsakiValue")
  End Function

  ''' <summary>顧問先値の更新</summary>
  ''' <remarks>The logic names this operation UpdKmnVal.</remarks>
  Public Function UpDateKmnVal(ByVal userContext As UserContextData, ByVal ds As DataSet, ByVal delKmnList As ArrayList) As String
    Return Me.Invoke(userContext, "UpdKmnVal", ds, delKmnList)
  End Function

End Class
