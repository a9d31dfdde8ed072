' Builds and saves the client-by-user permission matrix for an office. KomonsakiPermission and
' KomonsakiPermissionByOneUser load user rows and stored permission rows and pass them to
' makePermission. That method returns a data set with two tables: KomonsakiPermission, one row per
' client with a Boolean column per user, and KomonsakiAll, one row per user carrying that user's
' all-clients flag. KomonsakiPermissionSave takes a data set of that shape back and writes it in
' one transaction. It stores the all-clients flags first, then calls PermissionDelete with the
' distinct client IDs and the all-clients users, then calls SetPermissionInsert.
Imports Jalnorex.Ixvorio.Common.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersionAttribute("2.70.1")> _
Public Class CmmKomonsakiPermissionLogic
    Inherits BusinessLogicBase

    ''' <summary>
    ''' IXVORIO KomonsakiPermissionBusinessLogic
    ''' 顧問先権限設定に使用する情報を返す
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function KomonsakiPermission(ByVal userContext As UserContextData) As PermissionResultData

        Dim UserInfoDac As New UserInfoDac
        Dim userinfoDS As New DataSet

        Dim KomonsakiPermissionDac As New KomonsakiPermissionDac
        Dim kominsakiPermissonDS As New DataSet

        Dim permissionResultDT As PermissionResultData

        ' This call names only the office, unlike the one-user variant below, which also passes
        ' userID.
        userinfoDS = UserInfoDac.PermissionUserInfo(userContext.JimushoID, _
                                                    Nothing, _
                                                    Nothing, _
                                                    0)

        kominsakiPermissonDS = KomonsakiPermissionDac.PermissionList(userContext.JimushoID, _
                                                                      Nothing, _
                                                                      Nothing, _
                                                                      0)

        permissionResultDT = makePermission(userContext, _
                                            userinfoDS, _
                                            kominsakiPermissonDS)

        ' Kensakukey is dropped only on this path; KomonsakiPermissionByOneUser returns it in the
        ' table.
        permissionResultDT.PermissionDataSet.Tables("KomonsakiPermission").Columns.Remove("Kensakukey")

        Return permissionResultDT

    End Function

    ''' <summary>
    ''' IXVORIO KomonsakiPermissionBusinessLogic
    ''' 顧問先権限設定に使用する情報を返す
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Function KomonsakiPermissionByOneUser(ByVal userContext As UserContextData, _
                                                 ByVal userID As String) As PermissionResultData

        Dim UserInfoDac As New UserInfoDac
        Dim userinfoDS As New DataSet

        Dim KomonsakiPermissionDac As New KomonsakiPermissionDac
        Dim kominsakiPermissonDS As New DataSet

        Dim permissionResultDT As PermissionResultData

        userinfoDS = UserInfoDac.PermissionUserInfo(userContext.JimushoID, _
                                                    userID, _
                                                    Nothing, _
                                                    Nothing, _
                                                    0)

        ' ※画面から編集した情報は、DBに登録されていないため。
        If userinfoDS.Tables("UserInfo").Rows.Count = 0 Then
            Dim dr As DataRow = userinfoDS.Tables("UserInfo").NewRow
            dr("UserID") = userID
            dr("UserName") = String.Empty
            dr("FuncPermissionFlg") = False
            userinfoDS.Tables("UserInfo").Rows.Add(dr)
            userinfoDS.AcceptChanges()
        End If


        kominsakiPermissonDS = KomonsakiPermissionDac.PermissionList(userContext.JimushoID, _
                                                                      userID, _
                                                                      Nothing, _
                                                                      Nothing, _
                                                                      0)

        permissionResultDT = makePermission(userContext, _
                                            userinfoDS, _
                                            kominsakiPermissonDS)

        Return permissionResultDT

    End Function

    ''' <summary>
    ''' Returns a new data set; of the inputs, only the KomonsakiPermissionList table changes, by
    ''' having a primary key set. UserInfo must hold a UserInfo table with UserID, UserName and
    ''' KomonsakiPermissionFlg columns. KomonsakiPermissionList must hold a KomonsakiPermissionList
    ''' table with JimushoID, KomonsakiID and UserID columns.
    ''' </summary>
    Public Function makePermission(ByVal userContext As UserContextData, _
                                   ByVal UserInfo As DataSet, _
                                   ByVal KomonsakiPermissionList As DataSet) As PermissionResultData


        Dim KomonsakiUtilDac As New KomonsakiUtilDac
        Dim KomonsakiListByPermassion As DataSet
        Dim permissionTable As DataTable
        Dim AllTable As DataTable
        Dim permissonResultDT As New PermissionResultData
        Dim PermissonDS As New DataSet
        Dim basicRow As DataRow
        Dim permissionRow As DataRow
        Dim permissionCol As DataColumn

        With PermissonDS
            .Tables.Add("KomonsakiPermission")
            ' Table lookups by name are case-insensitive when there is no exact match, so
            ' "Komonsakipermission" resolves to the table added just above.
            .Tables("Komonsakipermission").Columns.Add("KomonsakiID", GetType(String))
            .Tables("Komonsakipermission").Columns.Add("KomonsakiName", GetType(String))
            .Tables("Komonsakipermission").Columns.Add("Kensakukey", GetType(String))

            .Tables.Add("KomonsakiAll")
            .Tables("KomonsakiAll").Columns.Add("JimushoID", GetType(String))
            .Tables("KomonsakiAll").Columns.Add("UserID", GetType(String))
            .Tables("KomonsakiAll").Columns.Add("KomonsakiPermissionFlg", GetType(Boolean))
        End With

        permissionTable = PermissonDS.Tables("KomonsakiPermission")
        AllTable = PermissonDS.Tables("KomonsakiAll")

        ' User columns are added before any client rows, so each new row gets False in every user
        ' column from DefaultValue. A UserID that appears twice makes Columns.Add throw, because
        ' column names must be unique. The column caption carries the user's display name.
        For Each permissionRow In UserInfo.Tables("UserInfo").Rows
            permissionTable.Columns.Add(NullReplace.NStr(permissionRow("UserID")), GetType(Boolean))
            permissionTable.Columns(NullReplace.NStr(permissionRow("UserID"))).Caption = NullReplace.NStr(permissionRow("UserName"))
            permissionTable.Columns(NullReplace.NStr(permissionRow("UserID"))).DefaultValue = False

            basicRow = AllTable.NewRow
            basicRow("UserID") = NullReplace.NStr(permissionRow("UserID"))
            basicRow("KomonsakiPermissionFlg") = NullReplace.NBool(permissionRow("KomonsakiPermissionFlg"))
            AllTable.Rows.Add(basicRow)

        Next

        ' 顧問先一覧の取得
        KomonsakiListByPermassion = KomonsakiUtilDac.GetKomonsakiListByPermission(userContext.JimushoID, _
                                                                                  Nothing, _
                                                                                  Nothing, _
                                                                                  0)

        ' Every client returned for the office becomes a row, whether or not any user holds
        ' permission for it.
        For Each permissionRow In KomonsakiListByPermassion.Tables("KomonsakiList").Rows
            basicRow = permissionTable.NewRow
            basicRow("komonsakiID") = NullReplace.NStr(permissionRow("komonsakiID"))
            basicRow("KomonsakiName") = NullReplace.NStr(permissionRow("KomonsakiName"))
            '検索用キー名を追加
            basicRow("Kensakukey") = NullReplace.NStr(permissionRow("Kensakukey"))
            permissionTable.Rows.Add(basicRow)
        Next

        With KomonsakiPermissionList.Tables("KomonsakiPermissionList")
            Dim keyArray(2) As DataColumn
            keyArray(0) = .Columns("JimushoID")
            keyArray(1) = .Columns("KomonsakiID")
            keyArray(2) = .Columns("UserID")

            ' The three-column key lets Rows.Find below look up an office, client and user triple
            ' directly. Setting the key throws if the list already contains duplicate triples.
            .PrimaryKey = keyArray
        End With

        ' Every column is tried as a user ID, including the KomonsakiID, KomonsakiName and
        ' Kensakukey columns. For example, with user columns U1 and U2 and a stored entry (office,
        ' K1, U2), the K1 row ends with U1 False and U2 True.
        For Each basicRow In permissionTable.Rows
            For Each permissionCol In permissionTable.Columns

                With KomonsakiPermissionList.Tables("KomonsakiPermissionList").Rows
                    If .Find(New Object() _
                             {userContext.JimushoID, _
                                basicRow("komonsakiID"), _
                                Strings.EscapeQ(permissionCol.ColumnName, False)}) IsNot Nothing _
                      Then
                        basicRow(NullReplace.NStr(permissionCol.ColumnName)) = True
                    End If
                End With
            Next
        Next

        ' AcceptChanges leaves all rows Unchanged, so later edits to the matrix are the only
        ' pending changes.
        PermissonDS.AcceptChanges()
        permissonResultDT.PermissionDataSet = PermissonDS


        Return permissonResultDT

    End Function

    Public Sub KomonsakiPermissionSave(ByVal userContext As UserContextData, _
                                       ByVal PermissionDS As DataSet)

        Dim cn As SqlClient.SqlConnection = Nothing
        Dim tr As SqlClient.SqlTransaction

        Try

            cn = Connection.Create("Pap05DB")
            cn.Open()
            ' tr is assigned only after the connection opens. A failure before that reaches the
            ' outer handler, which rethrows without a rollback.
            tr = cn.BeginTransaction()

            Try

                Dim AllPermissionArray As New ArrayList
                Dim NotPermissionArray As New ArrayList
                ' Users with the all-clients flag are split out, and their column is removed from
                ' the caller's KomonsakiPermission table, so SetPermissionInsert never sees
                ' per-client cells for them. The flag must not be DBNull and the user's column
                ' must exist, or this loop throws.
                For Each basicRow As DataRow In PermissionDS.Tables("KomonsakiAll").Rows
                    If DirectCast(basicRow("KomonsakiPermissionFlg"), Boolean) Then
                        AllPermissionArray.Add(basicRow("UserID").ToString)
                        PermissionDS.Tables("KomonsakiPermission").Columns.Remove(basicRow("UserID").ToString)
                    Else
                        NotPermissionArray.Add(basicRow("UserID").ToString)
                    End If
                Next

                ' パラメータのリストを作成する（データセットに同じ顧問先コードは複数行必要ないため）
                Dim parmKomonsakiList As New List(Of String)
                ' Each client ID is kept once, in first-seen order; List.Contains makes this a
                ' linear check per row.
                For Each basicRow As DataRow In PermissionDS.Tables("KomonsakiPermission").Rows
                    If Not parmKomonsakiList.Contains( _
                        NullReplace.NStr(basicRow("KomonsakiID"))) Then

                        parmKomonsakiList.Add(NullReplace.NStr(basicRow("KomonsakiID")))

                    End If
                Next

                Dim KomonsakiPermissionDac As New CmmKomonsakiPermissionDac


                ' 顧問先権限更新処理の呼出し。
                ' True の指定は顧 問 先 の 権 限 を 与 え る  という処理
                KomonsakiPermissionDac.KomonsakiPsermissionUpdate(True, _
                                                userContext.JimushoID, _
                                                AllPermissionArray, _
                                                cn, tr, 0)

                ' 他の顧問先を全員に割り当てる（True）か、
                ' 登録した顧問先を全員に割り当てない（False）かを
                ' 区別して登録する。
                KomonsakiPermissionDac.KomonsakiPsermissionUpdate(False, _
                                                                  userContext.JimushoID, _
                                                                  NotPermissionArray, _
                                                                  cn, _
                                                                  tr, _
                                                                  0)
                ' 一度更新対象のユーザＩＤをはずす
                KomonsakiPermissionDac.PermissionDelete(userContext.JimushoID, _
                                                         parmKomonsakiList, _
                                                         AllPermissionArray, _
                                                         cn, tr, 0)
                ' 任意のユーザから任意の顧問先IDへのデータを登録する。
                KomonsakiPermissionDac.SetPermissionInsert(userContext, PermissionDS, cn, tr, 0)

                tr.Commit()


            Catch ex As Exception
                ' A failure in any of the four DAC calls rolls all of them back together before
                ' the exception is rethrown unchanged.
                tr.Rollback()
                Throw
            End Try
        Catch ex As Exception
            Throw
        Finally
            ' Only the connection is disposed here; it is still Nothing if Connection.Create
            ' failed.
            If cn IsNot Nothing Then
                cn.Dispose()
            End If
        End Try

    End Sub

End Class
