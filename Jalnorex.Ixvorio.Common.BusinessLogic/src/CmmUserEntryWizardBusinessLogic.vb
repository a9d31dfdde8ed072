' Backs the user entry wizard. It reads subsystem permissions, checks whether a user ID is
' registered or used by another client, and saves a user's settings together with all their
' permissions. SetData does the save in one transaction on its own Pap05DB connection. It writes
' or renames the user, passes the rename to an external component that is loaded at run time, and
' then replaces subsystem, client and function permissions from filtered copies of the caller's
' DataSets. RemoveFalseValueRows serves only SetData.
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess

<ClassVersionAttribute("11.0.1")>
Public Class CmmUserEntryWizardBusinessLogic : Inherits BusinessLogicBase

    Public Function GetData(ByVal userContext As UserContextData) As CmmSubSystemPermissionData
        Dim dac As New CmmSubSystemPermissionDac
        Return dac.SelectInfo(userContext.JimushoID, userContext.Komonsaki.NaibuID, Nothing, Nothing, 0)
    End Function

    ''' <summary>
    ''' ユーザーエントリーウィザードのデータ設定を行う。
    ''' </summary>
    ''' <param name="userContext">ユーザーコンテキスト</param>
    ''' <param name="isNewUser">新規登録のフラグ</param>
    ''' <param name="userSetteiData">更新・登録ユーザーのデータを表すUserSetteiData</param>
    ''' <param name="subSystemPermissionData">サブシステムパーミッションを表すDataSet</param>
    ''' <param name="komonsakiPermissionData">更新・登録ユーザーに与える更新するデータパーミッションのデータを表すDataSet</param>
    ''' <param name="funcPermissionData">更新・登録ユーザーに与える更新する機能操作権限のデータを表すDataSet</param>
    Public Sub SetData(ByVal userContext As UserContextData _
        , ByVal isNewUser As Boolean, ByVal userSetteiData As UserSetteiData _
        , ByVal subSystemPermissionData As DataSet _
        , ByVal komonsakiPermissionData As DataSet _
        , ByVal funcPermissionData As DataSet)

        Dim con As SqlClient.SqlConnection
        Dim tran As SqlClient.SqlTransaction
        Dim obj As Object() = New Object(5) {}
        Dim logic As Object = Nothing

        Try
            ' Collects each distinct KomonsakiID from the unfiltered client permission table,
            ' unchecked rows included, so the later delete clears every listed client before the
            ' checked rows are reinserted. Duplicates are skipped: rows A, A, B give the list A,
            ' B.
            Dim targetUserkomonsakiList As New List(Of String)
            For Each row As DataRow In komonsakiPermissionData.Tables(0).Rows
                If targetUserkomonsakiList.Contains(NullReplace.NStr(row("KomonsakiID"))) = False Then
                    targetUserkomonsakiList.Add(NullReplace.NStr(row("KomonsakiID")))
                End If
            Next

            ' DataSet.Copy copies both schema and rows, so the filtering below leaves the caller's
            ' DataSets untouched. The flag column is chosen by position: column 3 for client, 5
            ' for subsystem and 2 for function permissions. A change in column order therefore
            ' changes what gets filtered.
            Dim insertDataSet As DataSet = komonsakiPermissionData.Copy
            Dim subsystemDataSet As DataSet = subSystemPermissionData.Copy
            Dim funcdataSet As DataSet = funcPermissionData.Copy
            RemoveFalseValueRows(insertDataSet.Tables(0), insertDataSet.Tables(0).Columns(3).ColumnName)
            RemoveFalseValueRows(subsystemDataSet.Tables(0), subsystemDataSet.Tables(0).Columns(5).ColumnName)
            RemoveFalseValueRows(funcdataSet.Tables(0), funcdataSet.Tables(0).Columns(2).ColumnName)

            Dim UserInfoDac As New UserInfoDac
            Dim UserInfoDac2 As New UserInfoDac
            Dim subsystemdac As New SubSystemPermissionDac
            Dim komonDac As New KomonsakiPermissionDac
            Dim funcdac As New FuncPermissionDac
            Dim messageBoardLogic As New FwkMessageBoardLogic
            Dim CmmSideMenuInfoDac As New FwkCmmSideMenuInfoDac
            Dim PrintItemSettingLogic As New FwkPrintItemSettingLogic
            Dim userLogic As New FwkUserInfoLogic

            con = Connection.Create("Pap05DB")
            con.Open()
            tran = con.BeginTransaction
            ' A new user is only inserted. For an existing user, the settings are saved and the
            ' per-user records in the message board, side menu, print item settings and subsystems
            ' are moved from MotoUserID to UserID, all in the same transaction.
            If isNewUser Then
                UserInfoDac.InsertUserSettei(con, tran, userContext, userSetteiData)
            Else
                UserInfoDac.SetUserSettei(con, tran, userContext, userSetteiData)
                UserInfoDac.UpdateUserPermission(userContext, userSetteiData.UserID, userSetteiData.UserID, con, tran)
                messageBoardLogic.RenameUser(userContext, userSetteiData.MotoUserID, userSetteiData.UserID, con, tran)
                CmmSideMenuInfoDac.UpdateUserID(userContext.JimushoID, userSetteiData.MotoUserID, userSetteiData.UserID, con, tran, 0, userSetteiData.UserID)
                PrintItemSettingLogic.UpdatePrintItemSettingUser(userContext, userSetteiData.MotoUserID, userSetteiData.UserID, con, tran)
                userLogic.updateUserSubSystem(userContext, userSetteiData.MotoUserID, userSetteiData.UserID, con, tran)
            End If

            ' The component is created by name. If creation yields Nothing, this step is skipped.
            ' Its method receives the context, the value 0, the previous and new user IDs, and the
            ' open connection and transaction, so its work commits or rolls back together with
            ' this method's.
            logic = InstanceUtil.CreateInstance("GyomuShoribo.BusinessLogic.dll", "CmmGyomuShoriboCommonLogic", Nothing)
            If logic IsNot Nothing Then
                obj(0) = userContext
                obj(1) = 0
                obj(2) = userSetteiData.MotoUserID
                obj(3) = userSetteiData.UserID
                obj(4) = con
                obj(5) = tran
                InstanceUtil.ExcuteInstanceMethod(logic, "UpdateDeleteGyomuShoriboUserID", obj)
            End If

            UserInfoDac2.KomonsakiPsermissionUpdate(userSetteiData.KomonsakiPermissionFlg, userContext.JimushoID, userSetteiData.UserID, con, tran, 0)
            UserInfoDac2.FuncPsermissionUpdate(userSetteiData.FuncPermissionFlg, userContext.JimushoID, userSetteiData.UserID, con, tran, 0)
            ' Subsystem permissions are replaced as a whole: every row for the user is deleted,
            ' then only the rows whose flag column was True are inserted.
            subsystemdac.SetPermissionDelete(userContext.JimushoID, userSetteiData.UserID, con, tran, 0)
            subsystemdac.SetPermissionInsert(userContext, subsystemDataSet, con, tran, 0)
            ' When the flag is set, only the user flag is written again and the per-client rows
            ' are left as they are. Otherwise the listed clients' rows are deleted and the checked
            ' rows reinserted. Function permissions below follow the same pattern, but their
            ' delete is keyed by office and user only.
            If userSetteiData.KomonsakiPermissionFlg Then
                UserInfoDac2.KomonsakiPsermissionUpdate(True, userContext.JimushoID, userSetteiData.UserID, con, tran, 0)
            Else
                Dim komonsakiDac As New CmmKomonsakiPermissionDac
                komonsakiDac.KomonsakiPermissionDelete(userContext.JimushoID, targetUserkomonsakiList, userSetteiData.UserID, con, tran, 0)
                komonDac.SetPermissionInsert(userContext, insertDataSet, con, tran, 0)
            End If

            If userSetteiData.FuncPermissionFlg Then
                UserInfoDac2.FuncPsermissionUpdate(True, userContext.JimushoID, userSetteiData.UserID, con, tran, 0)
            Else
                funcdac.SetPermissionListDelete(userContext.JimushoID, userSetteiData.UserID, con, tran, 0)
                funcdac.SetPermissionInsert(userContext, funcdataSet, con, tran, 0)
            End If

            tran.Commit()
        Catch ex As System.Exception
            ' Any failure rolls back every write above, including the external component's, and
            ' the exception is rethrown. Finally disposes the connection either way.
            If tran IsNot Nothing Then
                tran.Rollback()
            End If
            Throw ex
        Finally
            If con IsNot Nothing Then
                con.Dispose()
            End If
            logic = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Selects the rows whose named column equals False and deletes them. AcceptChanges then
    ''' removes them from the table instead of leaving them marked Deleted. For example, flags True,
    ''' False, True leave two rows.
    ''' </summary>
    Private Sub RemoveFalseValueRows(ByVal targetTable As DataTable, ByVal targetColumnName As String)
        Dim dr() As DataRow = targetTable.Select(String.Format("[{0}] = False", targetColumnName))
        For Each targetDataKey As DataRow In dr
            targetDataKey.Delete()
        Next
        targetTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Only a Nothing result counts as unregistered. Any returned DataSet gives True, whatever its
    ''' row count.
    ''' </summary>
    Public Function GetUserRegistrationStatus(ByVal userContext As UserContextData, ByVal userID As String) As Boolean
        Dim UserInfoDac As New UserInfoDac
        Dim ds As DataSet = UserInfoDac.GetUserInfo(userContext.JimushoID, userID, Nothing, Nothing, 0)
        If ds Is Nothing Then
            Return False
        End If
        Return True
    End Function

    Public Function CheckOtherKomonsakiUser(ByVal userContext As UserContextData, ByVal myUserID As String, ByVal komonsakiID As String) As DataSet
        Dim UserInfoDac As New UserInfoDac
        Return UserInfoDac.CheckOtherKomonsakiUser(userContext, myUserID, komonsakiID)
    End Function

End Class
