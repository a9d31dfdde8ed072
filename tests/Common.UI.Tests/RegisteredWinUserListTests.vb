Imports GrapeCity.Win.ElTabelle
Imports Xunit

''' <summary>The registered Windows user list (frmCmmRegisteredWinUserList) that 参照 of the user wizard's Windows user page opens.</summary>
Public Class RegisteredWinUserListTests

    ' The list shows this machine's accounts, the one running the test among them, and OK hands the chosen one to the page.
    <Fact>
    Public Sub ListsTheRunningAccountAndHandsOnTheChosenOne()
        Dim holder As New CmmRegisteredWinUserListHolder
        Using frm As New frmCmmRegisteredWinUserList With {.UserContext = AdminContext("TestH57"), .DataHolder = holder}
            frm.Show()
            Dim sheet As Sheet = DirectCast(Find(frm, "shtWinUserList"), Sheet)
            sheet.ActivePosition = New Position(0, Enumerable.Range(0, sheet.MaxRows).Single(Function(row) sheet(0, row).Text = Environment.UserName))
            Handler(frm, "btnOK_Click", frm, EventArgs.Empty)
        End Using
        Assert.Equal(Environment.UserName, holder.WindowsUserID)
    End Sub

End Class
