' Maintains an office's login users: it creates, updates and deletes user master rows together
' with their login permission rows, and reads user settings, password data, the output-init value
' and the office's login users. The create, update and delete methods each open their own Pap05DB
' connection and transaction. They commit only after every step has succeeded and roll back
' otherwise. DeleteUserSettei also removes the user's message board, side menu, print item,
' subsystem and external component records inside that same transaction. Plain reads and single
' updates go straight to the data-access classes without a transaction here.
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

''' <summary>ログインユーザーエントリー</summary>
<ClassVersionAttribute("11.0.1")>
Public Class CmmUserSetteiBusinessLogic : Inherits BusinessLogicBase

    ''' <summary>
    ''' ユーザーマスタ更新
    ''' </summary>
    ''' <param name="user">ログインユーザーの情報</param>
    ''' <param name="UpdateUser">UserSetteiData型データ</param>
    Public Function SetUserSettei(ByVal user As UserContextData, ByVal UpdateUser As UserSetteiData) As UserSetteiResultData
        Dim ResultData As New UserSetteiResultData
        Dim UserInfoDac As New UserInfoDac
        ' The user update and the permission update, keyed by the new and previous IDs, share
        ' one transaction; left uncommitted by a failure, it is rolled back when disposed.
        Using Con As SqlClient.SqlConnection = Connection.Create("Pap05DB")
            Con.Open()
            Using Tran As SqlClient.SqlTransaction = Con.BeginTransaction
                ' ResultData holds only the result of the user master update. The permission
                ' update that follows is keyed by both the new UserID and the previous MotoUserID.
                ResultData = UserInfoDac.SetUserSettei(Con, Tran, user, UpdateUser)

                'ログイン権限テーブルの更新を行う
                UserInfoDac.UpdateUserPermission(user, UpdateUser.UserID, UpdateUser.MotoUserID, Con, Tran)
                Tran.Commit()
            End Using
        End Using

        Return ResultData
    End Function

    ''' <summary>
    ''' ユーザーマスタ新規作成
    ''' </summary>
    ''' <param name="User">ログインユーザーの情報</param>
    ''' <param name="InsertUser">UserSetteiData型データ</param>
    Public Function InsertUserSettei(ByVal User As UserContextData, ByVal InsertUser As UserSetteiData) As UserSetteiResultData
        Dim Con As SqlClient.SqlConnection
        Dim Tran As SqlClient.SqlTransaction
        Dim ResultData As New UserSetteiResultData
        Dim UserInfoDac As New UserInfoDac

        ' There are two levels of try. The inner level rolls back the transaction when the insert
        ' or the permission setup fails. The outer level wraps that error, or one from creating or
        ' opening the connection, in a Pap05DBException that keeps the original as its inner
        ' exception.
        Try

            Con = Connection.Create("Pap05DB")
            Con.Open()
            Tran = Con.BeginTransaction

            Try
                ' The new user's permissions are set up only after the user row exists. Whatever
                ' SetNewUserPermission returns reaches the caller through ResultData.
                UserInfoDac.InsertUserSettei(Con, Tran, User, InsertUser)

                '--Chg 2010/11/10 一般利用者による委任状登録機能追加対応 --BEGIN
                ResultData.NotUsableSubSystemData _
                = UserInfoDac.SetNewUserPermission(Con, Tran, User, InsertUser.UserID)
                '--Chg 2010/11/10 ここまで

                Tran.Commit()
            Catch ex As Exception
                Tran.Rollback()
                Throw ex
            End Try
        Catch ex As Exception
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
        Finally
            ' The transaction is disposed, and the connection closed and disposed, on success and
            ' on failure alike.
            If Tran IsNot Nothing Then
                Tran.Dispose()
            End If
            If Con IsNot Nothing Then
                Con.Close()
                Con.Dispose()
            End If
        End Try

        Return ResultData
    End Function

    ''' <summary>
    ''' ユーザーマスタ削除
    ''' </summary>
    ''' <param name="User">ログインユーザーの情報</param>
    ''' <param name="DeleteID">ユーザーID</param>
    Public Function DeleteUserSettei(ByVal User As UserContextData, ByVal DeleteID As String) As UserSetteiResultData
        Dim Con As SqlClient.SqlConnection
        Dim Tran As SqlClient.SqlTransaction
        Dim ResultData As New UserSetteiResultData
        Dim UserInfoDac As New UserInfoDac
        Dim messageBoardLogic As New FwkMessageBoardLogic
        Dim CmmSideMenuInfoDac As New FwkCmmSideMenuInfoDac
        Dim PrintItemSettingLogic As New FwkPrintItemSettingLogic
        Dim userLogic As New FwkUserInfoLogic
        Dim obj As Object() = New Object(5) {}
        Dim logic As Object = Nothing

        Try
            Con = Connection.Create("Pap05DB")
            Con.Open()
            ' Every step, the user master row and login permission rows included, shares
            ' Tran's commit or rollback.
            Tran = Con.BeginTransaction

            '--ユーザー差し替えは入出力状況はすでに削除済
            'Mod Start 2012/05/17 [委任状住所者紐付作業]
            ResultData = UserInfoDac.DeleteUserSettei(Con, Tran, User, DeleteID)
            messageBoardLogic.DeleteUser(User, DeleteID, Con, Tran)

            CmmSideMenuInfoDac.DeleteInfo(User.JimushoID, DeleteID, Con, Tran, 0)

            'ログイン権限テーブルの削除を行う
            UserInfoDac.DeleteUserPermission(User, DeleteID, Con, Tran)


            ' The external component is loaded by name and skipped when creation yields Nothing.
            ' Here it gets 1 where the wizard passes 0, with DeleteID in the previous-ID slot and
            ' an empty string in the next one. Con and Tran are passed too, so its changes share
            ' this transaction.
            logic = InstanceUtil.CreateInstance("GyomuShoribo.BusinessLogic.dll", "CmmGyomuShoriboCommonLogic", Nothing)
            If logic IsNot Nothing Then
                obj(0) = User
                obj(1) = 1
                obj(2) = DeleteID
                obj(3) = ""
                obj(4) = Con
                obj(5) = Tran
                InstanceUtil.ExcuteInstanceMethod(logic, "UpdateDeleteGyomuShoriboUserID", obj)
            End If

            PrintItemSettingLogic.DeletePrintItemSettingUser(User, DeleteID, Con, Tran)
            userLogic.DeleteUserSubSystem(User, DeleteID, Con, Tran)

            'End Mod 2012/05/17 [委任状住所者紐付作業]

            Tran.Commit()
        Catch ex As Exception
            ' Throw with no operand rethrows the original exception with its stack trace, unlike
            ' the wrapping done in InsertUserSettei.
            If Tran IsNot Nothing Then
                Tran.Rollback()
            End If
            Throw
        Finally
            If Tran IsNot Nothing Then
                Tran.Dispose()
            End If
            If Con IsNot Nothing Then
                Con.Close()
                Con.Dispose()
            End If
            logic = Nothing
        End Try

        ' ResultData comes from the master row delete; none of the later steps change it.
        Return ResultData
    End Function

    ''' <summary>
    ''' ユーザーマスタデータ取得
    ''' </summary>
    ''' <param name="User">ログインユーザーの情報</param>
    Public Function GetUserSettei(ByVal User As UserContextData) As UserSetteiResultData
        Dim ResultData As New UserSetteiResultData
        Dim UserInfoDac As New UserInfoDac

        Try
            ' Any exception is passed on to the caller.
            ResultData = UserInfoDac.GetUserSettei(User)
        Catch ex As Exception
            Throw

        Finally

        End Try

        'UserSetteiResultDataを返す
        Return ResultData

    End Function


    ''' <summary>
    ''' ユーザーパスワード変更データ取得
    ''' </summary>
    ''' <param name="User">ログインユーザーの情報</param>
    Public Function GetUserPasswordChange(ByVal User As UserContextData) As UserSetteiData
        Dim ResultData As New UserSetteiData
        Dim UserInfoDac As New UserInfoDac

        Try
            ' As above, a failure is passed on to the caller as an exception.
            ResultData = UserInfoDac.GetUserPasswordChange(User)
        Catch ex As Exception
            Throw

        Finally

        End Try

        'UserSetteiDataを返す
        Return ResultData

    End Function
    '2010/03/03 This is Add For Password Update.
    Public Function SetUserPasswordChange(ByVal user As UserContextData, ByVal UpdateUser As UserSetteiData) As Boolean
        ' The Boolean from the data-access call is returned unchanged, and no transaction is
        ' opened at this level.
        Dim ResultData As Boolean
        Dim UserInfoDac As New UserInfoDac
        ResultData = UserInfoDac.SetUserPasswordChange(user, UpdateUser)

        '更新結果を返す
        Return ResultData

    End Function

    Public Function GetUserEntry(ByVal userContext As UserContextData, ByVal UserID As String) As UserSetteiData
        Dim ResultData As New UserSetteiData
        Dim UserInfoDac As New UserInfoDac
        ' The lookup uses the context's office ID and the given user ID, so any user of the same
        ' office can be read, not just the logged-in one.
        ResultData = UserInfoDac.GetUserEntry(userContext.JimushoID, UserID)
        Return ResultData
    End Function

    '2010/08/24 This is Add For OutputInit Update.
    Public Function GetOutputInitChk(ByVal UserContext As UserContextData) As Integer

        ' New Integer starts at 0, which the data-access result then replaces.
        Dim ResultData As New Integer
        Dim UserInfoDac As New UserInfoDac

        ResultData = UserInfoDac.GetOutputInitChk(UserContext)
        Return ResultData

    End Function

    Public Sub SetOutputInitChk(ByVal UserContext As UserContextData, ByVal OutputInitChk As Integer)

        Dim UserInfoDac As New UserInfoDac
        UserInfoDac.SetOutputInitChk(UserContext, OutputInitChk)

    End Sub

    Public Function GetLoginUserInfo(ByVal userContext As UserContextData) As DataSet
        Dim dac As New LoginUserDac

        ' Filtered only by the context's office ID.
        Return dac.SelectLoginALL(userContext.JimushoID)
    End Function

End Class
