Imports Xunit


''' <summary>
''' Office TestH34L: the top menu's licence banner opens frmCmmLisenceLimit on the office's
''' subsystem licences (rows made here, in the test database only).
''' </summary>
Public Class LicenceLimitTests

    Private Const Office As String = "TestH34L"

    ' One licence ends within 30 days, one has ended: each row names its subsystem and its state.
    ' One that ended over a month ago is no longer shown, as the screen's note says.
    <Fact>
    Public Sub TheLimitScreenNamesEachSubsystemAndMarksTheEndedOne()
        Exec("DELETE FROM M_FwkSystemControl WHERE JimushoID = @p0", Office)
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen) VALUES (@p0, 'Kkt', N'決算申告', 1, @p1)", Office, Date.Today.AddDays(-14))
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen) VALUES (@p0, 'Zai', N'財務', 2, @p1)", Office, Date.Today.AddDays(10))
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen) VALUES (@p0, 'Hjn', N'法人税', 3, @p1)", Office, Date.Today.AddDays(-40))
        Dim rows As New List(Of String)
        Using menu As New frmCmmTopMenu With {.UserContext = AdminContext(Office)}, timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim limit As frmCmmLisenceLimit = Application.OpenForms.OfType(Of frmCmmLisenceLimit)().FirstOrDefault()
                                       If limit Is Nothing Then Return
                                       timer.Stop()
                                       Dim sheet As Object = Find(limit, "Sheet1")
                                       For r As Integer = 0 To sheet.MaxMRows - 1
                                           rows.Add(sheet(r, 0, 0).Text & sheet(r, 1, 0).Text & sheet(r, 2, 0).Text)
                                       Next
                                       limit.Close()
                                   End Sub
            timer.Start()
            Handler(menu, "CheckLisence")
            Handler(menu, "lblSubsystemLimit_LinkClicked", Nothing, Nothing)
        End Using
        Assert.Equal({"・決算申告【期限切れ：" & Day(-14) & "】", "・財務【期限：" & Day(10) & "】"}, rows.ToArray())
    End Sub

    Private Shared Function Day(ByVal days As Integer) As String
        Return Date.Today.AddDays(days).ToString("yyyy年MM月dd日")
    End Function

End Class
