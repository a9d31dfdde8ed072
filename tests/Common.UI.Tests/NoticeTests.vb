Imports System.IO
Imports Jalnorex.Ixvorio.Framework.Data
Imports Xunit

''' <summary>
''' The notices screen frmCmmInfo on the news stand-in's notices (stubs/WebServices, data/download), under office
''' TestH34N: the word search and the read mark. (A click on a title is not run here: its path helper,
''' System.Web's VirtualPathUtility, leaves Mono's test domain without its App.config connection strings.)
''' </summary>
Public Class NoticeTests

    <Fact>
    Public Sub TheWordSearchFindsATitleAndTheReadMarkLandsOnItsColumns()
        Pap05Main.Program.ImportRegistry(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "registry.reg"))
        Exec("DELETE FROM T_FwkExclusion WHERE JimushoID = @p0", "TestH34N")
        DwldNoticeCancelData.Instance.DwldNoticeCancelDs.Tables(0).Clear()
        DwldServiceData.Instance.InfoOnlyMidokuFlg = False
        Using info As New frmCmmInfo With {.UserContext = AdminContext("TestH34N")}
            info.Show()
            Dim grid As DataGridView = DirectCast(Find(info, "dgdInfoList"), DataGridView)
            Dim row As Integer = info.SearchString(True, "年末")
            Assert.Equal("年末調整のご案内", grid.Item(grid.Columns("Column107").Index, row).Value)
            Assert.True(grid.Item(grid.Columns("Column107").Index, row).Selected)

            Handler(info, "dgdInfoList_CellClick", grid, New DataGridViewCellEventArgs(grid.Columns("Column102").Index, row))
            Dim notice As DataRowView = DirectCast(grid.Rows(row).DataBoundItem, DataRowView)
            Assert.Equal({False, True}, {CBool(notice("MidokuFlg")), CBool(notice("ChangeKidokuFlg"))})
            info.Close()
        End Using
    End Sub

End Class
