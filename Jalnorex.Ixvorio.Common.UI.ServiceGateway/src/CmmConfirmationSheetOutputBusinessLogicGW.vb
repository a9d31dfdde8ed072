Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' ユーザー確認シート出力サービス
''' (calls CmmConfirmationSheetOutputBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmConfirmationSheetOutputBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>確認シートのデータ</summary>
  Public Function OutputData(ByVal userContext As UserContextData, ByVal userID As String) As CmmConfirmationSheetResultData
    ' userID is sent after the operation name, separate from userContext, and the result becomes
    ' CmmConfirmationSheetResultData only at run time, so a different returned type fails there.
    Return Me.Invoke(userContext, "OutputData", userID)
  End Function

End Class
