Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' クライアント接続情報サービス
''' (calls CmmClientConnectInfoLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmClientConnectInfoLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>接続・排他情報の取得 (table ClientConnectInfo)</summary>
  Public Function GetClientConnectInfo(ByVal userContext As UserContextData) As ClientConnectInfoResultData
    ' The operation is named by a string literal that the compiler does not check, and Invoke's
    ' untyped result becomes ClientConnectInfoResultData only at run time.
    Return Me.Invoke(userContext, "GetClientConnectInfo")
  End Function

  ''' <summary>排他情報の削除</summary>
  Public Sub DeleteClientConnectInfo(ByVal userContext As UserContextData, ByVal exclusionGuid As String)
    ' Any value Invoke returns is discarded; exclusionGuid is the only argument after the
    ' operation name.
    Me.Invoke(userContext, "DeleteClientConnectInfo", exclusionGuid)
  End Sub

End Class
