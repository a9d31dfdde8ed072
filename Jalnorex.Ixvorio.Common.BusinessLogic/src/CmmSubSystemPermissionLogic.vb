' Builds and saves the subsystem permission grid for an office. Both public getters load user rows
' and permission records from their DACs and hand them to makePermission. makePermission creates
' one row per subsystem with license text and one Boolean column per user, then switches on each
' cell that a permission record names. The one-user getter differs only in filtering both loads by
' a user ID and adding a placeholder user when none is found. SubSystemPermissionSave replaces the
' office's stored permissions by deleting and then inserting inside one transaction.
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess

<ClassVersion("2.70.0")> Public Class CmmSubSystemPermissionLogic
    Inherits BusinessLogicBase

#Region "パブリックメソッド"

    ''' <summary>
    ''' ユーザーマスタに登録されているデータをもとに権限チェックを行う
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <returns>権限リスト</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function SubSystemPermission(ByVal userContext As UserContextData) As PermissionResultData

        Dim bllRtnList As New PermissionResultData
        Dim UserInfoDac As New UserInfoDac
        Dim SubSystemPermissionDac As SubSystemPermissionDac
        Dim PermissionUserInfo As New DataSet
        Dim SubSystemPermissionList As New DataSet

        SubSystemPermissionDac = New SubSystemPermissionDac

        '全てのユーザをデータモデルに格納する
        PermissionUserInfo = UserInfoDac.PermissionUserInfo(userContext.JimushoID, Nothing, Nothing, 0)

        '全てデータモデルに格納する
        SubSystemPermissionList = SubSystemPermissionDac.PermissionList(userContext.JimushoID, Nothing, Nothing, 0)

        '権限リストを作成する
        bllRtnList = Me.makePermission(userContext, PermissionUserInfo, SubSystemPermissionList)

        Return bllRtnList

    End Function

    ''' <summary>
    ''' ユーザーマスタに登録されているデータをもとに権限チェックを行う
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="userID">表示対象ユーザID</param>
    ''' <returns>権限リスト</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function SubSystemPermissionByOneUser(ByVal userContext As UserContextData, _
                                                  ByVal userID As String) As PermissionResultData

        Dim bllRtnList As New PermissionResultData
        Dim UserInfoDac As New UserInfoDac
        Dim SubSystemPermissionDac As SubSystemPermissionDac
        Dim PermissionUserInfo As New DataSet
        Dim SubSystemPermissionList As New DataSet

        SubSystemPermissionDac = New SubSystemPermissionDac

        '指定されたユーザをデータモデルに格納する
        PermissionUserInfo = UserInfoDac.PermissionUserInfo(userContext.JimushoID, userID, Nothing, Nothing, 0)
        ' A user ID with no UserInfo row still gets a grid column. A placeholder row with an empty
        ' name and FuncPermissionFlg False is added, and AcceptChanges leaves it in the Unchanged
        ' state.
        If PermissionUserInfo.Tables("UserInfo").Rows.Count = 0 Then
            Dim dr As DataRow = PermissionUserInfo.Tables("UserInfo").NewRow
            With dr
                .Item("UserID") = userID
                .Item("UserName") = String.Empty
                .Item("FuncPermissionFlg") = False
            End With
            PermissionUserInfo.Tables("UserInfo").Rows.Add(dr)
            PermissionUserInfo.AcceptChanges()
        End If

        '全てデータモデルに格納する
        SubSystemPermissionList = SubSystemPermissionDac.PermissionList(userContext.JimushoID, userID, Nothing, Nothing, 0)

        '権限リストを作成する
        bllRtnList = Me.makePermission(userContext, PermissionUserInfo, SubSystemPermissionList)

        Return bllRtnList

    End Function

    ''' <summary>
    ''' サブシステムリストを取得する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="UserInfo">名前・権限設定情報</param>
    ''' <param name="SubSystemPermissionList">サブシステム情報</param>
    ''' <remarks>
    ''' </remarks>
    Private Function makePermission(ByVal userContext As UserContextData, _
                                    ByVal UserInfo As DataSet, _
                                    ByVal SubSystemPermissionList As DataSet) As PermissionResultData

        Dim i As Integer
        Dim dac As New SystemControlDac
        Dim bllRtnList As New PermissionResultData
        Dim SubSystemInfo As New DataSet
        Dim myDataSet As New DataSet
        ' Later lookups spell this table and the permission list table with different letter case.
        ' DataTableCollection falls back to a case-insensitive match, so they resolve only while
        ' no second table differs from these names by case alone.
        myDataSet.Tables.Add("SubSystemPermission")
        myDataSet.Tables("SubSystempermission").Columns.Add("SubSystemID", GetType(String)) 'サブシステムID
        myDataSet.Tables("SubSystempermission").Columns.Add("SubSystemName", GetType(String)) 'サブシステム名
        myDataSet.Tables("SubSystempermission").Columns.Add("LicenseInfo", GetType(String))
        myDataSet.Tables("SubSystemPermission").Columns.Add("LicenseCountAll", GetType(Integer))
        myDataSet.Tables("SubSystemPermission").Columns.Add("LicenseCountNokori", GetType(Integer))

        'ユーザー単位でデータセットにカラム追加
        For Each dr As DataRow In UserInfo.Tables("UserInfo").Rows
            myDataSet.Tables("SubSystemPermission").Columns.Add(UserInfo.Tables("UserInfo").Rows(i)("UserID").ToString, GetType(Boolean))
            myDataSet.Tables("SubSystemPermission").Columns(UserInfo.Tables("UserInfo").Rows(i)("UserID").ToString).Caption _
                = UserInfo.Tables("UserInfo").Rows(i)("UserName").ToString
            myDataSet.Tables("SubSystemPermission").Columns(UserInfo.Tables("UserInfo").Rows(i)("UserID").ToString).DefaultValue = False
            i += 1
        Next

        'サブシステムリスト作成
        SubSystemInfo = dac.PermissionSubSystemInfo(userContext.JimushoID, Nothing, Nothing, 0)

        '先にサブシステム情報を加える
        i = 0
        ' dr is reassigned to the new grid row, and the source subsystem row is read through index
        ' i, so i must be reset to 0 before this loop.
        For Each dr As DataRow In SubSystemInfo.Tables("SubSystemInfo").Rows

            '１行作成
            dr = myDataSet.Tables("SubSystemPermission").NewRow
            dr.Item("SubSystemID") = CType(SubSystemInfo.Tables("SubSystemInfo").Rows(i)("SubSystemID"), String)
            dr.Item("SubSystemName") = CType(SubSystemInfo.Tables("SubSystemInfo").Rows(i)("SubSystemName"), String)

            ' ライセンス情報
            Dim LicenseInfo As String = ""
            ' Expiry warnings cover the 30 days from today.
            Dim CONST_DAYS_WARN As Integer = 30
            Dim KIGEN_KYOUKU As Date = Date.Today
            If Not IsDBNull(SubSystemInfo.Tables("SubSystemInfo").Rows(i)("ToKigen")) Then

                Dim LicenseKigen As Date = CType(SubSystemInfo.Tables("SubSystemInfo").Rows(i)("ToKigen"), DateTime)
                If CType(SubSystemInfo.Tables("SubSystemInfo").Rows(i)("TrialFlg"), Boolean) Then
                    LicenseInfo = "体験版です。"
                End If
                ' A ToKigen before today gives the expired text. A ToKigen from today up to 29
                ' days ahead gives the dated text. A ToKigen 30 or more days ahead leaves the text
                ' empty, unless TrialFlg has already put the trial text first.
                If KIGEN_KYOUKU > LicenseKigen Then
                    LicenseInfo = LicenseInfo & "期限切れです。"
                ElseIf KIGEN_KYOUKU.AddDays(CONST_DAYS_WARN) > LicenseKigen Then
                    LicenseInfo = LicenseInfo & "期限は" & Format(LicenseKigen, "yyyy/MM/dd/") & "です。"
                End If

                dr.Item("LicenseInfo") = LicenseInfo
                ' LicenseCount is converted with CType, so a row with ToKigen set must carry a
                ' non-null LicenseCount.
                dr.Item("LicenseCountAll") = CType(SubSystemInfo.Tables("SubSystemInfo").Rows(i)("LicenseCount"), Integer)
                dr.Item("LicenseCountNokori") = 0 'バージョンアップ時にはセットしない
            Else
                ' A null ToKigen is treated as no license at all, with both counts set to 0.
                LicenseInfo = "ライセンスがありません。"
                dr.Item("LicenseInfo") = LicenseInfo
                dr.Item("LicenseCountAll") = 0
                dr.Item("LicenseCountNokori") = 0
            End If

            myDataSet.Tables("SubSystemPermission").Rows.Add(dr)
            i += 1
        Next

        '権限チェック
        i = 0
        ' Each permission record is matched to the first grid row whose trimmed SubSystemID equals
        ' its own, and Exit For stops the scan there. Records whose subsystem is not in the grid,
        ' or whose UserID has no column (IndexOf returns -1), are skipped, so permissions of users
        ' outside the loaded set never appear.
        For Each UserPermissionList As DataRow In SubSystemPermissionList.Tables("SubSystemPermissionList").Rows

            For Each GamenInfo As DataRow In myDataSet.Tables("SubSystemPermission").Rows

                If GamenInfo("SubSystemID").ToString.Trim = _
                    SubSystemPermissionList.Tables("SubsystemPermissionList").Rows(i)("SubSystemID").ToString.Trim Then
                    Dim idx As Integer = myDataSet.Tables("SubSystemPermission").Columns.IndexOf(SubSystemPermissionList.Tables("SubsystemPermissionList").Rows(i)("UserID").ToString)
                    If idx <> -1 Then
                        GamenInfo(SubSystemPermissionList.Tables("SubsystemPermissionList").Rows(i)("UserID").ToString) = True
                    End If
                    Exit For
                End If
            Next
            i += 1

        Next

        bllRtnList.PermissionDataSet = myDataSet

        Return bllRtnList

    End Function

    ''' <summary>
    ''' サブシステム権限を保存する
    ''' </summary>
    ''' <param name="userContext">ユーザコンテキスト</param>
    ''' <param name="myDataSet">採用・不採用の配列</param>
    ''' <remarks>
    ''' </remarks>
    Public Function SubSystemPermissionSave(ByVal userContext As UserContextData, _
                                             ByVal myDataSet As DataSet) As Integer

        Dim con As SqlConnection = Nothing
        Dim ret As Integer

        Try

            con = Connection.Create("Pap05DB")
            con.Open()
            Dim trans As SqlTransaction = con.BeginTransaction()

            Try

                Dim SubSystemPermissionDac As New SubSystemPermissionDac
                Dim myDataSetCopy As New DataSet
                Dim rtn As Integer
                ' The insert works on a copy, so whatever the DAC does to the DataSet does not
                ' reach the caller's object.
                myDataSetCopy = myDataSet.Copy

                'サブシステム権限のデータをすべて削除する
                rtn = SubSystemPermissionDac.SetPermissionDelete(userContext.JimushoID, _
                                                                 con, _
                                                                 trans, _
                                                                 0)

                'サブシステム権限を登録する
                rtn = SubSystemPermissionDac.SetPermissionInsert(userContext, _
                                                                 myDataSetCopy, _
                                                                 con, _
                                                                 trans, _
                                                                 0)

                trans.Commit()

                ' Only the insert's count is returned, because the delete's count is overwritten.
                ret = rtn

            Catch ex As Exception
                ' Rollback runs before the exception is rethrown, and the outer Finally then
                ' disposes the connection whether or not the commit happened.
                trans.Rollback()
                Throw
            End Try

        Catch ex As Exception
            Throw
        Finally
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try

        Return ret

    End Function

#End Region

End Class
