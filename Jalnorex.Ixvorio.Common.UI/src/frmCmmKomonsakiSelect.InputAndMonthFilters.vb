' Event handlers and helpers for a form that lists clients in the grid Sheet1, where column 1
' holds each row's five-digit code. Typing a code and pressing Enter selects the matching row and
' calls StartOrChildShow; Up and Down in the text box move the grid's selected row. The month
' radio buttons, staff combo and year combo each update one of the shared filter fields key0num,
' key1str, key2num, key3num and key4num, then pass all five to SetKomonsakiList to reload the
' list. CelHidenSetting shows or hides grid columns by a business kind code.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI

Partial Public Class frmCmmKomonsakiSelect
    Inherits Framework.UI.FormBase

#Region " frmCmmKomonsakiSelect member "

#End Region

#Region " frmCmmKomonsakiSelect private method "

    ''' <summary>
    ''' Scans every row and checks column 1 for an exact text match with komonsaki. The first match
    ''' becomes the whole selected row and the current cell, and the function returns True. It
    ''' returns False when no row matches, including when the sheet has no rows.
    ''' </summary>
    Private Function inputToSelectKomonsaki(ByVal komonsaki As String) As Boolean

        Dim ret As Boolean = False
        Dim sheetRow As Integer = 0 'Sheet行

        'Sheet全体を対象として繰り返す。（行）
        For sheetRow = 0 To Sheet1.MaxRows - 1
            ' This is an exact string comparison, so the caller must format the code the same way
            ' the sheet stores it, here zero-padded to five digits.
            If Sheet1(1, sheetRow).Text = komonsaki Then
                ' The range string uses 1-based row numbers, so sheetRow + 1 is needed. A match at
                ' sheetRow 4 gives the range "5:5".
                Sheet1.CellRange = New GrapeCity.Win.ElTabelle.Range((sheetRow + 1).ToString + ":" + (sheetRow + 1).ToString)
                Sheet1.UIAction = GrapeCity.Win.ElTabelle.UIAction.CurrentCell
                Return True
            End If
        Next

        ' ret is never changed from False, so reaching this line means no row matched.
        Return ret

    End Function

#End Region

#Region " frmCmmKomonsakiSelect event "

    ''' <summary>
    ''' Handles Enter (look up and start) and Up or Down (move the grid row) as two independent
    ''' checks on the same key event.
    ''' </summary>
    Private Sub txtKomonsakiSelect_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtKomonsakiSelect.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' An empty box is ignored so the conversion below is never tried on it.
            If txtKomonsakiSelect.Text.Length = 0 Then
                Return
            End If

            Dim komonsakiCode As Integer
            ' Non-numeric text raises InvalidCastException and a value too large for Integer
            ' raises OverflowException; both end the handler quietly. Any other exception
            ' propagates.
            Try
                komonsakiCode = CInt((txtKomonsakiSelect.Text))
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return
            End Try

            ' Format with "00000" zero-pads to at least five digits, so it yields "00000" only for
            ' 0. Typing "42" gives 42 and then "00042"; typing "0" or "000" is ignored here.
            If Format(komonsakiCode, "00000") = "00000" Then
                Return
            End If

            ' Converting to a number and back means "42" and "00042" both find the row stored as
            ' "00042".
            Dim ret As Boolean = inputToSelectKomonsaki(Format(komonsakiCode, "00000"))

            If ret Then
                ' StartOrChildShow runs only when a row was found and selected. An unknown code
                ' leaves the selection unchanged.
                Me.StartOrChildShow()
            End If
        End If

        ' This is a separate If, not an ElseIf, but a single KeyCode cannot match both Enter and
        ' Up/Down.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            Dim pos As GrapeCity.Win.ElTabelle.Position
            ' ActivePosition.Row is 0-based here, as the edge checks against 0 and MaxRows - 1
            ' show.
            pos = Sheet1.ActivePosition

            ' Only Shift alone is excluded; Ctrl+Up or an unmodified arrow still moves the row.
            If e.Modifiers <> Keys.Shift Then
                Dim plusRow As Integer
                If e.KeyCode = Keys.Up Then
                    ' At the first or last row nothing happens, so the selection never leaves the
                    ' sheet.
                    If pos.Row = 0 Then Return
                    plusRow = -1
                Else
                    If pos.Row = Sheet1.MaxRows - 1 Then Return
                    plusRow = 1
                End If
                ' pos.Row + 1 converts to the 1-based range numbering and plusRow moves one row.
                ' With the active row at 3 and Down pressed, the range is "5:5", which is 0-based
                ' row 4.
                Sheet1.CellRange = New GrapeCity.Win.ElTabelle.Range((pos.Row + 1 + plusRow).ToString + ":" + (pos.Row + 1 + plusRow).ToString)
                Sheet1.UIAction = GrapeCity.Win.ElTabelle.UIAction.CurrentCell
            End If
        End If
    End Sub

    ''' <summary>
    ''' The twelve handlers that follow repeat this pattern, each with its own value from 0 to 12.
    ''' The handler does not read the sender's Checked state; comparing with key2num is what stops a
    ''' reload when the stored value already equals this button's value.
    ''' </summary>
    Private Sub optKessan00_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan00.CheckedChanged
        Try
            If key2num <> 0 Then
                ' key2num is assigned before the reload, so if SetKomonsakiList throws, key2num
                ' keeps the new value even though the list was not refreshed.
                key2num = 0
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            ' The full exception goes to the trace log at Warning level, and the user sees "Failed
            ' to display the closing-month filter" with the exception message. Nothing is
            ' rethrown.
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan01_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan01.CheckedChanged
        Try
            If key2num <> 1 Then
                key2num = 1
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan02_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan02.CheckedChanged
        Try
            If key2num <> 2 Then
                key2num = 2
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan03_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan03.CheckedChanged
        Try
            If key2num <> 3 Then
                key2num = 3
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan04_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan04.CheckedChanged
        Try
            If key2num <> 4 Then
                key2num = 4
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' Apart from the _1 suffix on its name, this handler matches the others and is wired through
    ''' Handles to optKessan05.
    ''' </summary>
    Private Sub optKessan05_CheckedChanged_1(sender As Object, e As System.EventArgs) Handles optKessan05.CheckedChanged
        Try
            If key2num <> 5 Then
                key2num = 5
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan06_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan06.CheckedChanged
        Try
            If key2num <> 6 Then
                key2num = 6
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan07_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan07.CheckedChanged
        Try
            If key2num <> 7 Then
                key2num = 7
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan08_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan08.CheckedChanged
        Try
            If key2num <> 8 Then
                key2num = 8
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan09_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan09.CheckedChanged
        Try
            If key2num <> 9 Then
                key2num = 9
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan10_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan10.CheckedChanged
        Try
            If key2num <> 10 Then
                key2num = 10
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan11_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan11.CheckedChanged
        Try
            If key2num <> 11 Then
                key2num = 11
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub optKessan12_CheckedChanged(sender As Object, e As System.EventArgs) Handles optKessan12.CheckedChanged
        Try
            If key2num <> 12 Then
                key2num = 12
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click starts processing only when UseKomonsakiSelectDoubleClick is True; otherwise
    ''' the double-click does nothing.
    ''' </summary>
    Private Sub Sheet1_CellDoubleClick(sender As Object, e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles Sheet1.CellDoubleClick

        Try
            If (Me.UseKomonsakiSelectDoubleClick = True) Then
                Me.StartOrChildShow()
            End If
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("処理開始に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub cboTanto_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboTanto.SelectedIndexChanged

        Try
            ' While komonIchiranFlg is False, staff changes are ignored entirely: key1str is not
            ' updated and the list is not reloaded.
            If komonIchiranFlg Then

                key1str = cboTanto.Text
                ' The entry "すべて" ("all") maps to an empty staff filter.
                If key1str = "すべて" Then key1str = ""
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)

                ' If the chosen staff member leaves the grid empty, the filter is reset to all and
                ' the list is reloaded, so the grid is not left showing no rows for a staff
                ' filter.
                If Sheet1.Rows.Count = 0 Then
                    key1str = ""
                    cboTanto.Text = "すべて"
                    Call SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
                End If

            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("担当者の切替表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    Private Sub cboNendo_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboNendo.SelectedIndexChanged

        Try
            If komonIchiranFlg Then
                ' The year value comes from the selected list item and goes through
                ' NullReplace.NInt. If the selected item is not a ListItemBase, DirectCast throws
                ' and the catch below reports the failure.
                key4num = NullReplace.NInt(DirectCast(cboNendo.SelectedItem, GrapeCity.Win.Input.ListItemBase).Value)
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度の切替表示に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' Selecting all rows is delegated to KomonsakiSelectRangeUI; any failure is logged and shown
    ''' rather than rethrown.
    ''' </summary>
    Private Sub btnAllSelected_Click(sender As Object, e As EventArgs) Handles btnAllSelected.Click

        Try
            'すべてを選択する
            Me.KomonsakiSelectRangeUI()

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Warning, ex.ToString)
            UIUtil.ShowErrorMessage("全て選択に失敗しました。" + vbNewLine + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the visibility of grid columns 4 through SubSystemEndColIndex by business kind. Columns
    ''' 0 to 3 are never touched, and any kind not listed leaves every column in that range visible.
    ''' </summary>
    Private Sub CelHidenSetting(ByVal gyomuKbn As String)

        '共通
        For inti As Integer = 4 To SubSystemEndColIndex
            ' Unhiding every column first is needed because each Hidden flag persists; without it,
            ' columns hidden for one kind would stay hidden after switching to another.
            Sheet1.Columns(inti).Hidden = False
        Next

        ' Matching is on whole strings, so "N" and "Nky" are separate cases. For example, "K"
        ' hides only columns 6 through 9.
        Select Case gyomuKbn
            Case "H"
                '法人税申告
                Sheet1.Columns(10).Hidden = True
                Sheet1.Columns(11).Hidden = True
                Sheet1.Columns(SubSystemEndColIndex).Hidden = True
            Case "K"
                '個別通知書
                Sheet1.Columns(6).Hidden = True
                Sheet1.Columns(7).Hidden = True
                Sheet1.Columns(8).Hidden = True
                Sheet1.Columns(9).Hidden = True
            Case "N"
                '年調申告
                Sheet1.Columns(4).Hidden = True
                Sheet1.Columns(5).Hidden = True
                Sheet1.Columns(6).Hidden = True
                Sheet1.Columns(7).Hidden = True
                Sheet1.Columns(8).Hidden = True
                Sheet1.Columns(9).Hidden = True
                Sheet1.Columns(10).Hidden = True
                Sheet1.Columns(11).Hidden = True
                Sheet1.Columns(12).Hidden = True
                Sheet1.Columns(SubSystemEndColIndex).Hidden = True
            ' Hides columns 4 through 14 and SubSystemEndColIndex, which is two more columns than
            ' the "N" case.
            Case "Nky"
                '年次決算書作成期限
                Sheet1.Columns(4).Hidden = True
                Sheet1.Columns(5).Hidden = True
                Sheet1.Columns(6).Hidden = True
                Sheet1.Columns(7).Hidden = True
                Sheet1.Columns(8).Hidden = True
                Sheet1.Columns(9).Hidden = True
                Sheet1.Columns(10).Hidden = True
                Sheet1.Columns(11).Hidden = True
                Sheet1.Columns(12).Hidden = True
                Sheet1.Columns(13).Hidden = True
                Sheet1.Columns(14).Hidden = True
                Sheet1.Columns(SubSystemEndColIndex).Hidden = True
            ' Hides columns 4 through 15 from a list. Unlike the "H", "N" and "Nky" cases,
            ' SubSystemEndColIndex is not hidden by name, so it is hidden only if it falls within
            ' 4 to 15.
            Case "S"
                Dim hiddenCol As New List(Of Integer)

                hiddenCol.Add(4)
                hiddenCol.Add(5)
                hiddenCol.Add(6)
                hiddenCol.Add(7)
                hiddenCol.Add(8)
                hiddenCol.Add(9)
                hiddenCol.Add(10)
                hiddenCol.Add(11)
                hiddenCol.Add(12)
                hiddenCol.Add(13)
                hiddenCol.Add(14)
                hiddenCol.Add(15)
                hiddenCol.ForEach(Sub(c As Integer) Sheet1.Columns(c).Hidden = True)
        End Select
    End Sub

#End Region
End Class
