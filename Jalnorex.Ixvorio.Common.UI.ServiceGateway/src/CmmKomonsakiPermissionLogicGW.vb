Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 顧問先権限サービス
''' (calls CmmKomonsakiPermissionLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmKomonsakiPermissionLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>全ユーザーの顧問先権限</summary>
  ''' <remarks>The logic names this operation KomonsakiPermission.</remarks>
  Public Function myKomonsakiPermission(ByVal userContext As UserContextData) As PermissionResultData
    Return Me.Invoke(userContext, "KomonsakiPermission")
  End Function

  ''' <summary>顧問先権限の保存</summary>
  ''' <remarks>The logic names this operation KomonsakiPermissionSave.</remarks>
  Public Sub myKomonsakiPermissionSave(ByVal userContext As UserContextData, ByVal myDataSet As DataSet)
    Me.Invoke(userContext, "KomonsakiPermissionSave", myDataSet)
  End Sub

  ''' <summary>1ユーザーの顧問先権限</summary>
  Public Function KomonsakiPermissionByOneUser(ByVal userContext As UserContextData, ByVal userID As String) As PermissionResultData
    Return Me.Invoke(userContext, "KomonsakiPermissionByOneUser", userID)
  End Function

End Class
