' Gives top-menu client code one call that fetches backup information through the inherited
' Invoke. The call sends no parameters beyond the user context.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Public Class CmmTopMenuBusinessLogicGW
  Inherits ServiceGatewayBase


  ''' <summary>
  ''' データバックアップ情報を取得します。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <returns>データバックアップ結果情報</returns>
  Public Function GetCmmBackupInfoData(
     ByVal userContext As UserContextData) As CmmBackupInfoData
    ' Invoke's result is returned as the declared CmmBackupInfoData type.
    Return Me.Invoke(userContext, "GetCmmBackupInfoData")
  End Function

End Class
