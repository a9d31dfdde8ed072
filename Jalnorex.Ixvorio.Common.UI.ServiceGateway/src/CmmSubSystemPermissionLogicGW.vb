Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' サブシステム権限サービス
''' (calls CmmSubSystemPermissionLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmSubSystemPermissionLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>全ユーザーのサブシステム権限</summary>
  ''' <remarks>The logic names this operation SubSystemPermission.</remarks>
  Public Function mySubSystemPermission(ByVal userContext As UserContextData) As PermissionResultData
    Return Me.Invoke(userContext, "SubSystemPermission")
  End Function

  ''' <summary>サブシステム権限の保存</summary>
  ''' <remarks>The logic names this operation SubSystemPermissionSave.</remarks>
  Public Function mySubSystemPermissionSave(ByVal userContext As UserContextData, ByVal myDataSet As DataSet) As Integer
    Return Me.Invoke(userContext, "SubSystemPermissionSave", myDataSet)
  End Function

  ''' <summary>1ユーザーのサブシステム権限</summary>
  Public Function SubSystemPermissionByOneUser(ByVal userContext As UserContextData, ByVal userID As String) As PermissionResultData
    Return Me.Invoke(userContext, "SubSystemPermissionByOneUser", userID)
  End Function

End Class
