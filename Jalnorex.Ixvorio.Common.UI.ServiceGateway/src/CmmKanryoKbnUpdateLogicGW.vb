Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 処理完了区分更新サービス
''' (calls CmmKanryoKbnUpdateLogic of Common.BusinessLogic)
''' </summary>
Public Class CmmKanryoKbnUpdateLogicGW
  Inherits ServiceGatewayBase

  ''' <summary>処理状況区分の更新</summary>
  Public Function UpdateKomonsakiShoriKbn(ByVal userContext As UserContextData, ByVal shorijokyoKbn As Boolean, ByVal subSystemID As String) As Integer
    ' subSystemID is sent separately from the SubSystemID that userContext carries, so the two can
    ' differ; the Integer comes from a run-time conversion.
    Return Me.Invoke(userContext, "UpdateKomonsakiShoriKbn", shorijokyoKbn, subSystemID)
  End Function

End Class
