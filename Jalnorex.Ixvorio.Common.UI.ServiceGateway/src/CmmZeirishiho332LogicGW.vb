Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

''' <summary>
''' 税理士法332条の書面出力サービス
''' </summary>
Public Class CmmZeirishiho332LogicGW
  Inherits ServiceGatewayBase


  '----------------------------------------------------------------------------------
  ' PG IDE で実装したメソッドを自動的に生成
  ' ただし、実装したメソッドは PG IDE にて削除されないかぎり残り続きます）

  ''' <summary>
  ''' （新）税理士法332条の書面テーブル(RyS_Zeirishiho332New)が存在する場合True
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  '''<remarks>2012/11/15</remarks>
  Public Function ExistsZeirishiho332New(ByVal userContext As UserContextData) As Boolean
    ' The existence checks return Boolean and only the user context is sent. They are the only
    ' results this gateway offers, so callers can query them around a conversion.
    Return Me.Invoke(userContext, "ExistsZeirishiho332New")
  End Function


  ''' <summary>
  ''' （旧）税理士法332条の書面テーブル(RyS_Zeirishiho332Old)が存在する場合True
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  '''<remarks>2012/11/19</remarks>
  Public Function ExistsZeirishiho332Old(ByVal userContext As UserContextData) As Boolean
    Return Me.Invoke(userContext, "ExistsZeirishiho332Old")
  End Function


  ''' <summary>
  ''' 税理士法332条の書面テーブルを変換する
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <remarks>2012/11/15</remarks>
  Public Sub ConvertZeirishiho332(ByVal userContext As UserContextData)
    ' Only the user context is sent and no value comes back.
    Me.Invoke(userContext, "ConvertZeirishiho332")
  End Sub

End Class
