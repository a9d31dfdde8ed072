Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test per Common service (ccore.md section 1), called as the screens call it: through its
''' gateway, which runs the logic in process against the stand-in. Each test starts from an empty
''' test office (Db.Reset).
''' </summary>
Public Class ServiceTests

    Public Sub New()
        Db.Reset()
    End Sub

    ' 1. Client lists: staff names lose their spaces and merge; a corporate year that ends inside
    '    one calendar year (not on 31 Dec) counts from the year before.
    <Fact>
    Public Sub KomonsakiSelectListsStaffAndYears()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#, "山田 太郎", "鈴木")
        Db.Client(1102, "11012", #1/1/2023#, #9/30/2023#, "山田　太郎")
        Dim gw As New CmmKomonsakiSelectBusinessLogicGW

        Dim tanto As DataRow() = Db.Rows(gw.TantoList(Db.Ctx()).KomonData)
        Assert.Equal(New String() {"山田太郎", "鈴木"}, tanto.Select(Function(r) CStr(r("TantoNM"))).OrderBy(Function(s) s).ToArray())

        Dim nendo As DataRow() = Db.Rows(gw.NendoList(Db.Ctx()).KomonData)
        Assert.Equal(New Integer() {2022, 2023}, nendo.Select(Function(r) CInt(r("Nendo"))).ToArray())

        Assert.False(gw.HasAllKomonsakiPermission(Db.Ctx()))
    End Sub

    <Fact>
    Public Sub KomonsakiListListsTheOfficesClients()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Client(1102, "11012", #4/1/2024#, #3/31/2025#, kojin:=True)
        Dim ctx As UserContextData = Db.Ctx()
        ctx.Komonsaki.BusinessKbn = "H"
        Dim list As DataSet = New CmmKomonsakiSelectBusinessLogicGW().KomonsakiList(ctx).KomonData
        Assert.Equal(New String() {"11011"}, Db.Rows(list).Select(Function(r) CStr(r("Code"))).ToArray())
    End Sub

    ' 2. My clients: an update replaces the user's whole list.
    <Fact>
    Public Sub MyKomonsakiUpdateReplacesTheList()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Client(1102, "11012", #4/1/2023#, #3/31/2024#)
        Db.Permit("11011")
        Db.Permit("11012")
        Dim gw As New CmmMyKomonsakiSelectBusinessLogicGW
        gw.UpdateMykomon(Db.Ctx(), MyList("11011", "11012"))
        gw.UpdateMykomon(Db.Ctx(), MyList("11012"))

        Dim rows As DataRow() = Db.Rows(gw.GetMykomon(Db.Ctx()))
        Assert.Equal(1, rows.Length)
        Assert.Equal("顧問先11012", CStr(rows(0)("KomonsakiName")))
    End Sub

    Private Shared Function MyList(ByVal ParamArray ids As String()) As MyKomonsakiCollection
        Dim col As New MyKomonsakiCollection
        For i As Integer = 0 To ids.Length - 1
            col.Add(New MykomonsakiData With {.KomonsakiID = ids(i), .GroupID = 1, .SortNumber = i + 1})
        Next
        Return col
    End Function

    ' 3. My links: the settings screen deletes, then inserts its table.
    <Fact>
    Public Sub MylinkDeleteAndInsertReplaceTheLinks()
        Dim gw As New CmmMylinkLogicGW
        Dim data As MylinkResultData = gw.GetMylinkList(Db.Ctx())
        Dim table As DataTable = data.MylinkData.Tables("MyLinkList")
        table.Rows.Add(Office, User, 1, "検索", "http://127.0.0.1/")
        gw.DeleteMylinkList(Db.Ctx())
        gw.InsertMylinkList(Db.Ctx(), data.MylinkData)

        Dim rows As DataRow() = Db.Rows(gw.GetMylinkList(Db.Ctx()).MylinkData)
        Assert.Equal(1, rows.Length)
        Assert.Equal("http://127.0.0.1/", CStr(rows(0)("MylinkHomeAddress")))
    End Sub

    ' 4. System mode: ReplaceOpen is the user's FormMode, read back as column 0.
    <Fact>
    Public Sub SystemModeSavesReplaceOpen()
        Dim gw As New CmmSystemModeSetteiBusinessLogicGW
        gw.SetActionSettei(Db.Ctx(), New SystemModeSetteiData With {.ReplaceOpen = True})
        Assert.True(CBool(gw.GetActionSettei(Db.Ctx()).SetteiData.Tables(0).Rows(0)(0)))
    End Sub

    ' 5. Office info of the menus.
    <Fact>
    Public Sub MenuJimushoInfoReadsTheOffice()
        Dim info As MenuJimushoInfoResultData = New CmmMenuJimushoInfoLogicGW().MenuJimushoInfo(Db.Ctx())
        Assert.Equal("/tmp/h11", info.ExportFolderPath)
        Assert.False(info.KanryoHyojiUmu)
    End Sub

    ' 6. Completion display: saved for the office, read back.
    <Fact>
    Public Sub KanryoHyojiSavesTheOfficeSetting()
        Dim gw As New CmmKanryoHyojiBusinessLogicGW
        gw.SetKanryoKbn(Db.Ctx(), New KanryoHyojiData With {.KanryoKbn = True})
        Assert.True(CBool(gw.GetKanryoKbn(Db.Ctx()).Tables("User").Rows(0)("KanryoHyojiKbn")))
    End Sub

    ' 7. Valid internal ID per subsystem: this year's ID where the subsystem is off here or
    '    has no data yet; a subsystem without a row here falls back to last year's ID.
    <Fact>
    Public Sub ValidNaibuIDFallsBackToLastYear()
        Db.Client(1100, "11010", #1/1/2022#, #12/31/2022#, kojin:=True)
        Db.Client(1101, "11010", #1/1/2023#, #12/31/2023#, kojin:=True, zennenNaibuID:=1100)
        Db.ShoriKbn(1101, "Shz", False, True, #1/1/2023#, #12/31/2023#)
        Db.ShoriKbn(1101, "Zai", True, False, #1/1/2022#, #12/31/2023#)
        Db.ShoriKbn(1100, "Zai", True, True, #1/1/2022#, #12/31/2022#)
        Db.ShoriKbn(1100, "Nen", True, True, #1/1/2022#, #12/31/2022#)
        Dim ids As New KomonsakiValidNaibuIDCollection
        For Each ss As String In New String() {"Shz", "Zai", "Nen"}
            ids.Add(ss)
        Next

        Dim found As KomonsakiValidNaibuIDCollection = New CmmKanryoHyojiBusinessLogicGW().GetValidNaibuIDCollection(Db.Ctx(1101), ids)
        Assert.Equal(1101, found.GetKomonsakiValidNaibuIDData("Shz").NaibuID)
        Assert.True(found.GetKomonsakiValidNaibuIDData("Shz").ShorijokyoKbn)
        Assert.Equal(1101, found.GetKomonsakiValidNaibuIDData("Zai").NaibuID)
        Assert.Equal(1100, found.GetKomonsakiValidNaibuIDData("Nen").NaibuID)
        Assert.Equal(0, found.GetKomonsakiValidNaibuIDData("Nky").NaibuID)
    End Sub

    ' 8. Completion flag per subsystem; nothing is written without a client.
    <Fact>
    Public Sub KanryoKbnUpdateSetsTheSubsystemFlag()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.ShoriKbn(1101, "Zai", True, False, #4/1/2023#, #3/31/2024#)
        Dim gw As New CmmKanryoKbnUpdateLogicGW
        Assert.Equal(0, gw.UpdateKomonsakiShoriKbn(Db.Ctx(0), True, "Zai"))
        gw.UpdateKomonsakiShoriKbn(Db.Ctx(1101), True, "Zai")
        Assert.True(CBool(Db.Exec("SELECT ShorijokyoKbn FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = 1101 AND SubSystemID = 'Zai'", Office)))
    End Sub

    ' 9. Report font: the finance system info row is read and its font kind saved.
    <Fact>
    Public Sub OutputInitChkSavesTheReportFont()
        Db.Exec("INSERT INTO M_ZaiSystemInfo (JimushoID, ChohyoFontOriginalKbn, ShiwakeKingakuZeroInputKbn, ShiwakeKingakuMinusInputKbn) VALUES (@p0, 0, 0, 0)", Office)
        Dim gw As New CmmOutputInitChkSetteiBusinessLogicGW
        Dim ds As DataSet = gw.GetZaiSystemInfo(Db.Ctx())
        ds.Tables("M_ZaiSystemInfo").Rows(0)("ChohyoFontOriginalKbn") = 1
        Assert.Equal(1, gw.UpDateChohyoFontOriginalKbn(Db.Ctx(), ds))
        Assert.Equal(1, CInt(Db.Exec("SELECT ChohyoFontOriginalKbn FROM M_ZaiSystemInfo WHERE JimushoID = @p0", Office)))
    End Sub

    ' 10. Journal zero/minus amount switches.
    <Fact>
    Public Sub MachineSettingSavesTheAmountSwitches()
        Db.Exec("INSERT INTO M_ZaiSystemInfo (JimushoID, ChohyoFontOriginalKbn, ShiwakeKingakuZeroInputKbn, ShiwakeKingakuMinusInputKbn) VALUES (@p0, 0, 0, 1)", Office)
        Dim gw As New CmmMachineSettingBusinessLogicGW
        Dim ds As DataSet = gw.GetZaiSystemInfoData(Db.Ctx())
        ds.Tables("M_ZaiSystemInfo").Rows(0)("ShiwakeKingakuZeroInputKbn") = 1
        ds.Tables("M_ZaiSystemInfo").Rows(0)("ShiwakeKingakuMinusInputKbn") = 0
        gw.UpdateShiwakeKingakuInputSetting(Db.Ctx(), ds)
        Assert.Equal(1, CInt(Db.Exec("SELECT ShiwakeKingakuZeroInputKbn FROM M_ZaiSystemInfo WHERE JimushoID = @p0", Office)))
        Assert.Equal(0, CInt(Db.Exec("SELECT ShiwakeKingakuMinusInputKbn FROM M_ZaiSystemInfo WHERE JimushoID = @p0", Office)))
    End Sub

    ' 11. Side-menu layout: inserted on first use, then updated.
    <Fact>
    Public Sub SideMenuInsertsThenUpdatesTheLayout()
        Dim gw As New CmmSideMenuBusinessLogicGW
        Dim data As CmmSideMenuInfoData = gw.GetSideMenuInfoData(Db.Ctx())
        Assert.Equal(0, data.M_CmmSideMenuInfo.Count)
        Dim row As CmmSideMenuInfoData.M_CmmSideMenuInfoRow = data.M_CmmSideMenuInfo.NewM_CmmSideMenuInfoRow()
        row.NJimushoID = Office
        row.NUserID = User
        row.HomeViewKbn = True
        row.HomeSizeWidth = 300
        row.HomeSizeHeight = 400
        data.M_CmmSideMenuInfo.AddM_CmmSideMenuInfoRow(row)
        gw.InsertSideMenuInfoData(Db.Ctx(), data)
        data.M_CmmSideMenuInfo(0).HomeSizeWidth = 500
        gw.UpdateSideMenuInfoData(Db.Ctx(), data)
        Assert.Equal(500, gw.GetSideMenuInfoData(Db.Ctx()).M_CmmSideMenuInfo(0).HomeSizeWidth)
    End Sub

    ' 12. Meeting link per client: saved for known clients, unknown ones are listed back.
    <Fact>
    Public Sub KmnValueSavesKnownClientsAndListsUnknownOnes()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Dim ds As New DataSet
        ds.Tables.Add("KmnVal")
        ds.Tables(0).Columns.Add("KomonsakiID")
        ds.Tables(0).Columns.Add("KomonsakiName")
        ds.Tables(0).Columns.Add("CorporateID")
        ds.Tables(0).Rows.Add("11011", "顧問先11011", "corp-1")
        ds.Tables(0).Rows.Add("99999", "不明", "corp-2")
        Dim unknown As String = New CmmKmnValueBusinessLogicGW().UpDateKmnVal(Db.Ctx(), ds, New ArrayList)
        Assert.StartsWith("99999", unknown)
        Assert.Equal("corp-1", CStr(Db.Exec("SELECT CorporateID FROM M_CmmKomonsakiValue WHERE JimushoID = @p0 AND KomonsakiID = '11011'", Office)))
    End Sub

    ' 13. Permission grids: one column per user, checked where a permission row exists; a save
    '     writes the checked cells back.
    <Fact>
    Public Sub PermissionGridsShowAndSaveTheUsersRights()
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber) VALUES (@p0, 'Zai', N'財務', 1)", Office)
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber) VALUES (@p0, 'Nen', N'年調', 2)", Office)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, @p1, 'Zai')", Office, User)
        Dim gw As New CmmSubSystemPermissionLogicGW
        Dim grid As DataTable = gw.mySubSystemPermission(Db.Ctx()).PermissionDataSet.Tables("SubSystemPermission")
        Assert.Equal(New Boolean() {True, False}, grid.Select().Select(Function(r) CBool(r(User))).ToArray())

        grid.Rows(1)(User) = True
        gw.mySubSystemPermissionSave(Db.Ctx(), grid.DataSet.Copy())
        Assert.Equal(2, CInt(Db.Exec("SELECT COUNT(*) FROM T_FwkSubSystemPermission WHERE JimushoID = @p0 AND UserID = @p1", Office, User)))

        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Permit("11011")
        Dim komon As DataTable = New CmmKomonsakiPermissionLogicGW().myKomonsakiPermission(Db.Ctx()).PermissionDataSet.Tables("KomonsakiPermission")
        Assert.True(CBool(komon.Select("KomonsakiID = '11011'")(0)(User)))
    End Sub

    ' 13 (branch): a permission for a subsystem the office does not list leaves the later rows checked.
    <Fact>
    Public Sub SubSystemGridSkipsPermissionsOfUnlistedSubsystems()
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber) VALUES (@p0, 'Zai', N'財務', 1)", Office)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, @p1, 'Aaa')", Office, User)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, @p1, 'Zai')", Office, User)
        Dim grid As DataTable = New CmmSubSystemPermissionLogicGW().SubSystemPermissionByOneUser(Db.Ctx(), User).PermissionDataSet.Tables("SubSystemPermission")
        Assert.True(CBool(grid.Rows(0)(User)))
    End Sub

    ' 13 (functions): the function grid lists the functions with the user's rights.
    <Fact>
    Public Sub FuncPermissionGridListsTheFunctions()
        Dim grid As DataSet = New CmmFuncPermissionLogicGW().myFuncPermission(Db.Ctx()).PermissionDataSet
        Assert.True(grid.Tables("FuncPermission").Columns.Contains(User))
        Assert.True(grid.Tables("FuncPermission").Rows.Count > 0)
    End Sub

    ' 24. Connected clients and locks: sign-ins and locks in one list; a lock can be removed.
    <Fact>
    Public Sub ClientConnectInfoListsSignInsAndLocks()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Exec("INSERT INTO T_FwkLoginUser (JimushoID, UserID, LoginAccount, TerminalGuid, LastUpdateTime) VALUES (@p0, @p1, 'acc', 'term-1', GETDATE())", Office, User)
        Db.Exec("INSERT INTO T_FwkExclusion (ExclusionGuid, JimushoID, UserID, NaibuID, SubSystemID, LastUpdateTime) VALUES ('h11-lock', @p0, @p1, 1101, 'Zai', GETDATE())", Office, User)
        Dim gw As New CmmClientConnectInfoLogicGW
        Dim rows As DataRow() = gw.GetClientConnectInfo(Db.Ctx()).ConnectInfo.Tables("ClientConnectInfo").Select()
        Assert.Equal(2, rows.Length)
        Assert.Equal("e-PAPログイン中", CStr(rows(0)("FuncName")))
        Assert.Equal("11011", CStr(rows(1)("KomonsakiID")))
        Assert.Equal("試験 太郎", CStr(rows(1)("UserName")))

        gw.DeleteClientConnectInfo(Db.Ctx(), "h11-lock")
        Assert.Equal(1, gw.GetClientConnectInfo(Db.Ctx()).ConnectInfo.Tables("ClientConnectInfo").Rows.Count)
    End Sub

    ' 25. Conversion control: one run takes the office flag, a second finds it taken; a pending
    '     conversion whose assembly is missing stays pending.
    <Fact>
    Public Sub ConvertControlTakesTheFlagOnce()
        Db.Exec("INSERT INTO M_FwkSystemInfo (JimushoID, ConvertFlg) VALUES (@p0, 0)", Office)
        Db.Exec("INSERT INTO M_FwkConvertManagement (JimushoID, ConvertID, ConvertName, ConvertDllName, ConvertLogicClassName, ConvertMethodName, SubSystemID, SubSystemVersion, ConvertFlg, ConvertOrder) " &
                "VALUES (@p0, 1, N'試験', 'Missing.Convert.BusinessLogic.dll', 'MissingConvertLogic', 'Convert', 'Zai', 1, 0, 1)", Office)
        Dim control As New CmmConvertControlLogicGW
        Assert.False(control.ChangeConvertFlg(Db.Ctx()))
        Assert.True(control.ChangeConvertFlg(Db.Ctx()))
        Assert.True(control.GetConvertFlg(Db.Ctx()))

        Dim pending As DataTable = New CmmConvertManagementLogicGW().GetConvertManagementInfo(Db.Ctx()).Tables("ConvertManagement")
        Assert.Equal(1, pending.Rows.Count)
        Assert.ThrowsAny(Of Exception)(Sub() control.SetConvertControl(Db.Ctx(), 1, "Missing.Convert.BusinessLogic.dll", "MissingConvertLogic", "Convert", "Zai", 1))
        Assert.Equal(1, New CmmConvertManagementLogicGW().GetConvertManagementInfo(Db.Ctx()).Tables("ConvertManagement").Rows.Count)

        control.SetConvertFlg(Db.Ctx())
        Assert.False(control.GetConvertFlg(Db.Ctx()))
    End Sub

    ' 27. User confirmation sheet: the user, the office and only what the user is permitted.
    <Fact>
    Public Sub ConfirmationSheetHoldsThePermittedRowsOnly()
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber) VALUES (@p0, 'Zai', N'財務', 1)", Office)
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber) VALUES (@p0, 'Nen', N'年調', 2)", Office)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, @p1, 'Nen')", Office, User)
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Client(1102, "11012", #4/1/2023#, #3/31/2024#)
        Db.Permit("11012")

        Dim data As CmmConfirmationSheetResultData = New CmmConfirmationSheetOutputBusinessLogicGW().OutputData(Db.Ctx(), User)
        Assert.Equal("試験 太郎", data.UserInfoData.UserName)
        Assert.Equal("H11事務所", data.JimushoInfoData.M_CmmJimushoInfo(0).JimushoName)
        Assert.Equal(New String() {"年調"}, data.SubSystemPermissionData.Tables("SubSystemPermission").Select().Select(Function(r) CStr(r("SubSystemName"))).ToArray())
        Assert.Equal(New String() {"11012"}, data.KomonsakiPermissionData.Tables("KomonsakiPermission").Select().Select(Function(r) CStr(r("KomonsakiID"))).ToArray())
    End Sub

    ' 14. User master: the office's users with their settings.
    <Fact>
    Public Sub UserSetteiReadsTheUsersOfTheOffice()
        Dim ds As DataSet = New CmmUserSetteiBusinessLogicGW().GetUserSettei(Db.Ctx()).UserSetteiDs
        Assert.Contains(User, ds.Tables(0).Select().Select(Function(r) CStr(r("UserID"))))
    End Sub

    ' 14b. Own password: the screen hands in the new password only; the signed-in user's row takes it.
    <Fact>
    Public Sub OwnPasswordChangeSavesTheSignedInUsersRow()
        Assert.True(New CmmUserSetteiBusinessLogicGW().SetUserPasswordChange(Db.Ctx(), New UserSetteiData With {.Password = "newpw"}))
        Assert.Equal("newpw", CStr(Db.Exec("SELECT Password FROM M_FwkUser WHERE JimushoID = @p0 AND UserID = @p1", Office, User)))
    End Sub

    ' 15. User entry wizard: licences left per subsystem, in the typed table the wizard reads.
    <Fact>
    Public Sub UserEntryWizardReadsTheLicencesLeft()
        Db.Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, LicenseCount, TrialFlg) VALUES (@p0, 'Zai', N'財務', 1, 3, 1)", Office)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, @p1, 'Zai')", Office, User)
        Dim rows As CmmSubSystemPermissionData.C_SubSystemPermissionRow() = New CmmUserEntryWizardBusinessLogicGW().GetData(Db.Ctx()).C_SubSystemPermission.Select("SubSystemID = 'Zai'")
        Assert.Equal(2, rows(0).LicenseCountNokori)
        Assert.True(rows(0).TrialFlg)
    End Sub

    ' 16. Finance client chosen first: the last choice is recorded per client and read back.
    <Fact>
    Public Sub ZaiSelectRecordsTheLastChoice()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Dim gw As New CmmZaiSelectBusinessLogicGW
        gw.UpdateZaiSelectData(Db.Ctx(1101), 42, "U1", "顧問先11011")
        gw.UpdateZaiSelectData(Db.Ctx(1101), 43, "U2", "顧問先11011")
        Dim rows As DataRow() = Db.Rows(gw.GetZaiSelectData(Db.Ctx(1101)).ZaiSelectData)
        Assert.Equal(1, rows.Length)
        Assert.Equal(43, CInt(rows(0)("PapwinID")))
    End Sub

    ' 22/23. Rollover checks and client look-ups: a previous-year ID that no client has fails.
    <Fact>
    Public Sub TransferChecksThePreviousYearID()
        Db.Client(1100, "11010", #1/1/2022#, #12/31/2022#)
        Db.Client(1101, "11010", #1/1/2023#, #12/31/2023#, zennenNaibuID:=1100)
        Db.Client(1102, "11012", #1/1/2023#, #12/31/2023#, zennenNaibuID:=1190)
        Db.ShoriKbn(1101, "Zai", True, False, #1/1/2022#, #12/31/2023#)
        Db.ShoriKbn(1102, "Zai", True, False, #1/1/2023#, #12/31/2023#)
        Dim gw As New CmmTransferControllLogicGW
        Assert.True(gw.CheckZennenNaibuID(Db.Ctx(1101), 1101))
        Assert.False(gw.CheckZennenNaibuID(Db.Ctx(1102), 1102))
        Assert.Equal(1101, CInt(gw.GetKomonsakiInfo(Db.Ctx(), Office, 1101).Tables(0).Rows(0)("NaibuID")))
    End Sub

    ' 26. Top-menu backup info: the typed DataSet holds its table and reads the office's row.
    <Fact>
    Public Sub TopMenuReadsTheBackupInfo()
        Db.Exec("INSERT INTO M_CmmBackupInfo (JimushoID, BackupDrive, SundayChk) VALUES (@p0, 'E:', 1)", Office)
        Dim data As CmmBackupInfoData = New CmmTopMenuBusinessLogicGW().GetCmmBackupInfoData(Db.Ctx())
        Assert.Equal("E:", data.M_CmmBackupInfo(0).BackupDrive)
        Assert.True(data.M_CmmBackupInfo(0).SundayChk)
        Assert.Equal(60, data.M_CmmBackupInfo.Columns.Count)
    End Sub

    ' 18. SQL Server version check of the mobile start: same version on both sides is usable.
    <Fact>
    Public Sub SQLServerCheckComparesTheVersions()
        ' The local instance is reached with an integrated login: NTLM through gss-ntlmssp (test.sh sets NTLM_USER_FILE).
        Assert.True(New CmmSQLServerCheckLogicGW().isUseMobile(Db.Ctx()))
    End Sub

    ' 14 (delete): a deleted user loses the master row and every permission row.
    <Fact>
    Public Sub UserSetteiDeleteRemovesTheUserAndPermissions()
        Db.Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName) VALUES (@p0, 'h11del', N'削除')", Office)
        Db.Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, 'h11del', 'Zai')", Office)
        Call New CmmUserSetteiBusinessLogicGW().DeleteUserSettei(Db.Ctx(), "h11del")
        Assert.Equal(0, CInt(Db.Exec("SELECT COUNT(*) FROM M_FwkUser WHERE JimushoID = @p0 AND UserID = 'h11del'", Office)))
        Assert.Equal(0, CInt(Db.Exec("SELECT COUNT(*) FROM T_FwkSubSystemPermission WHERE JimushoID = @p0 AND UserID = 'h11del'", Office)))
    End Sub

    ' 20. Art. 33-2 conversion: old rows go over to the new tables as shared data (DataKbn 0), Heisei 32
    '     as Reiwa 2, and the detail lines of one key merge into one row; a second run replaces them.
    <Fact>
    Public Sub Zeirishiho332ConvertsAndCanRunAgain()
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.Exec("INSERT INTO M_CmmZeirishiho3321 (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, JigyoNendoEra, JigyoNendo) VALUES (@p0, 1101, N'0', N'法人税', N'確定', 1, 32)", Office)
        For row As Integer = 1 To 2
            Db.Exec("INSERT INTO M_CmmZeirishiho3321Meisai (JimushoID, NaibuID, TeishutsuSaki, Zeimoku, Shinkokusho, MeisaiShubetsu, RowNumber, MeisaiInfo1) VALUES (@p0, 1101, N'0', N'法人税', N'確定', N'1', @p1, @p2)", Office, row, "行" & row)
        Next
        Dim gw As New CmmZeirishiho332LogicGW
        Assert.True(gw.ExistsZeirishiho332Old(Db.Ctx(1101)))
        gw.ConvertZeirishiho332(Db.Ctx(1101))
        gw.ConvertZeirishiho332(Db.Ctx(1101))
        Assert.Equal("5/2", CStr(Db.Exec("SELECT CAST(JigyoNendoEra AS varchar) + '/' + CAST(JigyoNendo AS varchar) FROM M_CmmZeirishiho3321H200901 WHERE JimushoID = @p0 AND NaibuID = 1101 AND DataKbn = '0'", Office)))
        Assert.Equal(1, CInt(Db.Exec("SELECT COUNT(*) FROM M_CmmZeirishiho3321MeisaiH200901 WHERE JimushoID = @p0 AND NaibuID = 1101", Office)))
        Assert.Equal("行1" & vbCrLf & "行2", CStr(Db.Exec("SELECT MeisaiInfo1 FROM M_CmmZeirishiho3321MeisaiH200901 WHERE JimushoID = @p0 AND NaibuID = 1101 AND DataKbn = '0'", Office)))
        Assert.True(gw.ExistsZeirishiho332New(Db.Ctx(1101)))
    End Sub

    ' 17. Version info: the server's version text. (GetSystemVersionInfo2 waits for the table
    '     M_DssLicenceInfo that Framework.DataAccess DssLicenceInfoDac reads.)
    <Fact>
    Public Sub SystemVersionInfoReadsTheServerVersion()
        Dim gw As New CmmSystemVersionInfoLogicGW
        Assert.False(String.IsNullOrEmpty(gw.GetSQLVersionInfo(Db.Ctx())))
    End Sub

    ' 19. Filing forms: the category masters the screen opens with.
    <Fact>
    Public Sub TodokedeReadsTheCategories()
        Dim gw As New CmmTodokedeLogicGW
        Assert.Equal(1, gw.GetTodokedeMajorCategoryInfo(Db.Ctx()).Tables.Count)
        Assert.Equal(0, gw.GetSerchFormInfo(Db.Ctx(), "h11-no-such-form").Tables(0).Rows.Count)
    End Sub

    ' 21. Rollover: a rollover that fails (here at the latest: the finance program, another
    '     program of the suite, is not here at data version 1) leaves no new year behind, and the
    '     caller's context stays as it was.
    <Fact>
    Public Sub FailedTransferLeavesNothingBehind()
        Dim ctx As UserContextData = ZaiClient(1)
        Assert.ThrowsAny(Of Exception)(Function() New CmmTransferControllLogicGW().ExecTransfer(ctx, ZaiTransfer(1)))
        Assert.Equal(1, CInt(Db.Exec("SELECT COUNT(*) FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)))
        Assert.Equal(1101, ctx.Komonsaki.NaibuID)
        Assert.Equal("Cmm", ctx.SubSystemID)
    End Sub

    ' 21. Rollover: with the finance program's transfer class there (its stand-in at data version
    '     2026) the client's new year is committed, one year on, under a new internal ID.
    <Fact>
    Public Sub TransferCommitsTheNewYear()
        Dim result As TransferResultData = New CmmTransferControllLogicGW().ExecTransfer(ZaiClient(2026), ZaiTransfer(2026))
        Assert.Equal(0, result.Code)
        Dim newID As Integer = CInt(Db.Exec("SELECT NaibuID FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0 AND ZennenNaibuID = 1101", Office))
        Assert.Equal(#4/1/2024#, CDate(Db.Exec("SELECT FromJigyoNendo FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0 AND NaibuID = @p1", Office, newID)))
        Assert.Equal(#3/31/2025#, CDate(Db.Exec("SELECT ToJigyoNendo FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = @p1 AND SubSystemID = 'Zai'", Office, newID)))
    End Sub

    ''' <summary>Client 1101 (April year 2023) that uses the finance system at the data version given.</summary>
    Private Shared Function ZaiClient(ByVal dataVersion As Integer) As UserContextData
        Db.Client(1101, "11011", #4/1/2023#, #3/31/2024#)
        Db.ShoriKbn(1101, "Zai", True, False, #4/1/2023#, #3/31/2024#, dataVersion)
        Dim ctx As UserContextData = Db.Ctx(1101)
        ctx.SubSystemID = "Cmm"
        ctx.Komonsaki.BusinessKbn = "H"
        Return ctx
    End Function

    ''' <summary>The wizard's order for client 1101 with the finance system (the first flag) ticked.</summary>
    Private Shared Function ZaiTransfer(ByVal dataVersion As Integer) As TransferData
        Dim shoriKbn As New ShoriKbnCollection
        shoriKbn.Add(New ShoriKbnData With {.SubSystemID = "Zai", .NaibuID = 1101, .DataVersion = dataVersion, .SubSystemUseFlg = True})
        Return New TransferData With {.TransferSubSystem = "1".PadRight(18, "0"c), .TransferKomonsakiShoriKbnList = shoriKbn,
            .TransferKomonsaki = New KomonsakiSelectData With {.NaibuID = 1101, .KomonsakiID = "11011", .Name = "顧問先11011"}}
    End Function

End Class
