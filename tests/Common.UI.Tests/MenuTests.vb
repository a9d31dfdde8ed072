Imports System.Reflection
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' Client selection and a client menu on the display, joined as the top menu joins them (office
''' TestH21): the filters of frmCmmKomonsakiSelect (its staff combo is filled by data binding) and
''' the client its F10 writes to the opener's context; frmCmmHojinMenu saving its completion flags
''' on close; the history cell of the info menu's version screen; a conversion that fails on the
''' top menu's load.
''' </summary>
Public Class MenuTests

    Private Const Office As String = "TestH21"

    Public Sub New()
        Exec("DELETE FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmKomonsakiInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_FwkSystemControl WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmJimushoInfo WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_FwkUser WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, AdminiPermission, KomonsakiUserKbn, KomonsakiPermissionFlg, FuncPermissionFlg) VALUES (@p0, 'admin', N'管理者', 1, 0, 1, 1)", Office)
        Exec("INSERT INTO M_CmmJimushoInfo (JimushoID, KanryoHyojiKbn) VALUES (@p0, 1)", Office)
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, LicenseCount) VALUES (@p0, 'Zai', 0)", Office)
        Client(2101, "29101", "しけんほうじん", 3, 0)
        Client(2102, "29102", "ほうじんきゅう", 12, 0)
        Client(2103, "29103", "しけんこじん", 12, 1)
        AccessController.Instance.Initialize(Ctx())
    End Sub

    <Fact>
    Public Sub TheFiltersNarrowTheListAndF10WritesTheChosenClient()
        ' The selection's owner is the shown top menu.
        Dim opener As New FormBase With {.UserContext = Ctx()}
        opener.Show()
        Dim seen As New List(Of Integer)
        Dim frm As New frmCmmKomonsakiSelect(opener) With {.BusinessKbn = "H", .MultiSelect = False, .NendoEnabled = True}
        AddHandler frm.Shown, Sub()
                                  ' Any failure leaves the dialog with Cancel, so the test ends.
                                  frm.DialogResult = DialogResult.Cancel
                                  Dim sheet = DirectCast(Find(frm, "Sheet1"), GrapeCity.Win.ElTabelle.Sheet)
                                  DirectCast(Find(frm, "optKessan03"), RadioButton).Checked = True
                                  seen.Add(sheet.MaxRows)
                                  DirectCast(Find(frm, "optKessan12"), RadioButton).Checked = True
                                  seen.Add(CInt(sheet(0, 0).Value))
                                  DirectCast(Find(frm, "optKessan00"), RadioButton).Checked = True
                                  DirectCast(Find(frm, "optAkasatana03"), RadioButton).Checked = True
                                  seen.Add(sheet.MaxRows)
                                  sheet.ActivePosition = New GrapeCity.Win.ElTabelle.Position(1, 0)
                                  Handler(frm, "JalnorexFunctionControl1_F10KeyDown")
                              End Sub
        Try
            Assert.Equal(DialogResult.OK, FormController.Instance.ShowDialog(frm, opener, Nothing))
        Finally
            frm.Dispose()
            opener.Close()
        End Try
        Assert.Equal({1, 2102, 1}, seen.ToArray())
        Assert.Equal(2101, opener.UserContext.Komonsaki.NaibuID)
        Assert.Equal("29101", opener.UserContext.Komonsaki.KomonsakiID)
        Assert.Equal(New Date(2025, 3, 31), opener.UserContext.Komonsaki.ToJigyoNendo)
    End Sub

    <Fact>
    Public Sub AStaffChosenInTheBoundStaffComboNarrowsTheList()
        Exec("UPDATE M_CmmKomonsakiInfo SET TantoshaName1 = N'鈴木' WHERE JimushoID = @p0 AND NaibuID = 2102", Office)
        Dim opener As New FormBase With {.UserContext = Ctx()}
        opener.Show()
        Dim seen As New List(Of Object)
        Dim frm As New frmCmmKomonsakiSelect(opener) With {.BusinessKbn = "H", .MultiSelect = False, .NendoEnabled = True}
        AddHandler frm.Shown, Sub()
                                  frm.DialogResult = DialogResult.Cancel
                                  Dim tanto = DirectCast(Find(frm, "cboTanto"), JalnorexComboEditor)
                                  Dim sheet = DirectCast(Find(frm, "Sheet1"), GrapeCity.Win.ElTabelle.Sheet)
                                  ' "すべて", then the staff as the user moves down the list.
                                  tanto.SelectedIndex = 1
                                  seen.AddRange({tanto.SelectedItem.Content, sheet.MaxRows, CInt(sheet(0, 0).Value)})
                              End Sub
        Try
            FormController.Instance.ShowDialog(frm, opener, Nothing)
        Finally
            frm.Dispose()
            opener.Close()
        End Try
        Assert.Equal(New Object() {"鈴木", 1, 2102}, seen.ToArray())
    End Sub

    <Fact>
    Public Sub TheVersionScreensHistoryCellOpensTheUpdateHistory()
        Exec("DELETE FROM T_FwkVersionControl WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_CmmCommonVersionCheckList WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO T_FwkVersionControl (JimushoID, SubSystemID, DataVersion, Revision, DisplayVersion) VALUES (@p0, 'Fwk', 1, '10.0.1', '10.0')", Office)
        Exec("INSERT INTO M_CmmCommonVersionCheckList (JimushoID, SubSystemID, TargetAssemblyFileName, SortNumber) VALUES (@p0, 'Fwk', 'Framework.UI.dll', 1)", Office)
        ' The screen reads the install type (LocalType) from the registry settings that the start loads.
        Pap05Main.Program.ImportRegistry(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        Dim opened As String = Nothing
        Using opener As New FormBase With {.UserContext = Ctx()}, timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim history = Application.OpenForms.OfType(Of frmCmmUpdateHistory)().FirstOrDefault()
                                       If history Is Nothing Then Return
                                       timer.Stop()
                                       opened = Find(history, "lblSystemName").Text
                                       history.Close()
                                   End Sub
            FormController.Instance.Open("frmCmmVersionInfo", opener, Nothing)
            Dim screen As Form = FormController.Instance.OpenForms.OfType(Of frmCmmVersionInfo)().Single()
            Dim grid = DirectCast(Find(screen, "shtVersion").Controls(0).Controls(0), DataGridView)
            ' The code's history column (m_UpdateHistory = 6): it shows 表示, and a click on it opens the history.
            Assert.Equal("表示", grid.Rows(0).Cells(6).FormattedValue)
            timer.Start()
            GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {New DataGridViewCellEventArgs(6, 0)})
            screen.Close()
        End Using
        Assert.Equal("基本システム", opened)
    End Sub

    <Fact>
    Public Sub TheHojinMenuSavesItsCompletionFlagsOnClose()
        Dim c As UserContextData = Ctx()
        c.Komonsaki.NaibuID = 2101
        c.Komonsaki.KomonsakiID = "29101"
        Using opener As New FormBase With {.UserContext = c}
            FormController.Instance.Open("frmCmmHojinMenu", opener, Nothing)
        End Using
        Dim menu As Form = FormController.Instance.OpenForms.OfType(Of frmCmmHojinMenu)().Single()
        Dim chk = DirectCast(Find(menu, "chkZai"), CheckBox)
        ' The data holds no licence: the finance button and its check box are refused. The test
        ' ticks the box as in a licensed office, and closing saves it.
        Assert.True(chk.Visible)
        Assert.False(chk.Enabled)
        chk.Enabled = True
        chk.Checked = True
        menu.Close()
        Assert.True(CBool(Scalar("SELECT ShorijokyoKbn FROM M_CmmKomonsakiShoriKbn WHERE JimushoID = @p0 AND NaibuID = 2101 AND SubSystemID = 'Zai'", Office)))
    End Sub

    <Fact>
    Public Sub AConversionThatFailsOnTheTopMenusLoadClearsTheFlagAndClosesItsProgress()
        Exec("DELETE FROM M_FwkConvertManagement WHERE JimushoID = @p0", Office)
        Exec("DELETE FROM M_FwkSystemInfo WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO M_FwkSystemInfo (JimushoID, ConvertFlg) VALUES (@p0, 0)", Office)
        Exec("INSERT INTO M_FwkConvertManagement (JimushoID, ConvertID, ConvertName, ConvertDllName, ConvertLogicClassName, ConvertMethodName, SubSystemID, SubSystemVersion, ConvertFlg, ConvertOrder) " &
             "VALUES (@p0, 1, N'試験', 'NoSuchConvert.dll', 'NoSuchConvertLogic', 'Convert', 'Cmm', 1, 0, 1)", Office)
        Pap05Main.Program.ImportRegistry(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        Using menu As New frmCmmTopMenu With {.UserContext = Ctx()}
            ' The conversion's assembly is not found: the load fails.
            Assert.ThrowsAny(Of Exception)(Sub() Handler(menu, "frmTopMenu_Load", Nothing, EventArgs.Empty))
        End Using
        Assert.False(CBool(Scalar("SELECT ConvertFlg FROM M_FwkSystemInfo WHERE JimushoID = @p0", Office)))
        Assert.Empty(Application.OpenForms.OfType(Of JalnorexProgressDialog)())
    End Sub

    Private Shared Function Ctx() As UserContextData
        Return AdminContext(Office)
    End Function

    ''' <summary>
    ''' A client-year ending in month <paramref name="shimebi"/>, with a finance row. Its code is
    ''' unique in the database: the list's latest year is looked up by code alone.
    ''' </summary>
    Private Shared Sub Client(ByVal naibuID As Integer, ByVal id As String, ByVal key As String, ByVal shimebi As Integer, ByVal kojin As Integer)
        Dim fromDate As Date = If(shimebi = 3, New Date(2024, 4, 1), New Date(2024, 1, 1))
        Exec("INSERT INTO M_CmmKomonsakiInfo (JimushoID, NaibuID, KomonsakiID, KomonsakiName, Kensakukey, HojinKojinKbn, FukusuJigyoKbn, ParentKbn, FromJigyoNendo, ToJigyoNendo, ShimebiMonth, ShimebiDay) " &
             "VALUES (@p0, @p1, @p2, @p3, @p3, @p4, 0, 1, @p5, @p6, @p7, 31)", Office, naibuID, id, key, kojin, fromDate, fromDate.AddYears(1).AddDays(-1), shimebi)
        Exec("INSERT INTO M_CmmKomonsakiShoriKbn (JimushoID, NaibuID, SubSystemID, SubSystemUseFlg, FromJigyoNendo, ToJigyoNendo, DataVersion, ShorijokyoKbn) " &
             "VALUES (@p0, @p1, 'Zai', 1, @p2, @p3, 1, 0)", Office, naibuID, fromDate, fromDate.AddYears(1).AddDays(-1))
    End Sub

End Class
