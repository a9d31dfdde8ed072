Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors
Imports Xunit

''' <summary>
''' The client-link mapping sheet of frmCmmKomonsakiRenkeiSettei (GrapeCity stand-in): its link kind
''' is a superior combo bound to a list code, read and set by the screen as the item's text.
''' </summary>
Public Class RenkeiSheetTests

    <Fact>
    Public Sub LinkKindShowsAndStoresTheListCodeAndATransparentRowStillEdits()
        Dim list As New DataTable()
        list.Columns.Add("UpdateKbn", GetType(String))
        list.Columns.Add("Name", GetType(String))
        list.Rows.Add("3", "")
        Dim combo As New SuperiorComboEditor()
        For Each text As String In {"", "連携なし", "連携中", "上書き"}
            combo.Items.Add(New ComboItem With {.Content = text})
        Next
        Using form As New Form(), sheet As New MultiRowSheet()
            sheet.Data = New TemplateData With {.CellNames = {"UpdateKbn", "Name"}, .Editors = {combo, Nothing}}
            form.Controls.Add(sheet)
            form.Show()
            sheet.DataSource = list.DefaultView
            Assert.Equal("上書き", sheet(0, "UpdateKbn").Text)

            sheet(0, "UpdateKbn").Text = "連携なし"
            Assert.Equal("1", list.Rows(0)("UpdateKbn"))

            ' The screen clears a row's colour with Transparent; the cell's edit box (a TextBox) must not get it.
            sheet.GetMRow(0).BackColor = Color.Transparent
            Dim grid = DirectCast(sheet.Controls(0).Controls(0), DataGridView)
            grid.CurrentCell = grid.Rows(0).Cells(1)
            Assert.True(grid.BeginEdit(False))
        End Using
    End Sub

    <Fact>
    Public Sub LeaveCellSeesTheCellBeingLeftAndMaySendTheFocusBack()
        Dim list As New DataTable()
        list.Columns.Add("ID", GetType(String))
        list.Columns.Add("Name", GetType(String))
        list.Rows.Add("101", "")
        list.Rows.Add("", "")
        Using form As New Form(), sheet As New MultiRowSheet()
            sheet.Data = New TemplateData With {.CellNames = {"ID", "Name"}}
            form.Controls.Add(sheet)
            form.Show()
            sheet.DataSource = list.DefaultView
            Dim grid = DirectCast(sheet.Controls(0).Controls(0), DataGridView)
            grid.CurrentCell = grid.Rows(0).Cells(0)
            Dim left As String = Nothing
            ' As the ID check of the screen: it reads the active cell, redraws with KeyAction and keeps the row.
            AddHandler sheet.LeaveCell, Sub(s, e)
                                            left = sheet.ActiveCell.Key & sheet.ActivePosition.MRow
                                            sheet.KeyAction(MKeyAction.Down)
                                            e.NewPosition = New MPosition(0, 0, 0)
                                        End Sub
            grid.CurrentCell = grid.Rows(1).Cells(1)
            Assert.Equal("ID0", left)
            Assert.Equal(New MPosition(0, 0, 0), sheet.ActivePosition)
        End Using
    End Sub

End Class
