' Lists local Windows user accounts from WMI, leaves out built-in and pattern-matched names, and
' shows the rest in a grid so one can be picked. Load hides the form, builds a one-table DataSet,
' binds it to the grid, and shows the form again in Finally even if loading fails. Double-click,
' Enter and OK all run SetData, set an OK result and close the form. Cancel closes with a Cancel
' result and does not write to the holder.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI

<Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersion("2.70.1")> _
Partial Public Class frmCmmRegisteredWinUserList

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " My Property "
    ''' <summary>
    ''' Typed view of the base form's DataHolder. SetData writes the chosen account's ID and name
    ''' here.
    ''' </summary>
    Private ReadOnly Property MyDataHolder() As CmmRegisteredWinUserListHolder
        Get
            Return DataHolder
        End Get
    End Property
#End Region

    Private Sub frmCmmRegisteredWinUserList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The form stays hidden while the grid is filled, and the Finally block shows it again
            ' whether or not an exception occurs.
            Me.Hide()

            Dim managementObjSearcher As New System.Management.ManagementObjectSearcher
            Dim newRow As DataRow

            Dim dsRegisteredWinUserList As DataSet = New DataSet
            dsRegisteredWinUserList.Tables.Add("RegisteredWinUserList")
            dsRegisteredWinUserList.Tables("RegisteredWinUserList").Columns.Add("WindowsUserID", GetType(String))
            dsRegisteredWinUserList.Tables("RegisteredWinUserList").Columns.Add("Name", GetType(String))


            ' Each Win32_UserAccount result exposes the name and fullname properties read below.
            managementObjSearcher.Query.QueryString = "SELECT * FROM Win32_UserAccount"
            Using managementObjSearcher
                Using data As Management.ManagementObjectCollection = managementObjSearcher.Get
                    For Each ManagementObj As Management.ManagementObject In data
                        ' Both sides are uppercased, so Administrator, Guest and ASPNET are
                        ' excluded in any case. The regexes exclude names that are SV or US
                        ' followed by one or more digits: "sv01" and "US7" are skipped, but "SVC1"
                        ' and a bare "US" are kept.
                        If Not "Administrator".ToUpper.Equals(ManagementObj("name").ToString.ToUpper) _
                        AndAlso Not "Guest".ToUpper.Equals(ManagementObj("name").ToString.ToUpper) _
                        AndAlso Not "ASPNET".ToUpper.Equals(ManagementObj("name").ToString.ToUpper) _
                        AndAlso Not System.Text.RegularExpressions.Regex.Match(ManagementObj("name").ToString, "^SV(\d)+$", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Success _
                        AndAlso Not System.Text.RegularExpressions.Regex.Match(ManagementObj("name").ToString, "^US(\d)+$", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Success Then

                            newRow = dsRegisteredWinUserList.Tables("RegisteredWinUserList").NewRow()
                            newRow("WindowsUserID") = ManagementObj("name").ToString
                            newRow("Name") = ManagementObj("fullname").ToString
                            dsRegisteredWinUserList.Tables("RegisteredWinUserList").Rows.Add(newRow)
                        End If
                    Next
                End Using
            End Using

            ' Redraw stays off while binding and is turned back on in Finally. Grid columns 0 and
            ' 1 map to the table columns, and SetData reads those same indices.
            shtWinUserList.Redraw = False
            shtWinUserList.DataShowHeadings = False
            shtWinUserList.Columns(0).DataField = "WindowsUserID"
            shtWinUserList.Columns(1).DataField = "Name"
            shtWinUserList.DataSource = dsRegisteredWinUserList
            shtWinUserList.DataMember = "RegisteredWinUserList"
            shtWinUserList.Rows.SetAllRowsHeight(22)
            ' Enter does not move focus, which leaves the KeyDown handler free to treat Enter as
            ' confirming the selection.
            shtWinUserList.Controller.IsFocusMoveOnEnter = False
            shtWinUserList.Controller.InitCell()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("登録済みWindowsユーザ一覧画面の表示処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            shtWinUserList.Redraw = True
            Me.Show()
        End Try
    End Sub

    Private Sub shtWinUserList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles shtWinUserList.CellDoubleClick
        Try
            ' SetData runs before DialogResult is set, so if it throws, the error is shown and the
            ' dialog stays open.
            SetData()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            CloseMe()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("登録済みWindowsユーザ一覧のダブルクリックの処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub shtWinUserList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shtWinUserList.KeyDown
        Try
            ' This compares the whole KeyData, so it matches only a plain Enter. Shift+Enter or
            ' Ctrl+Enter do not confirm.
            If e.KeyData = Windows.Forms.Keys.Enter Then
                SetData()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                CloseMe()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("登録済みWindowsユーザ一覧のEnterキー押下の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            SetData()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            CloseMe()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("OKボタン押下の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' This path does not call SetData, so the holder keeps whatever values it had.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            MyBase.CloseMe()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("キャンセルボタン押下の処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

    ''' <summary>
    ''' O/Pパラメータへセット
    ''' </summary>
    Private Sub SetData()
        ' Only the first selected block is used. The row number before ":" is converted by NInt
        ' and reduced by one to get a zero-based row. For example, an Expression of "3:3" gives
        ' areas(0) = "3", which selects row index 2.
        Dim dataRanges As GrapeCity.Win.ElTabelle.Range() = shtWinUserList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.All)
        Dim areas As String() = Split(dataRanges(0).Expression, ":")

        ' The indexer takes the column first. Column 0 holds WindowsUserID and column 1 holds
        ' Name, as bound in Load.
        MyDataHolder.WindowsUserID = shtWinUserList(0, NInt(areas(0)) - 1).Text
        MyDataHolder.UserName = shtWinUserList(1, NInt(areas(0)) - 1).Text

    End Sub


End Class
