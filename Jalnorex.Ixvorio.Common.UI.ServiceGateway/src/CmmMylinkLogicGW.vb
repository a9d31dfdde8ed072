Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' マイリンクサービス
''' (calls CmmMylinkLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmMylinkLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>マイリンクの取得</summary>
  Public Function GetMylinkList(ByVal userContext As UserContextData) As MylinkResultData
    ' Only userContext is passed, so it alone decides which links are returned.
    Return Me.Invoke(userContext, "GetMylinkList")
  End Function

  ''' <summary>マイリンクの登録</summary>
  Public Function InsertMylinkList(ByVal userContext As UserContextData, ByVal ds As DataSet) As DataSet
    ' The DataSet ds goes in as the one argument, and a DataSet comes back from Invoke.
    Return Me.Invoke(userContext, "InsertMylinkList", ds)
  End Function

  ''' <summary>マイリンクの削除</summary>
  Public Function DeleteMylinkList(ByVal userContext As UserContextData) As Boolean
    ' No link key is passed, so what is deleted is decided from userContext alone. The Boolean
    ' result is returned as is.
    Return Me.Invoke(userContext, "DeleteMylinkList")
  End Function

End Class
