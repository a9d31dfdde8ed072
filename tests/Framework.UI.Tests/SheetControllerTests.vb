Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.UI
Imports Xunit

Public Class SheetControllerTests

    <Fact>
    Public Sub LinesAreAddedInsertedAndDeletedOnTheSheet()
        ' Each AddLine appends a row that is filled through sheet(column, row). Deleting row 1
        ' removes "b", so "c" moves up. InsertLine(0) adds an empty row at the top, and InitSheet
        ' keeps all three rows.
        Using sheet As New JalnorexSheetEx()
            sheet.MaxColumns = 2
            For Each code As String In {"a", "b", "c"}
                sheet.Controller.AddLine()
                sheet(0, sheet.MaxRows - 1).Value = code
            Next

            sheet.Controller.DeleteLine(1)
            Assert.Equal(2, sheet.MaxRows)
            Assert.Equal("c", sheet(0, 1).Value)

            sheet.Controller.InsertLine(0)
            Assert.Equal(3, sheet.MaxRows)
            Assert.Null(sheet(0, 0).Value)
            Assert.Equal("a", sheet(0, 1).Value)

            sheet.Controller.InitSheet()
            Assert.Equal(3, sheet.MaxRows)
        End Using
    End Sub

    <Fact>
    Public Sub OnABoundSheetTheLinesAreTheTableRows()
        Dim table As New DataTable()
        table.Columns.Add("Code")
        table.Rows.Add("a")
        table.Rows.Add("b")
        ' AcceptChanges marks the rows Unchanged. A deleted line then leaves its row in the table
        ' as Deleted, while the sheet drops it and shows "b" first.
        table.AcceptChanges()
        Using sheet As New JalnorexSheetEx()
            sheet.DataSource = table

            sheet.Controller.AddLine()
            Assert.Equal(3, sheet.MaxRows)
            Assert.Equal(3, table.Rows.Count)

            sheet.Controller.DeleteLine(0)
            Assert.Equal(2, sheet.MaxRows)
            Assert.Equal(DataRowState.Deleted, table.Rows(0).RowState)
            Assert.Equal("b", sheet(0, 0).Value)
        End Using
    End Sub

End Class
