Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

'----------------------------------------------------------------------------------
' PG IDE で実装したメソッドを自動的に生成
' ただし、実装したメソッドは PG IDE にて削除されないかぎり残り続きます）

''' <summary>
'''  - ユーザー設定
''' </summary>
Public Class CmmUserSetteiBusinessLogicGW
  Inherits ServiceGatewayBase


  ''' <summary>
  ''' ユーザーの設定内容を更新するメソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="UpdateUser">更新するユーザーを示すデータ</param>
  ''' <returns>更新結果を表すデータ</returns>
  Public Function SetUserSettei( _
          ByVal userContext As UserContextData, _
          ByVal UpdateUser As UserSetteiData _
                                 ) As UserSetteiResultData
    ' Update, insert and delete all return UserSetteiResultData. Update and insert send a full
    ' UserSetteiData, while delete sends only the user ID string.
    Return Me.Invoke(userContext, "SetUserSettei", UpdateUser)
  End Function

  ''' <summary>
  ''' ユーザーの設定を追加するメソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="InsertUser">追加するユーザーを示すデータ</param>
  ''' <returns>追加結果を表すデータ</returns>
  Public Function InsertUserSettei( _
          ByVal userContext As UserContextData, _
          ByVal InsertUser As UserSetteiData _
                                 ) As UserSetteiResultData
    Return Me.Invoke(userContext, "InsertUserSettei", InsertUser)
  End Function

  ''' <summary>
  ''' ユーザーの設定を削除するメソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="DeleteID">削除するユーザーID</param>
  ''' <returns>削除結果を表すデータ</returns>
  Public Function DeleteUserSettei( _
          ByVal userContext As UserContextData, _
          ByVal DeleteID As String _
                                 ) As UserSetteiResultData
    Return Me.Invoke(userContext, "DeleteUserSettei", DeleteID)
  End Function

  ''' <summary>
  ''' 現在設定されているすべてのユーザーを取得するメソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <returns>取得結果を表すデータ</returns>
  Public Function GetUserSettei( _
          ByVal userContext As UserContextData _
                                  ) As UserSetteiResultData
    ' No filter is sent, only the user context.
    Return Me.Invoke(userContext, "GetUserSettei")
  End Function
  ''' <summary>
  ''' 現在設定されているユーザの情報を取得するメソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <returns>取得結果を表すデータ</returns>
  Public Function GetUserPasswordChange( _
          ByVal userContext As UserContextData _
                                  ) As UserSetteiData
    ' No user ID is passed here, only the user context.
    Return Me.Invoke(userContext, "GetUserPasswordChange")
  End Function

  ''' <summary>
  ''' ユーザーの設定内容を更新するメソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="UpdateUser">更新するユーザーを示すデータ</param>
  ''' <returns>更新結果を表すデータ</returns>
  Public Function SetUserPasswordChange( _
          ByVal userContext As UserContextData, _
          ByVal UpdateUser As UserSetteiData _
                                 ) As Boolean
    ' This sends the same UserSetteiData type as SetUserSettei, but the result is read as
    ' Boolean rather than UserSetteiResultData.
    Return Me.Invoke(userContext, "SetUserPasswordChange", UpdateUser)
  End Function


  ''' <summary>
  ''' ユーザー設定メソッドです。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <param name="UserID">ユーザーID</param>
  ''' <returns>複写結果を表すデータ</returns>
  Public Function GetUserEntry( _
       ByVal userContext As UserContextData, _
       ByVal UserID As String) As UserSetteiData
      ' The user is picked by UserID, unlike GetUserPasswordChange, which takes none.
      Return Me.Invoke(userContext, "GetUserEntry", UserID)
  End Function


  ''' <summary>
  ''' 初期設定OK Flagを取得します
  ''' </summary>
  Public Function GetOutputInitChk(ByVal userContext As UserContextData) As Integer
    ' The flag travels as an Integer both ways: Get returns it and SetOutputInitChk sends it as
    ' given.
    Return Me.Invoke(userContext, "GetOutputInitChk")
  End Function

  ''' <summary>
  ''' 初期設定OK Flagを設定します
  ''' </summary>
  Public Sub SetOutputInitChk(ByVal userContext As UserContextData, _
                        ByVal OutputInitChk As Integer)
    Me.Invoke(userContext, "SetOutputInitChk", OutputInitChk)
  End Sub

  ''' <summary>
  ''' ログイン者ユーザー情報を取得します。
  ''' </summary>
  ''' <param name="userContext">ユーザコンテキスト</param>
  ''' <returns>ログイン者ユーザー情報</returns>
  ''' <remarks>2019/05/15</remarks>
  Public Function GetLoginUserInfo(ByVal userContext As UserContextData) As DataSet
      ' The result is a DataSet, not UserSetteiData like the other user reads in this class.
      Return Me.Invoke(userContext, "GetLoginUserInfo")
  End Function
End Class
