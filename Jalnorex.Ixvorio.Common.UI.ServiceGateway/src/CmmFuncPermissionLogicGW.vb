Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 機能権限サービス
''' (calls CmmFuncPermissionLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmFuncPermissionLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>全ユーザーの機能権限</summary>
  ''' <remarks>The logic names this operation FuncPermission.</remarks>
  Public Function myFuncPermission(ByVal userContext As UserContextData) As PermissionResultData
    Return Me.Invoke(userContext, "FuncPermission")
  End Function

  ''' <summary>機能権限の保存</summary>
  ''' <remarks>The logic names this operation FuncPermissionSave.</remarks>
  Public Sub myFuncPermissionSave(ByVal userContext As UserContextData, ByVal myDataSet As DataSet)
    Me.Invoke(userContext, "FuncPermissionSave", myDataSet)
  End Sub

  ''' <summary>1ユーザーの機能権限</summary>
  Public Function FuncPermissionByOneUser(ByVal userContext As UserContextData, ByVal userID As String) As PermissionResultData
    Return Me.Invoke(userContext, "FuncPermissionByOneUser", userID)
  End Function

End Class
