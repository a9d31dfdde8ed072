Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 完了表示設定サービス
''' (calls CmmKanryoHyojiBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmKanryoHyojiBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>完了表示区分の取得 (table User)</summary>
  Public Function GetKanryoKbn(ByVal userContext As UserContextData) As DataSet
    ' No argument besides userContext is sent, and the result becomes a DataSet through a run-time
    ' conversion.
    Return Me.Invoke(userContext, "GetKanryoKbn")
  End Function

  ''' <summary>完了表示区分の更新</summary>
  Public Function SetKanryoKbn(ByVal userContext As UserContextData, ByVal kanryoKbn As KanryoHyojiData) As KanryoHyojiResultData
    ' kanryoKbn is sent whole, as the only argument after the operation name.
    Return Me.Invoke(userContext, "SetKanryoKbn", kanryoKbn)
  End Function

  ''' <summary>サブシステム毎の有効な内部ID</summary>
  Public Function GetValidNaibuIDCollection(ByVal userContext As UserContextData, ByVal validNaibuIDCollection As KomonsakiValidNaibuIDCollection) As KomonsakiValidNaibuIDCollection
    ' The collection is sent as an argument, and the result is converted at run time, so callers
    ' should read the returned collection rather than expect the argument to be filled.
    Return Me.Invoke(userContext, "GetValidNaibuIDCollection", validNaibuIDCollection)
  End Function

End Class
