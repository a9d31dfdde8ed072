Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

''' <summary>
''' Office TestH35P, one finance licence: the subsystem grid (frmCmmSubSystemPermission) takes the first user's
''' tick, refuses the second one and recounts after unticking it, so closing saves the first tick.
''' </summary>
Public Class SubSystemLicenceRecountTests

    Private Const Office As String = "TestH35P"

    <Fact>
    Public Sub ARefusedTickIsUndoneAndTheValidTickIsSaved()
        ' Clearing the office's rows in all four tables first makes the test repeatable, since
        ' leftover permissions or locks from an earlier run would change what the single licence
        ' allows.
        For Each table As String In {"M_FwkSystemControl", "M_FwkUser", "T_FwkSubSystemPermission", "T_FwkExclusion"}
            Exec("DELETE FROM " & table & " WHERE JimushoID = @p0", Office)
        Next
        ' One finance licence ('Zai', count 1) valid for a year from today, so p1's tick fits and
        ' p2's tick goes past the count.
        Exec("INSERT INTO M_FwkSystemControl (JimushoID, SubSystemID, SubSystemName, SortNumber, ToKigen, LicenseCount) VALUES (@p0, 'Zai', N'財務', 1, @p1, 1)", Office, Date.Today.AddYears(1))
        For Each user As String In {"p1", "p2"}
            Exec("INSERT INTO M_FwkUser (JimushoID, UserID, UserName, SortNumber) VALUES (@p0, @p1, @p1, 1)", Office, user)
        Next
        Dim shown As New List(Of String)
        ' Every 100 ms the timer records each open modal form's message text (or caption for other
        ' forms) and closes it with OK, so the refusal and any closing prompt answer themselves
        ' without blocking the test.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                                           shown.Add(If(TypeOf box Is frmFwkMessageInfo, DirectCast(box, frmFwkMessageInfo).MessageText, box.Text))
                                           box.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
            timer.Start()
            Using screen As New frmCmmSubSystemPermission With {.UserContext = AdminContext(Office)}
                screen.Show()
                Dim sheet As JalnorexSheet = DirectCast(Find(screen, "Sheet1"), JalnorexSheet)
                For Each user As String In {"p1", "p2"}
                    ' A click on the user's box: the grid's cell takes the tick, as Mono's grid commits it.
                    Dim column As Integer = Enumerable.Range(0, sheet.MaxColumns).First(Function(c) sheet.Columns(c).DataField = user)
                    sheet.ActivePosition = New GrapeCity.Win.ElTabelle.Position(column, 0)
                    ' The value goes into the inner DataGridView's cell at the active position:
                    ' p1's tick takes the one licence, and p2's tick is refused and unticked
                    ' again.
                    DirectCast(sheet.Controls(0), DataGridView).Rows(0).Cells(column).Value = True
                Next
                ' Column 4 of the first row reads "0" after the refused tick is undone: the one
                ' licence is held by p1 alone.
                Assert.Equal("0", sheet(4, 0).Text)
                ' Closing saves the ticks; the timer answers any prompt this raises.
                screen.Close()
            End Using
        End Using
        ' The first message caught is the refusal raised by p2's tick.
        Assert.Equal("ライセンス数オーバーです。", shown(0))
        ' Exactly one finance permission is saved, and the next assertion shows it belongs to p1.
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM T_FwkSubSystemPermission WHERE JimushoID = @p0 AND SubSystemID = 'Zai'", Office)))
        Assert.Equal("p1", Scalar("SELECT UserID FROM T_FwkSubSystemPermission WHERE JimushoID = @p0 AND SubSystemID = 'Zai'", Office))
    End Sub

End Class
