' Holds business logic for data conversion, function permissions and completion status.
' ConvertTables loads a subsystem's converter assembly by name and runs it for the caller's
' context and then each child context. All of that work shares one connection and one transaction,
' so every target commits together or none does. CmmFuncPermissionLogic builds a grid of functions
' against users from user, function and permission lists, and saves an edited grid back.
' CmmKanryoHyojiBusinessLogic resolves which internal ID each requested subsystem should use by
' walking a previous-year ID chain. The update class guards a single DAC call.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.DataAccess

''' <summary>
''' クラス名:CmmConvertTableLogic
''' 
''' 機能　　　:コンバートテーブルのビジネスロジック
''' 規約　　　:CommonBusinessLogicの透過.vb参照
''' </summary>
''' <remarks>
''' </remarks>
Public Class CmmConvertTableLogic

    '***************************************************************************
    '　機能：コンバートテーブルを行う
    '***************************************************************************
    Public Sub ConvertTables(ByVal UserContext As UserContextData, ByVal ChildUserContext() As UserContextData, ByVal ToVersion As Integer)
        ' The outer Try catches failures in creating, opening or starting the transaction, which
        ' occur before the inner handlers exist; Pap05Exception passes through, anything else is
        ' wrapped.
        Try
            Dim con As New SqlClient.SqlConnection
            ' The converter and every DAC call below receive this connection and transaction, so
            ' all targets are converted as one unit.
            con = Connection.Create("Pap05DB")
            con.Open()
            Dim trans As SqlClient.SqlTransaction
            trans = con.BeginTransaction
            Try
                ' The assembly file and class name both come from the subsystem ID: for an ID
                ' "Abc", the file is "Abc.Convert.BusinessLogic.dll" and the class is
                ' "AbcConvertControlLogic".
                Dim assyPath As String = UserContext.SubSystemID & ".Convert.BusinessLogic.dll"
                Dim ocl As Object
                ocl = InstanceUtil.CreateInstance(assyPath, UserContext.SubSystemID & "ConvertControlLogic", Nothing)

                ' Counts one pass for the parent context plus one per child: no children gives 1
                ' pass, and two children give 3.
                Dim ChildCount As Integer
                If ChildUserContext Is Nothing Then
                    ChildCount = 1
                Else
                    ChildCount = 1 + ChildUserContext.Length
                End If

                Dim cdac As New ConvertTableDac
                Dim fuk As New FwkKomonsakiUtilLogic
                Dim targetTable As DataSet
                Dim ConvertTable As DataSet
                Dim TargetUserContext As UserContextData
                Dim TargetFlag As Boolean

                ' The flag is computed only for the parent's subsystem; every child pass overrides
                ' it with False.
                TargetFlag = GetConvertKbn(UserContext, UserContext.SubSystemID, ToVersion, con, trans)

                For ChildIndex As Integer = 0 To ChildCount - 1
                    If ChildIndex = 0 Then
                        TargetUserContext = UserContext
                    Else
                        TargetUserContext = ChildUserContext(ChildIndex - 1)
                        TargetFlag = False
                    End If

                    targetTable = cdac.GetTableData(TargetUserContext, TargetFlag, con, trans)

                    ' The converter's ConvertController is invoked by name with this array, so the
                    ' element order (context, version, flag, tables, connection, transaction) must
                    ' match its parameter list.
                    Dim sParams() As Object = {TargetUserContext, ToVersion, TargetFlag, targetTable, con, trans}
                    ConvertTable = InstanceUtil.ExcuteInstanceMethod(ocl, "ConvertController", sParams)

                    ' An empty or missing result aborts the whole run; being inside the inner Try,
                    ' it leads to a rollback of every target already written.
                    If ConvertTable Is Nothing OrElse ConvertTable.Tables.Count = 0 Then
                        Throw New Pap05ArgumentException("コンバートされたデータが一件もありませんでした。")
                    End If

                    ' Converted tables are written before the version stamp, and both stay
                    ' uncommitted until every target has passed.
                    cdac.PutTableData(TargetUserContext, ConvertTable, ToVersion, con, trans)
                    cdac.UpdateDataVersion(TargetUserContext, ToVersion, con, trans, False, 0)
                Next


                ' Commit happens once, after the last target, so a failure on any child also
                ' undoes the parent.
                trans.Commit()
                con.Close()

            Catch pe As Pap05Exception
                trans.Rollback()
                con.Close()
                Throw pe
            Catch ex As Exception
                trans.Rollback()
                con.Close()
                Throw New Pap05DBException("テーブルコンバート出力中にエラーが発生しました。", ex)
            End Try
        Catch pe As Pap05Exception
            Throw pe
        Catch ex As Exception
            Throw New Pap05DBException("テーブルコンバート出力中にエラーが発生しました。", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is nothing to check or when no listed internal ID exists under any
    ''' old version; returns False at the first internal ID found under some old version.
    ''' </summary>
    Private Function GetConvertKbn(ByVal UserContext As UserContextData, _
                   ByVal SubSystemID As String, _
                   ByVal ToDataVersion As Integer, _
                   ByVal Con As SqlClient.SqlConnection, _
                   ByVal Trans As SqlClient.SqlTransaction) As Boolean

        Dim Dac As New ConvertTableDac
        Dim Fuk As New FwkKomonsakiUtilLogic
        Dim KomList As DataSet
        Dim VerList As DataSet
        Dim i, j, NaibuID As Integer

        Dim VerDac As New VersionControlDac

        KomList = Dac.GetSubSystemKomonsakiList(UserContext, SubSystemID, ToDataVersion, Con, Trans)

        ' An empty list returns True before the version list is read, so a missing version
        ' definition only raises an error when there are internal IDs to check.
        If KomList Is Nothing OrElse KomList.Tables(0).Rows.Count = 0 Then
            Return True
        End If

        VerList = VerDac.GetOldVersionList(UserContext, SubSystemID, ToDataVersion, Con, Trans)
        If VerList Is Nothing OrElse VerList.Tables(0).Rows.Count = 0 Then
            Throw New Pap05ArgumentException("コンバート対象のバージョンが定義されていません。")
        End If

        ' Every internal ID is checked against every old version. For example, with internal ID 5
        ' and versions 3 and 4, a hit for (5, 3) returns False without checking version 4.
        For i = 0 To KomList.Tables(0).Rows.Count - 1
            NaibuID = NInt(KomList.Tables(0).Rows(i).Item("NaibuID"))

            'VerListは自サブシステムのコンバートバージョンも含まれている
            For j = 0 To VerList.Tables(0).Rows.Count - 1
                If Dac.IsExistNaibuID(UserContext, NaibuID, SubSystemID, NInt(VerList.Tables(0).Rows(j).Item("DataVersion")), Con, Trans) Then
                    Return False
                End If
            Next
        Next

        Return True

    End Function

End Class

''' <summary>
''' Builds and saves a grid whose rows are functions and whose Boolean columns are users, keyed by
''' UserID.
''' </summary>
<ClassVersionAttribute("11.2.0")> Public Class CmmFuncPermissionLogic
    Inherits BusinessLogicBase
    ''' <summary>
    ''' These function IDs are option-licensed; makePermission drops them from the grid when the
    ''' licence is absent.
    ''' </summary>
    Public Const Con_GyomuShoriboFuncID As String = "GyomuShoribo"
    Public Const Con_MyNumberFuncID As String = "MyNumber"

    Public Function FuncPermission(ByVal userContext As UserContextData) As PermissionResultData
        Dim udac As New UserInfoDac
        Dim dtlUser As New DataSet
        Dim Dac As New FuncPermissionDac
        Dim dtlFuncPermission As New DataSet
        Dim PermissionData As PermissionResultData

        ' Loads every user of the caller's office, so the grid gets one column per user.
        dtlUser = udac.PermissionUserInfo(userContext.JimushoID, Nothing, Nothing, 0)
        dtlFuncPermission = Dac.PermissionList(userContext.JimushoID, Nothing, Nothing, 0)

        PermissionData = makePermission(userContext, dtlUser, dtlFuncPermission)
        Return PermissionData
    End Function

    Public Function FuncPermissionByOneUser(ByVal userContext As UserContextData, ByVal userID As String) As PermissionResultData
        Dim udac As New UserInfoDac
        Dim dtlUser As New DataSet
        Dim Dac As New FuncPermissionDac
        Dim dtlFuncPermission As New DataSet
        Dim PermissionData As PermissionResultData

        dtlUser = udac.PermissionUserInfo(userContext.JimushoID, userID, Nothing, Nothing, 0)
        ' A user with no record still gets a placeholder row (blank name, flag False), so the grid
        ' has a column for them; AcceptChanges leaves it Unchanged.
        If dtlUser.Tables("UserInfo").Rows.Count = 0 Then
            Dim userRow As DataRow = dtlUser.Tables("UserInfo").NewRow
            userRow("UserID") = userID
            userRow("UserName") = String.Empty
            userRow("FuncPermissionFlg") = False

            dtlUser.Tables("UserInfo").Rows.Add(userRow)
            dtlUser.AcceptChanges()
        End If

        dtlFuncPermission = Dac.PermissionList(userContext.JimushoID, userID, Nothing, Nothing, 0)

        PermissionData = makePermission(userContext, dtlUser, dtlFuncPermission)
        Return PermissionData
    End Function

    ''' <summary>
    ''' Produces two tables: FuncPermission, with one row per non-manager function and one Boolean
    ''' column per user defaulting to False, and FuncAll, with one row per user carrying JimushoID
    ''' and FuncPermissionFlg. Cells are then set True from the permission list.
    ''' </summary>
    Public Function makePermission(ByVal userContext As UserContextData, ByVal UserInfo As DataSet, ByVal FuncPermissionList As DataSet) As PermissionResultData
        Dim udac As New FuncListDac
        Dim dtlFunc As DataSet = New DataSet
        Dim nol, idx As Integer
        Dim PermissionData As New PermissionResultData
        Dim newDtl As New DataSet

        Dim GyomuShoribo As Boolean = hasOptionLicense(userContext, "Cmm", Con_GyomuShoriboFuncID)
        Dim MyNumber As Boolean = hasOptionLicense(userContext, "Cmm", Con_MyNumberFuncID)

        newDtl.Tables.Add("FuncPermission")
        ' The lowercase spelling still finds "FuncPermission", because DataSet table lookup falls
        ' back to a case-insensitive match when only one table matches.
        newDtl.Tables("Funcpermission").Columns.Add("FuncID", GetType(String))
        newDtl.Tables("Funcpermission").Columns.Add("FuncName", GetType(String))

        newDtl.Tables.Add("FuncAll")
        newDtl.Tables("FuncAll").Columns.Add("JimushoID", GetType(String))
        newDtl.Tables("FuncAll").Columns.Add("UserID", GetType(String))
        newDtl.Tables("FuncAll").Columns.Add("FuncPermissionFlg", GetType(Boolean))

        For Each dtlUserRow As DataRow In UserInfo.Tables("UserInfo").Rows
            ' nol advances in step with the For Each, so Rows(nol) is the current user row; a
            ' repeated UserID would make Columns.Add throw.
            newDtl.Tables("FuncPermission").Columns.Add(UserInfo.Tables("UserInfo").Rows(nol)("UserID").ToString, GetType(Boolean))
            newDtl.Tables("FuncPermission").Columns(UserInfo.Tables("UserInfo").Rows(nol)("UserID").ToString).Caption = UserInfo.Tables("UserInfo").Rows(nol)("UserName").ToString
            newDtl.Tables("FuncPermission").Columns(UserInfo.Tables("UserInfo").Rows(nol)("UserID").ToString).DefaultValue = False

            dtlUserRow = newDtl.Tables("FuncAll").NewRow
            dtlUserRow("JimushoID") = UserInfo.Tables("UserInfo").Rows(nol)("JimushoID").ToString
            dtlUserRow("UserID") = UserInfo.Tables("UserInfo").Rows(nol)("UserID").ToString
            ' The flag goes through its string form, so the column must hold a value that CBool
            ' can parse, such as "True" or "False".
            dtlUserRow("FuncPermissionFlg") = CBool(UserInfo.Tables("UserInfo").Rows(nol)("FuncPermissionFlg").ToString)
            newDtl.Tables("FuncAll").Rows.Add(dtlUserRow)

            nol = nol + 1
        Next

        dtlFunc = udac.FuncListSelect(Nothing, Nothing, 0)

        nol = 0
        For Each dtlFuncSubsystem As DataRow In dtlFunc.Tables("FuncList").Rows
            ' Functions with ManagerFlg set never get a row, so any permissions recorded for them
            ' are ignored later.
            If CBool(dtlFunc.Tables("FuncList").Rows(nol)("ManagerFlg")) = False Then
                If NStr(dtlFunc.Tables("FuncList").Rows(nol)("FuncID")) = Con_GyomuShoriboFuncID Then
                    If GyomuShoribo = False Then
                        ' Jumping to Next_Func skips the row but still advances nol, keeping it
                        ' aligned with the For Each.
                        GoTo Next_Func
                    End If
                End If
                If NStr(dtlFunc.Tables("FuncList").Rows(nol)("FuncID")) = Con_MyNumberFuncID Then
                    If MyNumber = False Then
                        GoTo Next_Func
                    End If
                End If

                dtlFuncSubsystem = newDtl.Tables("FuncPermission").NewRow
                dtlFuncSubsystem("FuncID") = dtlFunc.Tables("FuncList").Rows(nol)("FuncID").ToString
                dtlFuncSubsystem("FuncName") = dtlFunc.Tables("FuncList").Rows(nol)("FuncName").ToString
                newDtl.Tables("FuncPermission").Rows.Add(dtlFuncSubsystem)
            End If
Next_Func:
            nol = nol + 1
        Next

        nol = 0
        For Each dtlPermissionRow As DataRow In FuncPermissionList.Tables("FuncPermissionList").Rows
            For Each dtlFuncRow As DataRow In newDtl.Tables("FuncPermission").Rows
                ' FuncIDs are compared after trimming. For example, a permission record for "A "
                ' with user "u1" matches row "A" and sets column u1 to True.
                If dtlFuncRow("FuncID").ToString.Trim = FuncPermissionList.Tables("FuncPermissionList").Rows(nol)("FuncID").ToString.Trim Then
                    idx = newDtl.Tables("FuncPermission").Columns.IndexOf(FuncPermissionList.Tables("FuncPermissionList").Rows(nol)("UserID").ToString)
                    ' idx is -1 when the permission's user has no column, as for other users in
                    ' the single-user grid; such records are skipped.
                    If idx <> -1 Then
                        dtlFuncRow.Item(FuncPermissionList.Tables("FuncPermissionList").Rows(nol)("UserID").ToString) = True
                    End If
                    ' Leaves the inner loop at the first matching function row, so each permission
                    ' record sets at most one cell.
                    GoTo Exit_Loop
                End If
            Next
Exit_Loop:
            nol = nol + 1
        Next

        PermissionData.PermissionDataSet = newDtl
        Return PermissionData
    End Function

    'オプションライセンスを保有しているか
    Private Function hasOptionLicense(ByVal userContext As UserContextData, _
                                      ByVal subSystemID As String, _
                                      ByVal optionFuncID As String) As Boolean

        Dim dac As FwkAccessControllerLogic = New FwkAccessControllerLogic
        Dim licence As OptionLicenceData = dac.HasOptionLicence(userContext, subSystemID, optionFuncID)
        dac = Nothing

        ' Only Valid_Licence grants the option; Not_Used, Misalemnt_Licence and any unlisted state
        ' all fall through to False.
        Select Case licence.LicenceState
            Case FwkConst.OptionLicenceKbn.Not_Used '使用不可（対象外条件もここに含まれる）
                Return False
            Case FwkConst.OptionLicenceKbn.Valid_Licence '使用可
                Return True
            Case FwkConst.OptionLicenceKbn.Misalemnt_Licence 'ライセンスエラー
                Return False
        End Select

        Return False
    End Function

    Public Sub FuncPermissionSave(ByVal userContext As UserContextData, ByVal myDataSet As DataSet)
        Dim con As SqlClient.SqlConnection = Nothing
        Dim tran As SqlClient.SqlTransaction
        Try
            con = Connection.Create("Pap05DB")
            con.Open()
            tran = con.BeginTransaction
            Try

                Dim lUdac As New UserInfoDac
                Dim fUdac As New FuncListDac
                Dim fpUdac As New FuncPermissionDac
                Dim dtlDeleteUserList As New ArrayList
                Dim dtlInsertRow As DataRow
                ' Works on a copy, so removing columns below does not alter the caller's DataSet.
                Dim dtlUpdateUser As DataSet = myDataSet.Copy

                '更新対象者を取得する
                For Each dtlInsertRow In dtlUpdateUser.Tables("FuncAll").Rows
                    ' A user whose mobile state is set goes into the delete list and loses their
                    ' grid column; their permission flag is not updated.
                    If lUdac.GetMobileState(userContext.JimushoID, NStr(dtlInsertRow("UserID")), con, tran, 0) Then
                        dtlDeleteUserList.Add(dtlInsertRow("UserID").ToString)
                        ' Columns.Remove throws if a FuncAll user has no matching column in
                        ' FuncPermission, so both tables must come from the same grid.
                        dtlUpdateUser.Tables("FuncPermission").Columns.Remove(dtlInsertRow("UserID").ToString)
                    Else
                        ' A user whose FuncPermissionFlg is True is also listed and their column
                        ' is removed, with the flag stored as True; otherwise the flag is stored
                        ' as False and the column is kept.
                        If CBool(dtlInsertRow("FuncPermissionFlg")) = True Then
                            dtlDeleteUserList.Add(dtlInsertRow("UserID").ToString)
                            dtlUpdateUser.Tables("FuncPermission").Columns.Remove(dtlInsertRow("UserID").ToString)

                            lUdac.FuncPsermissionUpdate(True, userContext.JimushoID, dtlInsertRow("UserID").ToString, con, tran, 0)

                        Else
                            lUdac.FuncPsermissionUpdate(False, userContext.JimushoID, dtlInsertRow("UserID").ToString, con, tran, 0)

                        End If
                    End If
                Next

                '更新情報がある場合は追加更新を行う
                fpUdac.SetPermissionListDelete(userContext.JimushoID, dtlDeleteUserList, con, tran, 0)
                ' Only the user columns left in the copy reach the insert; the flag updates,
                ' delete and insert are then committed together.
                fpUdac.SetPermissionInsert(userContext, dtlUpdateUser, con, tran, 0)

                tran.Commit()
            Catch ex As Exception
                ' Rolls back and rethrows unchanged; the Finally disposes the connection on every
                ' path.
                tran.Rollback()
                Throw
            End Try

        Catch ex As Exception
            Throw
        Finally
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try
    End Sub


End Class

Public Class CmmKanryoHyojiBusinessLogic
    Inherits BusinessLogicBase

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' 完了区分取得処理
    ''' </summary>
    ''' <param name="User">ユーザーコンテキスト</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------
    Public Function GetKanryoKbn(ByVal User As UserContextData) As DataSet
        Dim dtl As New DataSet
        Dim Dac As New KanryoHyojiDac

        ' Delegates to the DAC with only the office ID from the context.
        dtl = Dac.GetKanryoKbn(User.JimushoID)

        Return dtl
    End Function

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' 完了区分設定処理
    ''' </summary>
    ''' <param name="User">ユーザーコンテキスト</param>
    ''' <param name="KanryoKbn">更新対象区分</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------
    Public Function SetKanryoKbn(ByVal User As UserContextData, ByVal KanryoKbn As KanryoHyojiData) As KanryoHyojiResultData
        Dim result As KanryoHyojiResultData
        Dim Dac As New KanryoHyojiDac

        result = Dac.SetKanryoKbn(User, KanryoKbn)

        Return result
    End Function

    ''' <summary>
    ''' Returns one entry per requested subsystem whose ID can be resolved, choosing an internal ID
    ''' from the context's previous-year chain.
    ''' </summary>
    Public Function GetValidNaibuIDCollection(ByVal userContext As UserContextData, _
                                              ByVal validNaibuIDCollection As KomonsakiValidNaibuIDCollection) As KomonsakiValidNaibuIDCollection
        Dim dtl As DataSet
        Dim dac As New CmmKomonsakiInfoDac
        Dim nol As Integer
        Dim subsystemCollection As KomonsakiValidNaibuIDCollection = New KomonsakiValidNaibuIDCollection
        Dim countCollection As Integer
        Dim KfkuLogic As New FwkKomonsakiUtilLogic
        Dim sDac As KomonsakiUtilDac = New KomonsakiUtilDac
        Dim zennenNaibuID As Integer = userContext.Komonsaki.NaibuID
        Dim i, j, k, l As Integer
        Dim naibuIDArray As ArrayList = New ArrayList
        Dim thisYearRow() As DataRow
        Dim con As SqlClient.SqlConnection = Nothing
        Dim tran As SqlClient.SqlTransaction = Nothing

        Try
            con = Connection.Create("Pap05DB")
            con.Open()
            tran = con.BeginTransaction

            Dim row As DataRow

            ' Runs without the transaction (connection and transaction passed as Nothing); a
            ' Nothing result is treated as a query failure.
            dtl = dac.GetZennenNaibuIDError(userContext.JimushoID, zennenNaibuID, False, Nothing, Nothing)

            'ＳＱＬ失敗など。
            If dtl Is Nothing Then
                Throw New Pap05DBException("有効な顧問先が取得出来ませんでした。", _
                                            New Exception("顧問先情報を取得できませんでした。"))
            End If

            'ＩＤエラー
            'Exist...前年度内部ＩＤが存在しない（無効ＩＤ）
            Dim existrow() As DataRow = dtl.Tables(0).Select("NotExistIDErrFlg=1")

            'Oneself...内部ＩＤと前年度内部ＩＤが一致（自分自身）
            Dim oneselfrow() As DataRow = dtl.Tables(0).Select("OneselfIDErrFlg=1")

            ' A chain containing an unregistered previous-year ID, or an ID that points to itself,
            ' stops the lookup and reports the first offending row.
            If existrow.Length > 0 Then
                Throw New Pap05DBException("有効な顧問先が取得出来ませんでした。", _
                            New Exception("内部ID " & CStr(existrow(0).Item("ZennenNaibuID")) & " は顧問先情報テーブルに登録されていません。"))
            End If

            If oneselfrow.Length > 0 Then
                Throw New Pap05DBException("有効な顧問先が取得出来ませんでした。", _
                            New Exception("顧問先情報で内部IDと前年度内部IDが一致しています。内部ID = " & CStr(oneselfrow(0).Item("NaibuID"))))
            End If

            ' naibuIDArray keeps the rows' order, and index 0 is the one treated specially below.
            For Each row In dtl.Tables(0).Rows
                naibuIDArray.Add(row.Item("NaibuID"))
            Next

            '初年度も前年度も存在しない

            dtl = dac.GetKomonsakiShoriKbn(userContext.JimushoID, 0, naibuIDArray, Nothing, con, tran)

            For k = 0 To naibuIDArray.Count - 1
                ' For example, JimushoID "J1" and internal ID 12 give the filter "JimushoID = 'J1'
                ' And NaibuID = 12".
                thisYearRow = dtl.Tables(0).Select(String.Format("JimushoID = '{0}' And NaibuID = {1}", userContext.JimushoID, _
                                          CInt(naibuIDArray.Item(k))))

                ' Only for the first internal ID, a subsystem whose use flag is off is taken
                ' as-is; subsystem IDs are compared case-insensitively, and only the first
                ' matching row counts.
                If k = 0 Then
                    'コラム数ループ
                    For i = 0 To validNaibuIDCollection.Count - 1
                        'レコード数ループ
                        For j = 0 To thisYearRow.Length - 1
                            '指定サブシステムが参照先に存在する場合
                            If NStr(thisYearRow(j).Item("SubSystemID")).ToUpper = _
                                validNaibuIDCollection.GetKomonsakiValidNaibuIDData(i).SubsystemID.ToUpper Then

                                If Not NBool(thisYearRow(j).Item("SubSystemUseFlg")) Then
                                    subsystemCollection.Add(validNaibuIDCollection.GetKomonsakiValidNaibuIDData(i).SubsystemID,
                                        NInt(thisYearRow(j).Item("NaibuID")),
                                        NBool(thisYearRow(j).Item("SubSystemUseFlg")),
                                        NBool(thisYearRow(j).Item("ShorijokyoKbn")))
                                End If

                                'サブシステムIDが一致した場合、サブシステムループを抜ける
                                Exit For
                            End If
                        Next
                    Next
                End If

                For i = 0 To validNaibuIDCollection.Count - 1
                    ' A subsystem is filled from the current internal ID only while its lookup in
                    ' the result reports NaibuID 0. It then needs a row whose use flag is on and
                    ' for which HasKomonsakiDataUsingTransfer returns False.
                    If subsystemCollection.GetKomonsakiValidNaibuIDData(validNaibuIDCollection.GetKomonsakiValidNaibuIDData(i).SubsystemID).NaibuID = 0 Then
                        For j = 0 To thisYearRow.Length - 1
                            '指定サブシステムが参照先に存在する場合
                            If NStr(thisYearRow(j).Item("SubSystemID")).ToUpper = _
                                validNaibuIDCollection.GetKomonsakiValidNaibuIDData(i).SubsystemID.ToUpper Then

                                If NBool(thisYearRow(j).Item("SubSystemUseFlg")) Then
                                    If Not KfkuLogic.HasKomonsakiDataUsingTransfer(con, tran, userContext, NInt(thisYearRow(j).Item("NaibuID")), NStr(thisYearRow(j).Item("SubSystemID"))) Then
                                        subsystemCollection.Add(validNaibuIDCollection.GetKomonsakiValidNaibuIDData(i).SubsystemID,
                                            NInt(thisYearRow(j).Item("NaibuID")),
                                            NBool(thisYearRow(j).Item("SubSystemUseFlg")),
                                            NBool(thisYearRow(j).Item("ShorijokyoKbn")))
                                    End If

                                End If

                                'サブシステムIDが一致した場合、サブシステムループを抜ける
                                Exit For
                            End If
                        Next
                    End If
                Next
            Next

            Return subsystemCollection
        Catch ex As SqlClient.SqlException
            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)
        Catch ex As Exception
            Throw ex
        Finally
            ' Every path, including success, ends in a rollback, so nothing done on this
            ' transaction is kept; the connection is disposed afterwards.
            If tran IsNot Nothing Then
                tran.Rollback()
            End If
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try
    End Function
End Class

Public Class CmmKanryoKbnUpdateLogic
    Inherits BusinessLogicBase

    Public Function UpdateKomonsakiShoriKbn(ByVal user As UserContextData, ByVal ShorikyokyoKbn As Boolean, ByVal SybsystemID As String) As Integer
        Dim dac As New KanryoKbnUpdateDac

        ' Without a selected client (internal ID 0), returns 0 without calling the DAC; otherwise
        ' returns the DAC's result.
        If user.Komonsaki.NaibuID = 0 Then
            Return 0
        Else
            Return dac.SetKomonsakiShoriKbn(user, ShorikyokyoKbn, SybsystemID)
        End If

    End Function

End Class
