Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 顧問先選択サービス (client lists of the client-selection screens)
''' (calls CmmKomonsakiSelectBusinessLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmKomonsakiSelectBusinessLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>担当者一覧 (table TantoList)</summary>
  Public Function TantoList(ByVal userContext As UserContextData) As KomonsakiSelectResultData
    ' Only userContext is passed, so it alone decides which rows come back. The operation is named
    ' by a plain string that the compiler does not check.
    Return Me.Invoke(userContext, "TantoList")
  End Function

  ''' <summary>年度一覧 (table NendoList)</summary>
  Public Function NendoList(ByVal userContext As UserContextData) As KomonsakiSelectResultData
    Return Me.Invoke(userContext, "NendoList")
  End Function

  ''' <summary>顧問先一覧</summary>
  Public Function KomonsakiList(ByVal userContext As UserContextData) As KomonsakiSelectResultData
    ' No filter argument is passed, so the list is chosen from userContext alone.
    Return Me.Invoke(userContext, "KomonsakiList")
  End Function

  ''' <summary>全顧問先の権限を持つか</summary>
  Public Function HasAllKomonsakiPermission(ByVal userContext As UserContextData) As Boolean
    ' The Invoke result is returned as Boolean. Renaming this method does not change the operation
    ' string.
    Return Me.Invoke(userContext, "HasAllKomonsakiPermission")
  End Function

  ''' <summary>顧問先権限</summary>
  Public Function GetKomonsakiPermission(ByVal userContext As UserContextData) As DataSet
    ' This returns a plain DataSet, not the typed result data that the list methods return.
    Return Me.Invoke(userContext, "GetKomonsakiPermission")
  End Function

End Class
