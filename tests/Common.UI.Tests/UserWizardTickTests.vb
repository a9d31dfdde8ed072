Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' Office TestH35W: the user wizard (frmCmmUserEntryWizard) adds a user. On the subsystem page the new user,
''' given corporate tax (its licence left), is unticked and ticked again there, and ticked for finance (no
''' licence left, refused); on the function page unticked for one function. Closing saves the ticks.
''' </summary>
Public Class UserWizardTickTests

    Private Const Office As String = "TestH35W"

    <Fact>
    Public Sub TicksWithinTheLicenceAreSavedAndATickPastItIsRefused()
        For Each table As String In {"M_FwkSystemControl", "M_FwkUser", "T_FwkSubSystemPermission", "T_FwkFuncPermission"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen, LicenseCount) VALUES (@p0, 'Zai', N'財務', 1, @p1, 1)", Office, Date.Today.AddYears(1))
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen, LicenseCount) VALUES (@p0, 'Hts', N'法人税', 2, @p1, 1)", Office, Date.Today.AddYears(1))
        Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, SortNumber) VALUES (@p0, 'w1', 'w1', 1)", Office)
        Exec("INSERT INTO T_FwkSubSystemPermission (JimushoID, UserID, SubSystemID) VALUES (@p0, 'w1', 'Zai')", Office)
        Dim shown As New List(Of String)
        Using timer As Timer = AnswerYes(shown)
            ' Opened as the user list's F6 opens it: a new user, no ID yet.
            Using wizard As New frmCmmUserEntryWizard With {.UserContext = AdminContext(Office), .IsUpdate = False, .UserID = String.Empty}
                wizard.Show()
                Find(wizard.CurrentPage, "txtUserID").Text = "w2"
                Find(wizard.CurrentPage, "txtUserName").Text = "Wizard 2"
                Find(wizard.CurrentPage, "txtUserRyakusyo").Text = "W2"
                wizard.MoveNext()
                wizard.MoveNext()
                Dim subsystems As JalnorexSheetEx = DirectCast(Find(wizard.CurrentPage, "shtSubSytemList"), JalnorexSheetEx)
                Tick(subsystems, 4, 1, False)
                Tick(subsystems, 4, 1, True)
                Tick(subsystems, 4, 0, True)
                wizard.MoveNext()
                DirectCast(Find(wizard.CurrentPage, "optSetteiKobetu"), RadioButton).Checked = True
                Tick(DirectCast(Find(wizard.CurrentPage, "shtFuncList"), JalnorexSheetEx), 1, 2, False)
                wizard.Close()
            End Using
        End Using
        Assert.Equal(1, shown.Where(Function(text) text = "ライセンス数を超えるため許可できません。").Count())
        Assert.Equal("Hts", Scalar("SELECT MAX(SubSystemID) FROM T_FwkSubSystemPermission WHERE JimushoID = @p0 AND UserID = 'w2'", Office))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM T_FwkSubSystemPermission WHERE JimushoID = @p0 AND UserID = 'w2'", Office)))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM T_FwkFuncPermission WHERE JimushoID = @p0 AND UserID = 'w2' AND FuncID = 'DelF'", Office)))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM T_FwkFuncPermission WHERE JimushoID = @p0 AND UserID = 'w2' AND FuncID = 'NewF'", Office)))
    End Sub

    ''' <summary>A click on a row's box: the grid's cell takes the new value, as Mono's grid commits it.</summary>
    Private Shared Sub Tick(ByVal sheet As JalnorexSheetEx, ByVal column As Integer, ByVal row As Integer, ByVal value As Boolean)
        sheet.ActivePosition = New GrapeCity.Win.ElTabelle.Position(column, row)
        DirectCast(sheet.Controls(0), DataGridView).Rows(row).Cells(column).Value = value
    End Sub

End Class
