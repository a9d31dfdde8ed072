Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

' PG IDE で実装したメソッドを自動的に生成
' ただし、実装したメソッドは PG IDE にて削除されないかぎり残り続きます）

''' <summary>
''' ユーザー設定サービス
''' </summary>
Public Class CmmUserEntryWizardBusinessLogicGW
  Inherits ServiceGatewayBase

#Region "実装サービス"

  ''' <summary>
  ''' ユーザー補助権限情報を取得します。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <returns>実行結果を表すデータ</returns>
  ''' <remarks>2012/06/29</remarks>
  Public Function GetData( _
    ByVal userContext As UserContextData) As CmmSubSystemPermissionData
    ' Only the user context is sent, and the result is converted to CmmSubSystemPermissionData.
    Return Me.Invoke(userContext, "GetData")
  End Function

  ''' <summary>
  ''' ユーザーの設定を行ないます。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="isNewUser">新規ユーザの場合true</param>
  ''' <param name="userSetteiData">ユーザー設定情報</param>
  ''' <param name="subSystemPermissionData">補助権限情報</param>
  ''' <param name="komonsakiPermissionData">処理区権限情報</param>
  ''' <param name="funcPermissionData">機能権限情報</param>
  ''' <remarks>2012/04/27</remarks>
  Public Sub SetData( _
    ByVal userContext As UserContextData, _
    ByVal isNewUser As Boolean, _
    ByVal userSetteiData As UserSetteiData, _
    ByVal subSystemPermissionData As DataSet, _
    ByVal komonsakiPermissionData As DataSet, _
    ByVal funcPermissionData As DataSet)
    ' Five values are sent in this order: isNewUser, the user settings, then the sub-system,
    ' client and function permission DataSets. The three DataSets share one type, so swapping
    ' them compiles but stores permissions in the wrong place.
    Me.Invoke(userContext, "SetData", isNewUser, userSetteiData, _
              subSystemPermissionData, komonsakiPermissionData, _
              funcPermissionData)
  End Sub

  'Start Add 2018/04/13 連携補助科目の利用可能ユーザーのユーザ登録を制限する
  ''' <summary>
  ''' 指定したユーザーIDのユーザー登録チェックを行います。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="userID">ユーザーID</param>
  Public Function GetUserRegistrationStatus(ByVal userContext As UserContextData, _
                                            ByVal userID As String) As Boolean
      ' userID is sent as given, and the result is read as Boolean.
      Return Me.Invoke(userContext, "GetUserRegistrationStatus", userID)
  End Function
  'End Add 2018/04/13

  ''' <summary>
  ''' 共有処理区を複数ユーザーが利用していているかチェックする
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="myUserID">処理中のユーザーID</param>
  ''' <param name="komonsakiID">処理区ID</param>
  ''' <remarks>2017/12/28</remarks>
  Public Function CheckOtherKomonsakiUser(ByVal userContext As UserContextData, _
                                          ByVal myUserID As String, _
                                          ByVal komonsakiID As String) As DataSet
      ' myUserID goes before komonsakiID. Both are strings, so swapping them still compiles.
      Return Me.Invoke(userContext, "CheckOtherKomonsakiUser", myUserID, komonsakiID)
  End Function
#End Region

End Class
