Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 帳票出力初期設定サービス
''' (calls CmmOutputInitChkSetteiBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmOutputInitChkSetteiBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>財務システム情報の取得</summary>
  Public Function GetZaiSystemInfo(ByVal userContext As UserContextData) As DataSet
    ' Only userContext is passed. The operation string is "GetZaiSystemInfo", not the
    ' "GetZaiSystemInfoData" of the machine-setting gateway.
    Return Me.Invoke(userContext, "GetZaiSystemInfo")
  End Function

  ''' <summary>帳票フォント区分の更新</summary>
  Public Function UpDateChohyoFontOriginalKbn(ByVal userContext As UserContextData, ByVal ds As DataSet) As Integer
    ' The string copies the method's "UpDate" spelling and is not checked at compile time. ds is
    ' passed as the one argument, and the Integer result is returned as is.
    Return Me.Invoke(userContext, "UpDateChohyoFontOriginalKbn", ds)
  End Function

End Class
