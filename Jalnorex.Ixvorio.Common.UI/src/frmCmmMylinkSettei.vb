' Lets the user edit the signed-in user's list of link titles and home addresses in the shtMylink
' sheet, then saves it. On load, the list comes from DataHolder when one is set, or else from
' CmmMylinkLogicGW. Its table rows fill the sheet one line each, and LoadCount keeps how many rows
' were loaded. F6, F7 and F8 add, insert and delete sheet lines. F12 replaces the loaded rows in
' that same table with the non-blank sheet lines, has the gateway delete the stored list and
' insert the table, then closes with OK.
Imports Jalnorex.Ixvorio.Framework.Core
Imports Jalnorex.Ixvorio.Framework.Exceptions
Imports Jalnorex.Ixvorio.Framework.Logic
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Utility
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports GrapeCity.Win.ElTabelle

Public Class frmCmmMylinkSettei
    ''' <summary>
    ''' Its DataSet's first table is read at load and rebuilt by F12 before it goes to
    ''' InsertMylinkList.
    ''' </summary>
    Private MylinkResultData As New Jalnorex.Ixvorio.Common.Data.MylinkResultData
    Private MylinkLogic As New CmmMylinkLogicGW
    Private MylinkData As New MylinkDataHolder

    ''' <summary>
    ''' Number of table rows present after load; F12 removes exactly these rows before appending the
    ''' sheet lines.
    ''' </summary>
    Private LoadCount As Integer

    Private Sub frmCmmMylinkSettei_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        '//==============================================================================================================
        '//  共通処理
        '//==============================================================================================================
        '■初期表示
        shtMylink.Controller.InitSheet()

        '■マイリンク取得
        If DataHolder Is Nothing Then
            MylinkResultData = MylinkLogic.GetMylinkList(Me.UserContext)
        Else
            ' Only MylinkData is taken from the holder; the rest of MylinkResultData stays as the
            ' instance made at its declaration.
            Me.MylinkResultData.MylinkData = CType(Me.DataHolder, MylinkDataHolder).MylinkData
        End If

        '■マイリンク設定
        Dim dt As DataTable = MylinkResultData.MylinkData.Tables(0)
        For i As Integer = 0 To dt.Rows.Count - 1
            shtMylink.Controller.AddLine()
            shtMylink.Rows(i).Height = 38
            shtMylink(0, i).Text = CStr(dt.Rows(i).Item("MylinkTitle"))
            shtMylink(1, i).Text = CStr(dt.Rows(i).Item("MylinkHomeAddress"))
        Next
        LoadCount = dt.Rows.Count
        dt = Nothing

    End Sub

    ''' <summary>
    ''' F6キー制御 (行追加)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunctionControl_F6KeyDown() Handles uclBaseFunctionControl.F6KeyDown

        '//==============================================================================================================
        '//  共通処理
        '//==============================================================================================================
        'すべてのセルへの移動
        shtMylink.KeyAction(KeyAction.CellAll)

        '■行追加処理
        shtMylink.Controller.AddLine()
        ' The added line is always the last one, so its index is Count - 1.
        shtMylink.Rows(shtMylink.Rows.Count - 1).Height = 38

    End Sub

    ''' <summary>
    ''' F7キー制御 (行挿入)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunctionControl_F7KeyDown() Handles uclBaseFunctionControl.F7KeyDown
        Dim lineindex As Integer

        '//==============================================================================================================
        '//  共通処理
        '//==============================================================================================================
        'すべてのセルへの移動
        shtMylink.KeyAction(KeyAction.CellAll)

        '■行挿入処理
        If shtMylink.Rows.Count > 0 Then
            ' InsertLine puts the new line at the active row's index, so the height is set on that
            ' same index.
            lineindex = shtMylink.ActivePosition.Row        '行追加(アクティブセルの一行上)
            shtMylink.Controller.InsertLine(lineindex)
            shtMylink.Rows(lineindex).Height = 38
        Else
            ' An empty sheet has no active row to insert at, so a line is appended instead.
            shtMylink.Controller.AddLine()
            shtMylink.Rows(shtMylink.Rows.Count - 1).Height = 38
        End If

    End Sub

    ''' <summary>
    ''' F8キー制御 (行削除)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunctionControl_F8KeyDown() Handles uclBaseFunctionControl.F8KeyDown

        '//==============================================================================================================
        '//  共通処理
        '//==============================================================================================================
        '■行削除
        If shtMylink.Rows.Count > 0 Then
            ' Skipped on an empty sheet, where there is no active row to delete.
            shtMylink.Controller.DeleteLine(shtMylink.ActivePosition.Row)
        End If
    End Sub

    Private Sub uclBaseFunctionControl_F12KeyDown() Handles uclBaseFunctionControl.F12KeyDown
        '//==============================================================================================================
        '//  共通処理
        '//==============================================================================================================
        Me.uclBaseFunctionControl.Focus()
        '■マイリンクデータ更新
        Dim dt As DataTable = MylinkResultData.MylinkData.Tables(0)
        Dim dr As DataRow
        Dim iCnt As Integer = shtMylink.Rows.Count
        Dim iRenban As Integer = 0

        '読込データ削除
        If LoadCount > 0 Then
            ' Rows are removed from the highest index down so lower indexes stay valid; with
            ' LoadCount 3 it removes rows 2, 1 and 0 and ends at -1.
            LoadCount = LoadCount - 1
            Do While LoadCount >= 0
                dt.Rows.RemoveAt(LoadCount)
                LoadCount = LoadCount + -1
            Loop
        End If

        ' A line is kept if either column has text, and Renban counts only kept lines: lines
        ' ("A",""), ("",""), ("","x") get Renban 1 and 2.
        For i As Integer = 0 To shtMylink.Rows.Count - 1
            'タイトルorホームページアドレスのできかどれかが入力されている場合
            If shtMylink(0, i).Text <> "" Or
                shtMylink(1, i).Text <> "" Then
                '登録件数UP
                iRenban = iRenban + 1

                '条件を満たしている場合登録処理
                dr = dt.NewRow()
                dr("JimushoID") = UserContext.JimushoID
                dr("UserID") = UserContext.User.UserID
                dr("Renban") = iRenban
                dr("MylinkTitle") = shtMylink(0, i).Text
                dr("MylinkHomeAddress") = shtMylink(1, i).Text
                dt.Rows.Add(dr)
            End If
        Next
        dt = Nothing

        ' The stored list is deleted before the rebuilt table is inserted, so the saved list holds
        ' just the kept lines.
        MylinkLogic.DeleteMylinkList(Me.UserContext)
        MylinkLogic.InsertMylinkList(Me.UserContext, MylinkResultData.MylinkData)

        ' Tells the caller the list was saved.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        Exit Sub

    End Sub
End Class
