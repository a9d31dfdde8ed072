' Lets the user pair each komonsaki from komonsakiList with a client from the Dorvera list held in
' yurids, and then save those pairings. Load fetches both lists, CreateRenkeiList merges them with
' the stored link records into the in-memory renkeiList, BindData shows a filtered view of that
' table on shtKomonsakiRenkeiSheet, and DorveraBindData shows yurids on shtDorveraSheet. Cell
' edits, the overwrite button, name-based auto matching and per-row clearing all change UpdateKbn
' and DorveraKomonsakiID in that shared table. F10 checks the whole table, and UpdateRenkeiInfo
' then sends the changed rows, reloads both lists and rebuilds the view. renkeiList stores
' UpdateKbn as codes "0" to "5", while the sheet shows them as labels such as "上書き".
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports GrapeCity.Win.ElTabelle
Imports System.Text
Imports System.ComponentModel
Imports Jalnorex.Ixvorio.Common.Data

''' <summary>
''' 顧問先連携設定画面。
''' </summary>
''' <remarks></remarks>
Public Class frmCmmKomonsakiRenkeiSettei
#Region "#1 変数定義 "

    '------------------------------
    '              変数
    '------------------------------
    Private yurids As DataSet = Nothing
    Private epapds As DataSet = Nothing
    ''' <summary>
    ''' わかさたな検索用フラグ。
    ''' </summary>
    ''' <remarks></remarks>
    Private kensakuType As Integer = 0
    ''' <summary>
    ''' Backing field for MisetteiKomonsakiDisp; BindData reads it to add a filter for the current
    ''' komonsaki only.
    ''' </summary>
    Private m_MisetteiKomonsakiDisp As Boolean = False
    ''' <summary>
    ''' Set to True only after both lists are loaded and renkeiList is built. While it is False,
    ''' BindData, the Closing check and the resize handler return at once, so a CheckedChanged
    ''' raised before loading finishes does not touch the still-empty table.
    ''' </summary>
    Private m_LoadFlg As Boolean = False
    ''' <summary>
    ''' Result of the KomonsakiList call made in Load with BusinessKbn "C1". Its KomonData table 0
    ''' supplies Code, Name, NCode, HojinKojinKbn, Kensakukey, FromNendo and MaxNendo to
    ''' CreateRenkeiList. It is assigned only in Load.
    ''' </summary>
    Private komonsakiList As KomonsakiSelectResultData
    ''' <summary>
    ''' Working table built by CreateRenkeiList: one row per komonsaki with its UpdateKbn code and
    ''' Dorvera ID, plus saveUpdateKbn and saveDorveraKomonsakiID copies of the loaded values, which
    ''' SetteiClear and the Closing check use. The sheet is bound to its DefaultView, so sheet edits
    ''' reach these rows once UpdateData has run.
    ''' </summary>
    Private renkeiList As DataTable = Nothing
    ''' <summary>
    ''' Sheet width and column 4 width are captured at the end of Load. SizeChanged uses them as the
    ''' baseline, so column 4 takes up every later change in width.
    ''' </summary>
    Private saveShtKomonsakiRenkeiSheetWidth As Integer = 0
    Private saveShtKomonsakiRenkeiSheetColumn4Width As Integer = 0

    ''' <summary>
    ''' 進捗率プログレスダイアログ
    ''' </summary>
    ''' <remarks>
    ''' 進捗率プログレスダイアログ
    ''' </remarks>
    Private myProgress As JalnorexProgressDialog
#End Region

#Region " プロパティ定義 "

    ''' <summary>
    ''' 未設定顧問先表示フラグを取得または設定します
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>未設定顧問先表示フラグを取得または設定します</remarks>
    <Description("未設定顧問先表示フラグを取得または設定します"), DefaultValue(False), Category("Jalnorex")> _
    Public Property MisetteiKomonsakiDisp() As Boolean
        Get
            ' When True, BindData also limits the view to the row whose ePAPKomonsakiID equals
            ' UserContext.Komonsaki.KomonsakiID.
            Return m_MisetteiKomonsakiDisp
        End Get
        Set(ByVal value As Boolean)
            m_MisetteiKomonsakiDisp = value
        End Set
    End Property

#End Region

#Region "#2 ロードイベント"
    ''' <summary>
    ''' 顧問先連携設定画面。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmKomonsakiRenkeiSettei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The progress dialog stays open across the service calls below. Each early exit closes it
        ' before showing its message.
        ShowProgress()
        'ユーティリティーメソッドクラス。
        Dim dorveraUtility As DorveraUtil = New DorveraUtil
        '顧問先データ取得。
        Dim completedClient As New Common.UI.ServiceGateway.CmmKomonsakiSelectBusinessLogicGW
        'パラメータ列を非表示にする
        shtDorveraSheet.SetColumnWidth(2, 0)

        '連携リストのパラメータ列
        shtKomonsakiRenkeiSheet.SetColumnWidth(5, 0)
        shtKomonsakiRenkeiSheet.SetColumnWidth(6, 0)
        shtKomonsakiRenkeiSheet.SetColumnWidth(7, 0)
        shtKomonsakiRenkeiSheet.SetColumnWidth(8, 0)
        shtKomonsakiRenkeiSheet.SetColumnWidth(9, 0)

        '連携リストのEnter・Tab移動設定
        shtKomonsakiRenkeiSheet.EnterMoveDirection = JalnorexMultiRowSheetEx.Direction.Down
        ' Enter moves down and Tab moves from cell to cell. At the last cell, Enter goes on to the
        ' next row, so the user can walk the UpdateKbn and ID columns row by row.
        shtKomonsakiRenkeiSheet.Controller.IsMoveOnTab = True
        shtKomonsakiRenkeiSheet.Controller.IsCellMoveOnTab = True
        shtKomonsakiRenkeiSheet.LastEnter = JalnorexMultiRowSheetEx.LastCellEnter.ToNextRow


        ' The Dorvera sheet gets the same Enter and Tab movement, but it has no LastEnter setting.
        shtDorveraSheet.EnterMoveDirection = JalnorexMultiRowSheetEx.Direction.Down
        shtDorveraSheet.Controller.IsMoveOnTab = True
        shtDorveraSheet.Controller.IsCellMoveOnTab = True

        '## 顧問先取得
        UserContext.Komonsaki.BusinessKbn = "C1"
        ' BusinessKbn is set on the shared UserContext just before this call and is not restored
        ' afterwards. The result must be loaded before CreateRenkeiList, which reads its KomonData
        ' table.
        komonsakiList = completedClient.KomonsakiList(UserContext)

        '##取得件数が0件の時
        If komonsakiList.KomonData.Tables(0).Rows.Count = 0 Then
            ' With no komonsaki there is nothing to link, so the form minimizes and closes without
            ' building renkeiList. m_LoadFlg stays False, which makes the Closing handler skip its
            ' check for pending changes.
            CloseProgress()
            'Cmm_Err_KomonsakiRenkeiSettei_NoKomonsaki  連携する顧問先が存在しません。処理を終了します。
            UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_NoKomonsaki", "", "", "", "", "", "")
            Me.WindowState = FormWindowState.Minimized
            CloseMe()
            Exit Sub
        End If
        Try
            ' Any exception while fetching the Dorvera list is treated as a communication failure,
            ' and the screen ends the same way as with no komonsaki.
            yurids = dorveraUtility.GetDorveraKomonsakiList(UserContext)
        Catch ex As Exception
            '##        error message
            CloseProgress()
            'Cmm_Inf_KomonsakiRenkeiSettei_ConnectFailure  連携中に通信エラーが発生しました。処理を終了します。
            UIUtil.ShowMessage(UserContext, "Cmm_Inf_KomonsakiRenkeiSettei_ConnectFailure", "", "", "", "", "", "")
            Me.WindowState = FormWindowState.Minimized
            CloseMe()
            Exit Sub
        End Try

        '==== 連携Table 情報取得
        CreateRenkeiList()

        ' Must be set before BindData, which returns without binding while this flag is False.
        m_LoadFlg = True
        '画面の初期化。
        If BindData() Then
            CloseProgress()
            '   Cmm_Err_KomonsakiRenkeiSettei_AsynchronousClient  顧問先連携が非同期状態です。
            UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_AsynchronousClient", "", "", "", "", "", "")
        End If


        ' Colours the Dorvera clients already used in renkeiList, so it must run after
        ' CreateRenkeiList.
        DorveraBindData()
        ' Calling this again after the branch above has closed the dialog does nothing, because
        ' CloseProgress checks for Nothing.
        CloseProgress()

        ' Width baseline for SizeChanged. For example, with 800 here and 200 for column 4, a later
        ' width of 900 gives column 4 a width of 300.
        saveShtKomonsakiRenkeiSheetWidth = shtKomonsakiRenkeiSheet.Width
        saveShtKomonsakiRenkeiSheetColumn4Width = shtKomonsakiRenkeiSheet.GetColumnWidth(4)

        Me.Activate()
    End Sub
#End Region

#Region "#X 終了処理 "

#Region "   アプリケーション終了時に連携情報が修正中なら警告する "
    ''' <summary>
    ''' Asks before closing while renkeiList holds unsaved choices. Returns at once if Load exited
    ''' before building the table.
    ''' </summary>
    Private Sub frmCmmKomonsakiRenkeiSettei_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '  アプリケーション終了時に連携情報が修正中なら警告する 
        If m_LoadFlg = False Then Exit Sub

        ' Commits the cell being edited into renkeiList so the Select below sees it.
        shtKomonsakiRenkeiSheet.UpdateData()

        ' Counts as pending a row now at "1" that was not "1" when loaded, and any row at "3", "4"
        ' or "5". A row loaded as "3" (by name matching, or because it was out of sync) therefore
        ' counts as pending even if untouched.
        Dim comRows As DataRow() = renkeiList.Select("(UpdateKbn = '1' and saveUpdateKbn <> '1') or (UpdateKbn = '3' or UpdateKbn = '4' or UpdateKbn = '5')")

        If comRows.Length > 0 Then
            Dim updateNG As DialogResult = UIUtil.ShowMessage(UserContext, "Cmm_Con_KomonsakiRenkeiSettei_Closing", "", "", "", "", "", "")
            ' A Yes answer cancels the close and keeps the form open. Any other answer lets it
            ' close.
            If updateNG = Windows.Forms.DialogResult.Yes Then
                e.Cancel = True
            End If
        End If
    End Sub
#End Region

#End Region

#Region "#3種別操作イベント "

    ''' <summary>
    ''' 種別（すべて）チェックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        ' CheckedChanged fires for the button being cleared as well as the one being set. The
        ' Checked test makes each switch rebind only once.
        If optAll.Checked Then
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' 種別（法人）チェックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optHojin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optHojin.CheckedChanged
        ' Same pattern as optAll; BindData reads optHojin and optKojin directly to build its
        ' filter.
        If optHojin.Checked Then
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' 種別（個人）チェックイベント。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optKojin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKojin.CheckedChanged
        If optKojin.Checked Then
            BindData()
        End If
    End Sub

#Region "#4 ワカサタナボタン 変換"

#Region " あ〜ん "
    ''' <summary>
    ''' あか「すべて」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana00_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana00.CheckedChanged
        ' kensakuType must be set before BindData, which builds its kana filter from it. 0 removes
        ' the kana filter.
        If optAkasatana00.Checked = True Then
            kensakuType = 0
            BindData()
        End If
    End Sub
    ''' <summary>
    ''' あか「あ」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana01.CheckedChanged
        If optAkasatana01.Checked = True Then
            ' Values 1 to 10 pick a kana row group through the kogoumapping table in BindData.
            kensakuType = 1
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「か」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana02.CheckedChanged
        If optAkasatana02.Checked = True Then
            kensakuType = 2
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「さ」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana03.CheckedChanged
        If optAkasatana03.Checked = True Then
            kensakuType = 3
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「た」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana04.CheckedChanged
        If optAkasatana04.Checked = True Then
            kensakuType = 4
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「な」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana05.CheckedChanged
        If optAkasatana05.Checked = True Then
            kensakuType = 5
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「は」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana06_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana06.CheckedChanged
        If optAkasatana06.Checked = True Then
            kensakuType = 6
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「ま」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana07_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana07.CheckedChanged
        If optAkasatana07.Checked = True Then
            kensakuType = 7
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「や」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana08.CheckedChanged
        If optAkasatana08.Checked = True Then
            kensakuType = 8
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「ら」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana09_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana09.CheckedChanged
        If optAkasatana09.Checked = True Then
            kensakuType = 9
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「わ」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana10.CheckedChanged
        If optAkasatana10.Checked = True Then
            kensakuType = 10
            BindData()
        End If
    End Sub

    ''' <summary>
    ''' あか「他」
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optAkasatana11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAkasatana11.CheckedChanged
        If optAkasatana11.Checked = True Then
            ' 11 selects search keys that start with none of the kana in BindData's list, or are
            ' null or empty.
            kensakuType = 11
            BindData()
        End If
    End Sub
#End Region

#End Region

#End Region

#Region "#5 デリゲート "

    ''' <summary>
    ''' When the sheet gains focus with an UpdateKbn cell active, rebuilds which combo items that
    ''' row may choose. EnteringCell applies the same rules when moving between cells, so the two
    ''' must be changed together.
    ''' </summary>
    Private Sub shtKomonsakiRenkeiSheet_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shtKomonsakiRenkeiSheet.Enter
        ' With no rows there is no active cell to inspect.
        If shtKomonsakiRenkeiSheet.MaxMRows = 0 Then Exit Sub
        If shtKomonsakiRenkeiSheet.ActiveCell.Key = "UpdateKbn" Then
            Dim UpdateKbnCmb As Editors.SuperiorComboEditor = CType(shtKomonsakiRenkeiSheet.ActiveCell.Editor, Editors.SuperiorComboEditor)
            ' Visibility is reset first, so items hidden for an earlier row do not stay hidden.
            For Each cmbitm As Editors.ComboItem In UpdateKbnCmb.Items
                cmbitm.Visible = True
            Next
            ' On an ErrFlg "1" row (a link record whose komonsaki no longer exists), items 0 to 4
            ' are hidden, so only item 5 can be chosen.
            If shtKomonsakiRenkeiSheet(shtKomonsakiRenkeiSheet.ActivePosition.MRow, "ErrFlg").Text = "1" Then
                UpdateKbnCmb.Items(0).Visible = False
                UpdateKbnCmb.Items(1).Visible = False
                UpdateKbnCmb.Items(2).Visible = False
                UpdateKbnCmb.Items(3).Visible = False
                UpdateKbnCmb.Items(4).Visible = False
                Exit Sub
            End If
            ' Rules by stored link status. "" hides items 2 and 5. "0" hides 0, 2 and 5. "1" hides
            ' 0, 1 and 4, and also 2 when the row is out of sync with ErrFlg "2". Any other status
            ' leaves every item visible.
            Select Case shtKomonsakiRenkeiSheet(shtKomonsakiRenkeiSheet.ActivePosition.MRow, "KomonsakiRenkeiStatus").Text
                Case ""
                    UpdateKbnCmb.Items(2).Visible = False
                    UpdateKbnCmb.Items(5).Visible = False
                Case "0"
                    UpdateKbnCmb.Items(0).Visible = False
                    UpdateKbnCmb.Items(2).Visible = False
                    UpdateKbnCmb.Items(5).Visible = False
                Case "1"
                    UpdateKbnCmb.Items(0).Visible = False
                    UpdateKbnCmb.Items(1).Visible = False
                    If shtKomonsakiRenkeiSheet(shtKomonsakiRenkeiSheet.ActivePosition.MRow, "ErrFlg").Text = "2" Then
                        UpdateKbnCmb.Items(2).Visible = False
                    End If
                    UpdateKbnCmb.Items(4).Visible = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Chooses the sheet's edit mode for the cell being entered. Formatted mode is what LeaveCell
    ''' validates; Individual mode makes LeaveCell return at once.
    ''' </summary>
    Private Sub shtKomonsakiRenkeiSheet_EnteringCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.MEnteringCellEventArgs) Handles shtKomonsakiRenkeiSheet.EnteringCell
        Select Case shtKomonsakiRenkeiSheet(e.NewPosition).Key
            ' Applies the same visibility rules as the Enter handler, but to the row being entered
            ' rather than the active one.
            Case "UpdateKbn"
                shtKomonsakiRenkeiSheet.EditType = EditType.Formatted
                Dim UpdateKbnCmb As Editors.SuperiorComboEditor = CType(shtKomonsakiRenkeiSheet(e.NewPosition).Editor, Editors.SuperiorComboEditor)
                For Each cmbitm As Editors.ComboItem In UpdateKbnCmb.Items
                    cmbitm.Visible = True
                Next
                If shtKomonsakiRenkeiSheet(e.NewPosition.MRow, "ErrFlg").Text = "1" Then
                    UpdateKbnCmb.Items(0).Visible = False
                    UpdateKbnCmb.Items(1).Visible = False
                    UpdateKbnCmb.Items(2).Visible = False
                    UpdateKbnCmb.Items(3).Visible = False
                    UpdateKbnCmb.Items(4).Visible = False
                    Exit Sub
                End If

                Select Case shtKomonsakiRenkeiSheet(e.NewPosition.MRow, "KomonsakiRenkeiStatus").Text
                    Case ""
                        UpdateKbnCmb.Items(2).Visible = False
                        UpdateKbnCmb.Items(5).Visible = False
                    Case "0"
                        UpdateKbnCmb.Items(0).Visible = False
                        UpdateKbnCmb.Items(2).Visible = False
                        UpdateKbnCmb.Items(5).Visible = False
                    Case "1"
                        UpdateKbnCmb.Items(0).Visible = False
                        UpdateKbnCmb.Items(1).Visible = False
                        If shtKomonsakiRenkeiSheet(e.NewPosition.MRow, "ErrFlg").Text = "2" Then
                            UpdateKbnCmb.Items(2).Visible = False
                        End If
                        UpdateKbnCmb.Items(4).Visible = False
                End Select

            ' The Dorvera ID is edited in Formatted mode only when the row's label is empty or
            ' "上書き". Every other label uses Individual mode, so LeaveCell validates a typed ID
            ' only in those two cases.
            Case "DorveraKomonsakiID"
                Select Case shtKomonsakiRenkeiSheet(e.NewPosition.MRow, "UpdateKbn").Text
                    Case ""
                        shtKomonsakiRenkeiSheet.EditType = EditType.Formatted
                    Case "連携なし"
                        shtKomonsakiRenkeiSheet.EditType = EditType.Individual
                    Case "連携中"
                        shtKomonsakiRenkeiSheet.EditType = EditType.Individual
                    Case "上書き"
                        shtKomonsakiRenkeiSheet.EditType = EditType.Formatted
                    Case "追加"
                        shtKomonsakiRenkeiSheet.EditType = EditType.Individual
                    Case "解除"
                        shtKomonsakiRenkeiSheet.EditType = EditType.Individual
                    Case Else
                        shtKomonsakiRenkeiSheet.EditType = EditType.Individual
                End Select
            Case Else
                shtKomonsakiRenkeiSheet.EditType = EditType.Individual
        End Select

    End Sub

    ''' <summary>
    ''' Reacts to a new choice in the UpdateKbn combo of the active row.
    ''' </summary>
    Private Sub shtKomonsakiRenkeiSheet_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MCellNotifyEventArgs) Handles shtKomonsakiRenkeiSheet.CellNotify
        If e.Name = CellNotifyEvents.SelectedIndexChanged Then
            If shtKomonsakiRenkeiSheet.ActiveCell.Key = "UpdateKbn" Then
                ' activeRow is read before the key action, so the writes below still target the
                ' row whose combo changed.
                Dim activeRow As Int32 = shtKomonsakiRenkeiSheet.ActivePosition.MRow
                '##Viewの再描画
                shtKomonsakiRenkeiSheet.KeyAction(MKeyAction.Down)

                ' Choosing no label, "連携なし", "追加" or "解除" empties the Dorvera ID and name. "連携中"
                ' restores the loaded values through SetteiClear. "上書き" moves to column 1 so the
                ' user can enter an ID.
                Select Case shtKomonsakiRenkeiSheet(activeRow, "UpdateKbn").Text
                    Case ""
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text = ""
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiName").Text = ""
                    Case "連携なし"
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text = ""
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiName").Text = ""
                    Case "連携中"
                        SetteiClear()
                    Case "上書き"
                        shtKomonsakiRenkeiSheet.ActivePosition = New MPosition(activeRow, 1, 0)
                    Case "追加"
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text = ""
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiName").Text = ""
                    Case "解除"
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text = ""
                        shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiName").Text = ""
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates a typed Dorvera ID when leaving that cell in Formatted mode. It then fills in the
    ''' client name and marks the row "上書き".
    ''' </summary>
    Private Sub shtKomonsakiRenkeiSheet_LeaveCell(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.MLeaveCellEventArgs) Handles shtKomonsakiRenkeiSheet.LeaveCell
        If shtKomonsakiRenkeiSheet.EditType = EditType.Individual Then Exit Sub
        If shtKomonsakiRenkeiSheet.ActiveCell.Key = "DorveraKomonsakiID" Then
            shtKomonsakiRenkeiSheet.UpdateData()

            '##重複チェック
            Dim activeRow As Int32 = shtKomonsakiRenkeiSheet.ActivePosition.MRow
            Dim clientId As Int32
            ' An empty ID is left as it is, without checks.
            If shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text = "" Then
                Exit Sub
            End If

            ' Pads the typed number to six digits; for example, "123" becomes "000123". The
            ' lookups below compare this text with CLIENT_ID and DorveraKomonsakiID.
            clientId = NullReplace.NInt(shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text)
            shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text = clientId.ToString("000000")
            shtKomonsakiRenkeiSheet.KeyAction(MKeyAction.Down)

            ' An ID not found in yurids shows a message and sends the cursor back to column 1 of
            ' the same row instead of where the user was heading.
            Dim ruls As DataRow() = yurids.Tables(0).Select("CLIENT_ID = '" & shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text & "'")
            If ruls.Length = 0 Then
                '                        Cmm_Err_KomonsakiRenkeiSettei_NoDorveraClient  入力値がゆりかご倶楽部システム上に存在しません。
                UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_NoDorveraClient", "", "", "", "", "", "")
                e.NewPosition = New MPosition(activeRow, 1, 0)
                Exit Sub
            End If

            ' More than one matching row is treated as a duplicate; one match is allowed for the
            ' row being edited. A duplicate also sends the cursor back to the ID cell.
            Dim checkrows As DataRow() = renkeiList.Select("DorveraKomonsakiID = '" & shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiID").Text & "'")
            If checkrows.Length > 1 Then
                '                        Cmm_Err_KomonsakiRenkeiSettei_DorveraClientDabri
                UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_DorveraClientDabri", "", "", "", "", "", "")
                e.NewPosition = New MPosition(activeRow, 1, 0)
                Exit Sub
            End If

            ' The row gets the client name and the "上書き" label only after both checks pass.
            shtKomonsakiRenkeiSheet(activeRow, "DorveraKomonsakiName").Text = NullReplace.NStr(ruls(0)("CLIENT_NAME"))
            shtKomonsakiRenkeiSheet(activeRow, "UpdateKbn").Text = "上書き"
        End If
    End Sub

    ''' <summary>
    ''' Resizes column 4 by the full change in sheet width since Load, clamped at zero. With a saved
    ''' width of 800 and a column width of 200, a sheet width of 500 gives -100, which becomes 0.
    ''' </summary>
    Private Sub shtKomonsakiRenkeiSheet_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles shtKomonsakiRenkeiSheet.SizeChanged
        If m_LoadFlg = False Then Exit Sub

        Dim nokori As Integer = saveShtKomonsakiRenkeiSheetColumn4Width + shtKomonsakiRenkeiSheet.Width - saveShtKomonsakiRenkeiSheetWidth
        If nokori < 0 Then nokori = 0
        shtKomonsakiRenkeiSheet.SetColumnWidth(4, nokori)
    End Sub

#End Region

#Region "#6 ボタン"

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        SetteiClear()
    End Sub
    Private Sub btnSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettei.Click
        ' Copies the client selected on the Dorvera sheet into the active row of the link sheet.
        overwrite()
    End Sub
    Private Sub btnAutoRenkei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAutoRenkei.Click
        ' The same automatic matching as F7.
        AutoSettei()
    End Sub
#End Region

#Region "#7 FunctionKey "

    Private Sub uclBaseFunction_F7KeyDown() Handles uclBaseFunction.F7KeyDown
        AutoSettei()
    End Sub

    ''' <summary>
    ''' Checks every row of renkeiList and, if all checks pass, saves through UpdateRenkeiInfo.
    ''' </summary>
    Private Sub uclBaseFunction_F10KeyDown() Handles uclBaseFunction.F10KeyDown
        Dim OKFLG As Boolean = False

        ' The key action and the switch to Individual mode happen before focus moves to the
        ' function bar. As a result, LeaveCell returns at once instead of running its ID checks;
        ' Finally restores the previous mode.
        shtKomonsakiRenkeiSheet.KeyAction(MKeyAction.Down)
        Dim beforeEditMode As EditType = shtKomonsakiRenkeiSheet.EditType
        shtKomonsakiRenkeiSheet.EditType = EditType.Individual
        uclBaseFunction.Focus()
        Try

            ' Commits the current cell so the loop sees the latest values.
            shtKomonsakiRenkeiSheet.UpdateData()

            Dim listRow As DataRow
            '更新対象の顧問先と同一の連携顧問先IDが設定されていないこと
            For Each listRow In renkeiList.Rows
                ' The column name differs in case from "DorveraKomonsakiID". DataRow lookup still
                ' finds the column because DataColumnCollection matches without regard to case
                ' when the name is unique.
                If NullReplace.NStr(listRow("dorveraKomonsakiID")) <> "" Then
                    Dim renkeicheck As DataRow() = renkeiList.Select("dorveraKomonsakiID = '" & NullReplace.NStr(listRow("dorveraKomonsakiID")) & "'")
                    ' A Dorvera ID held by two rows stops the save. errKomonsakiJump then shows
                    ' the first such row in table order.
                    If renkeicheck.Length > 1 Then
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_DorveraClientDabri", "", "", "", "", "", "")
                        errKomonsakiJump(NullReplace.NStr(listRow("ePAPKomonsakiID")))
                        Exit Sub
                    End If
                End If

                '更新対象の有無と、上書き時のクライアントID未設定チェック
                If NullReplace.NStr(listRow("UpdateKbn")) = "1" _
                    Or NullReplace.NStr(listRow("UpdateKbn")) = "3" _
                    Or NullReplace.NStr(listRow("UpdateKbn")) = "4" _
                    Or NullReplace.NStr(listRow("UpdateKbn")) = "5" Then
                    ' OKFLG notes that at least one row has something to send.
                    OKFLG = True
                    ' A "3" (overwrite) row must carry a Dorvera ID. The first row found without
                    ' one stops the save and is shown to the user.
                    If NullReplace.NStr(listRow("UpdateKbn")) = "3" And NullReplace.NStr(listRow("dorveraKomonsakiID")) = "" Then
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_NoClientID", "", "", "", "", "", "")
                        errKomonsakiJump(NullReplace.NStr(listRow("ePAPKomonsakiID")))
                        Exit Sub
                    End If
                End If
            Next

            ' With no row at "1", "3", "4" or "5" there is nothing to send.
            If OKFLG = False Then
                'Cmm_Err_KomonsakiRenkeiSettei_SetUpdateKbn  連携対象の顧問先が選択されていません。
                UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_SetUpdateKbn", "", "", "", "", "", "")
                Exit Sub
            End If

            ' UpdateRenkeiInfo closes the dialog itself on each path. The extra close in Finally
            ' then does nothing.
            ShowProgress()
            UpdateRenkeiInfo()

        Finally
            CloseProgress()
            ' Restores the edit mode saved before validation, so the mode chosen by EnteringCell
            ' still applies.
            shtKomonsakiRenkeiSheet.EditType = beforeEditMode
            shtKomonsakiRenkeiSheet.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        ' Close raises Closing, which asks about pending changes.
        Me.Close()
    End Sub

#End Region

#Region "5   Private method "

#Region "    連携顧問先情報取得 "


    ''' <summary>
    ''' Rebuilds renkeiList from komonsakiList, the stored link records and yurids. It first adds
    ''' one base row per komonsaki, then either pairs rows by normalized name when no link record
    ''' exists at all, or applies the stored records. Finally it snapshots the loaded values.
    ''' </summary>
    Private Sub CreateRenkeiList()
        renkeiList = New DataTable("RenkeiTable")
        Dim renkeiLogic As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkDorveraLogicGW
        Dim accessLogic As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkAccessControllerLogicGW
        '## 連携list作成
        Dim renkeiDs As DataSet
        Dim newRow As DataRow
        ' Stored link records. Table 0 supplies KomonsakiID, UpdateKbn, DorveraClientNo,
        ' KomonsakiRenkeiStatus and UpdateTime.
        renkeiDs = renkeiLogic.GetKomonsakiRenkeiList(UserContext)
        ' Every column is a string, so codes and flags are compared as text throughout, for
        ' example UpdateKbn = '3'.
        renkeiList.Columns.Add("UpdateKbn", GetType(String))
        renkeiList.Columns.Add("DorveraKomonsakiID", GetType(String))
        renkeiList.Columns.Add("DorveraKomonsakiName", GetType(String))
        renkeiList.Columns.Add("ePAPKomonsakiID", GetType(String))
        renkeiList.Columns.Add("ePAPKomonsakiName", GetType(String))
        renkeiList.Columns.Add("HojinKojinKbn", GetType(String))
        renkeiList.Columns.Add("Kensakukey", GetType(String))
        renkeiList.Columns.Add("saveUpdateKbn", GetType(String))
        renkeiList.Columns.Add("saveDorveraKomonsakiID", GetType(String))
        renkeiList.Columns.Add("KomonsakiRenkeiStatus", GetType(String))
        renkeiList.Columns.Add("UpdateTime", GetType(String))
        renkeiList.Columns.Add("ErrFlg", GetType(String))
        renkeiList.Columns.Add("HasPermission", GetType(String))

        ' Only komonsaki with FromNendo >= MaxNendo become base rows, in Code order. The filter
        ' stays on the table's DefaultView, but the DataTable.Select call further down ignores it.
        Dim epapDv As DataView = komonsakiList.KomonData.Tables(0).DefaultView
        epapDv.RowFilter = "FromNendo >= MaxNendo"
        epapDv.Sort = "Code"

        For Each komonRow As DataRowView In epapDv
            '(1) ｅＰＡＰ上の顧問先情報を連携リストに作成します。
            newRow = renkeiList.NewRow
            ' Every base row starts at code "0" with no Dorvera ID. The branches below override
            ' this.
            newRow("UpdateKbn") = "0"
            newRow("DorveraKomonsakiID") = ""
            newRow("DorveraKomonsakiName") = ""
            newRow("ePAPKomonsakiID") = NullReplace.NStr(komonRow("Code"))
            newRow("ePAPKomonsakiName") = NullReplace.NStr(komonRow("Name"))
            ' A true HojinKojinKbn is stored as "1" and anything else as "0". BindData filters on
            ' these strings.
            If NullReplace.NBool(komonRow("HojinKojinKbn")) = True Then
                newRow("HojinKojinKbn") = "1"
            Else
                newRow("HojinKojinKbn") = "0"
            End If
            newRow("Kensakukey") = NullReplace.NStr(komonRow("Kensakukey"))
            newRow("KomonsakiRenkeiStatus") = ""
            newRow("UpdateTime") = ""
            newRow("ErrFlg") = ""
            ' Permission is checked per komonsaki using NCode. Rows without permission get "" and
            ' are never shown by BindData, but they stay in renkeiList for the F10 checks.
            If accessLogic.HasKomonsakiPermission(UserContext, UserContext.User.UserID, DirectCast(komonRow("NCode"), Integer)) = True Then
                newRow("HasPermission") = "1"
            Else
                newRow("HasPermission") = ""
            End If
            renkeiList.Rows.Add(newRow)
        Next

        Dim renkeiStatusRows As DataRow()
        If renkeiDs.Tables(0).Rows.Count = 0 Then
            '(2)連携顧問先情報が存在しない場合、名称が一致する顧問先を上書き対象に設定します。
            For Each renkeiRow As DataRow In renkeiList.Rows
                ' Rows without permission are never paired automatically.
                If NullReplace.NStr(renkeiRow("HasPermission")) <> "1" Then
                    Continue For
                End If
                Dim ePAPKomonsakiName As String
                Dim dorveraKomonsakiName As String
                ' Each client whose normalized name matches and whose ID is not yet on any row is
                ' written in turn. If several match, the last one in yurids order ends up on the
                ' row. A client already given to an earlier row is skipped.
                For Each dorveraRow As DataRow In yurids.Tables(0).Rows
                    ePAPKomonsakiName = NameConv(NullReplace.NStr(renkeiRow("ePAPKomonsakiName")))
                    dorveraKomonsakiName = NameConv(NullReplace.NStr(dorveraRow("CLIENT_NAME")))
                    If ePAPKomonsakiName = dorveraKomonsakiName Then
                        Dim dorvera As DataRow() = renkeiList.Select("DorveraKomonsakiID = '" & NullReplace.NStr(dorveraRow("CLIENT_ID")) & "'")
                        If dorvera.Length = 0 Then
                            renkeiRow("UpdateKbn") = "3"
                            renkeiRow("DorveraKomonsakiID") = NullReplace.NStr(dorveraRow("CLIENT_ID"))
                            renkeiRow("DorveraKomonsakiName") = NullReplace.NStr(dorveraRow("CLIENT_NAME"))
                            renkeiRow("KomonsakiRenkeiStatus") = ""
                            renkeiRow("UpdateTime") = ""
                        End If

                    End If
                Next
            Next
        Else
            '(3)連携顧問先情報が存在する顧問先は、連携顧問先情報の更新区分・クライアントID・
            '   連携ステータス・更新日時を連携リストに設定します。
            '   更新日時がゆりかご倶楽部の同期日時と異なる場合、エラーフラグに'2'を設定します。
            '   ゆりかご倶楽部に該当クライアントIDが存在しない場合、連携なしに戻します。
            For Each rlsRow As DataRow In renkeiList.Rows

                ' Uses the first link record whose KomonsakiID equals this row's ePAPKomonsakiID.
                ' Rows without a record keep their base values.
                renkeiStatusRows = renkeiDs.Tables(0).Select("KomonsakiID ='" & NullReplace.NStr(rlsRow("ePAPKomonsakiID")) & "'")
                If renkeiStatusRows.Length > 0 Then
                    ' Stored codes are shifted into list codes: "" to "0", "0" to "1", "1" to "2",
                    ' "2" to "3", "3" to "4" and "9" to "5". Any other stored value leaves "0".
                    Dim updateKbn As String = NullReplace.NStr(renkeiStatusRows(0)("UpdateKbn"))
                    If updateKbn = "" Then
                        rlsRow("UpdateKbn") = "0"
                    ElseIf updateKbn = "0" Then
                        rlsRow("UpdateKbn") = "1"
                    ElseIf updateKbn = "1" Then
                        rlsRow("UpdateKbn") = "2"
                    ElseIf updateKbn = "2" Then
                        rlsRow("UpdateKbn") = "3"
                    ElseIf updateKbn = "3" Then
                        rlsRow("UpdateKbn") = "4"
                    ElseIf updateKbn = "9" Then
                        rlsRow("UpdateKbn") = "5"
                    End If
                    'ゆりかご倶楽部クライアントIDへの逆引き
                    rlsRow("DorveraKomonsakiID") = Trim(NullReplace.NStr(renkeiStatusRows(0)("DorveraClientNo")))
                    rlsRow("KomonsakiRenkeiStatus") = NullReplace.NStr(renkeiStatusRows(0)("KomonsakiRenkeiStatus"))
                    rlsRow("UpdateTime") = NullReplace.NStr(renkeiStatusRows(0)("UpdateTime"))
                    Dim ruls As DataRow() = yurids.Tables(0).Select("CLIENT_ID ='" & NullReplace.NStr(rlsRow("DorveraKomonsakiID")) & "'")
                    If ruls.Length > 0 Then
                        rlsRow("DorveraKomonsakiName") = NullReplace.NStr(ruls(0)("CLIENT_NAME"))
                        ' When the stored UpdateTime differs from the client's DATE_SYNCHRONOUS,
                        ' the row gets ErrFlg "2". A row at "2" also moves to "3", so the next
                        ' save sends it again as an overwrite.
                        If NullReplace.NStr(rlsRow("UpdateTime")) <> NullReplace.NStr(ruls(0)("DATE_SYNCHRONOUS")) Then
                            If NullReplace.NStr(rlsRow("UpdateKbn")) = "2" Then rlsRow("UpdateKbn") = "3"
                            rlsRow("ErrFlg") = "2"
                        End If
                    Else
                        ' If the linked ID is no longer in yurids, the row reverts to "0" with no
                        ' ID and no status. Its UpdateTime stays as loaded.
                        If NullReplace.NStr(rlsRow("DorveraKomonsakiID")) <> "" Then
                            rlsRow("UpdateKbn") = "0"
                            rlsRow("DorveraKomonsakiID") = ""
                            rlsRow("KomonsakiRenkeiStatus") = ""
                        End If
                    End If
                End If
            Next

            '(4)連携顧問先情報に存在し、顧問先情報に存在しない顧問先は、
            '   削除済顧問先として連携リストに作成します。
            '     連携顧問先名　【削除済顧問先】
            '     エラーフラグ 1
            For Each statusRow As DataRow In renkeiDs.Tables(0).Rows
                ' A link record whose KomonsakiID is missing from the whole KomonData table
                ' becomes a "5" row with ErrFlg "1". Its HojinKojinKbn and Kensakukey are empty,
                ' so BindData shows it only under the all-type option with kana filter 0 or 11.
                renkeiStatusRows = komonsakiList.KomonData.Tables(0).Select("Code = '" & NullReplace.NStr(statusRow("KomonsakiID")) & "'")
                If renkeiStatusRows.Length = 0 Then
                    Dim drNew As DataRow = renkeiList.NewRow
                    drNew("UpdateKbn") = "5"
                    drNew("DorveraKomonsakiID") = ""
                    drNew("DorveraKomonsakiName") = ""
                    drNew("ePAPKomonsakiID") = NullReplace.NStr(statusRow("KomonsakiID"))
                    drNew("ePAPKomonsakiName") = "【削除済顧問先】"
                    drNew("HojinKojinKbn") = ""
                    drNew("Kensakukey") = ""
                    drNew("KomonsakiRenkeiStatus") = NullReplace.NStr(statusRow("KomonsakiRenkeiStatus"))
                    drNew("UpdateTime") = NullReplace.NStr(statusRow("UpdateTime"))
                    drNew("ErrFlg") = "1"
                    drNew("HasPermission") = "1"
                    renkeiList.Rows.Add(drNew)
                End If
            Next
        End If

        ' Snapshot of the loaded values. SetteiClear restores from it, and the Closing check
        ' compares with it.
        For Each rlsRow As DataRow In renkeiList.Rows
            rlsRow("saveUpdateKbn") = rlsRow("UpdateKbn")
            rlsRow("saveDorveraKomonsakiID") = rlsRow("DorveraKomonsakiID")
        Next

        ' Marks every row as unchanged in ADO.NET terms. The code/snapshot comparison, not
        ' RowState, is what detects pending edits.
        renkeiList.AcceptChanges()
    End Sub

#End Region

#Region "   顧問先データGrid表示情報を更新。 "


    ''' <summary>
    ''' Builds a RowFilter from the type options, kensakuType, permission and MisetteiKomonsakiDisp.
    ''' It applies the filter to renkeiList.DefaultView, binds the sheet and marks error rows.
    ''' Returns True if any shown row has ErrFlg "1" or "2"; returns False without binding before
    ''' Load completes.
    ''' </summary>
    Private Function BindData() As Boolean
        Dim returnFlag As Boolean = False

        If m_LoadFlg = False Then Exit Function
        ' Redraw stays off until the filter, binding and colouring are done.
        shtKomonsakiRenkeiSheet.Redraw = False

        Dim senerioStr As New StringBuilder

        If optHojin.Checked Then
            senerioStr.Append("HojinKojinKbn = '0' ")
        ElseIf optKojin.Checked Then
            senerioStr.Append("HojinKojinKbn = '1'")
        End If

        If kensakuType <> 0 Then
            ' kanaParts(i) and kogoumapping(i) form parallel 71-entry tables; kogoumapping gives
            ' the group number, 1 to 10, for each kana prefix.
            Dim kanaParts As String() = {"あ", "い", "う", "え", "お", "か", "き", "く", "け", "こ", "が", "ぎ", "ぐ", "げ", "ご", "さ", "し", "す", "せ", "そ", "ざ", "じ", "ず", "ぜ", "ぞ", "た", "ち", "つ", "て", "と", "だ", "ぢ", "づ", "で", "ど", "な", "に", "ぬ", "ね", "の", "は", "ひ", "ふ", "へ", "ほ", "ば", "び", "ぶ", "べ", "ぼ", "ぱ", "ぴ", "ぷ", "ぺ", "ぽ", "ま", "み", "む", "め", "も", "や", "ゆ", "よ", "ら", "り", "る", "れ", "ろ", "わ", "を", "ん"}
            Dim kogoumapping As Integer() = {1, _
                                             1, _
                                             1, _
                                             1, _
                                             1, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             2, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             3, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             4, _
                                             5, _
                                             5, _
                                             5, _
                                             5, _
                                             5, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             6, _
                                             7, _
                                             7, _
                                             7, _
                                             7, _
                                             7, _
                                             8, _
                                             8, _
                                             8, _
                                             9, _
                                             9, _
                                             9, _
                                             9, _
                                             9, _
                                             10, _
                                             10, _
                                             10}


            Dim likeJoken As String = "Kensakukey Like "
            Dim notLikeJoken As String = "Kensakukey Not Like "
            ' Joins the kana clause to the type clause with " and " when a type filter exists.
            If senerioStr.ToString <> "" Then
                senerioStr.Append(" and ")
            End If
            senerioStr.Append(" (")

            ' For example, kensakuType 2 selects indexes 5 to 14, giving "Kensakukey Like 'か%' or
            ' ... or Kensakukey Like 'ご%'". Voiced kana are grouped with their base row.
            If kensakuType <= 10 Then
                Dim maxcount As Integer
                Dim i As Integer
                Dim list As String = ""

                maxcount = kanaParts.Length - 1
                For i = 0 To maxcount
                    If kensakuType = kogoumapping(i) Then
                        If list.Length <> 0 Then
                            list = list & " or "
                        End If
                        list = list & likeJoken & "'" & kanaParts(i) & "%'"
                    End If
                Next
                senerioStr.Append(list)
            Else

                ' kensakuType 11 builds "( Kensakukey Not Like 'あ%' and ... Not Like 'ん%' ) or
                ' KensakuKey is Null or KensakuKey = ''", wrapped in the outer parentheses.
                senerioStr.Append(" ( ")
                For i As Integer = 0 To kanaParts.Length - 1
                    If i > 0 Then
                        senerioStr.Append(" and ")
                    End If

                    senerioStr.Append(notLikeJoken & "'" & kanaParts(i) & "%'")
                Next
                senerioStr.Append(" ) or KensakuKey is Null or KensakuKey = ''")
            End If

            senerioStr.Append(" )")
        End If

        If senerioStr.ToString <> "" Then
            senerioStr.Append(" and ")
        End If
        ' The permission clause is always added, so rows without permission never reach the sheet.
        senerioStr.Append(" (HasPermission = '1') ")

        If m_MisetteiKomonsakiDisp = True Then
            If senerioStr.ToString <> "" Then
                senerioStr.Append(" and ")
            End If
            ' Adds a clause that keeps only the row of the current komonsaki.
            senerioStr.Append("(ePAPKomonsakiID = " & UserContext.Komonsaki.KomonsakiID & ")")
        End If

        Dim dv As DataView = renkeiList.DefaultView
        ' For example, optHojin with kensakuType 1 yields "HojinKojinKbn = '0'  and  (Kensakukey
        ' Like 'あ%' or ... Kensakukey Like 'お%' ) and  (HasPermission = '1')".
        dv.RowFilter = senerioStr.ToString

        shtKomonsakiRenkeiSheet.DataSource = dv
        For i As Integer = 0 To shtKomonsakiRenkeiSheet.MaxMRows - 1
            ' Each row's background is reset before the error rows are marked.
            shtKomonsakiRenkeiSheet.GetMRow(i).BackColor = Color.Transparent

            If shtKomonsakiRenkeiSheet(i, "ErrFlg").Text = "1" _
           Or shtKomonsakiRenkeiSheet(i, "ErrFlg").Text = "2" Then
                shtKomonsakiRenkeiSheet(i, "DorveraKomonsakiID").BackColor = Color.LightPink
                shtKomonsakiRenkeiSheet(i, "DorveraKomonsakiName").BackColor = Color.LightPink
                shtKomonsakiRenkeiSheet(i, "ePAPKomonsakiID").BackColor = Color.LightPink
                shtKomonsakiRenkeiSheet(i, "ePAPKomonsakiName").BackColor = Color.LightPink
                ' The return value reflects only rows visible under the current filter, so a
                ' hidden error row does not trigger the warning.
                returnFlag = True
            End If
        Next
        ' Resets the sheet's cell state after rebinding, before redraw is turned back on.
        shtKomonsakiRenkeiSheet.Controller.InitCell()

        shtKomonsakiRenkeiSheet.Redraw = True
        Return returnFlag
    End Function


#End Region

#Region "    ゆりかご倶楽部顧問先一覧の表示。"


    ''' <summary>
    ''' Shows yurids in CLIENT_ID order and highlights each client whose ID appears on any
    ''' renkeiList row, including rows hidden by the filter or lacking permission.
    ''' </summary>
    Private Sub DorveraBindData()

        shtDorveraSheet.Redraw = False
        Dim dv As DataView = yurids.Tables(0).DefaultView
        ' Sorting the DefaultView does not affect the DataTable.Select calls made elsewhere on
        ' yurids.
        dv.Sort = "CLIENT_ID"
        shtDorveraSheet.DataSource = dv
        For i As Integer = 0 To shtDorveraSheet.MaxMRows - 1
            Dim clientId As String = shtDorveraSheet(i, "CLIENT_ID").Text

            Dim data As DataRow() = renkeiList.Select("DorveraKomonsakiID = '" & clientId & "'")
            If data.Length > 0 Then
                shtDorveraSheet(i, "CLIENT_ID").BackColor = Color.LightCyan
                shtDorveraSheet(i, "CLIENT_NAME").BackColor = Color.LightCyan
            Else
                shtDorveraSheet.GetMRow(i).BackColor = Color.Transparent
            End If
        Next
        shtDorveraSheet.Controller.InitCell()

        shtDorveraSheet.Redraw = True
    End Sub

#End Region

#Region "    上書き "


    ''' <summary>
    ''' Copies the selected Dorvera client into the active link row and marks it "上書き". It then
    ''' moves to the next row below whose label is empty.
    ''' </summary>
    Private Sub overwrite()
        ' Commits any open edit before renkeiList is queried.
        shtKomonsakiRenkeiSheet.UpdateData()

        Dim ksRow As Integer = shtDorveraSheet.ActivePosition.MRow
        Dim rlsRow As Integer = shtKomonsakiRenkeiSheet.ActivePosition.MRow
        ' Both sheets need an active row; -1 means none.
        If rlsRow = -1 Then Exit Sub
        If ksRow = -1 Then Exit Sub

        ' Refuses a client already held by a row at "2" or "3". Rows at other codes are not
        ' checked here; the F10 check covers every row.
        Dim ruls As DataRow() = renkeiList.Select("(UpdateKbn = '2' or UpdateKbn = '3') and DorveraKomonsakiID = '" & shtDorveraSheet(ksRow, "CLIENT_ID").Text & "'")
        If ruls.Length > 0 Then
            UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_DorveraClientDabri", "", "", "", "", "", "")
            Exit Sub
        End If

        shtKomonsakiRenkeiSheet(rlsRow, "DorveraKomonsakiID").Text = shtDorveraSheet(ksRow, "CLIENT_ID").Text
        shtKomonsakiRenkeiSheet(rlsRow, "DorveraKomonsakiName").Text = shtDorveraSheet(ksRow, "CLIENT_NAME").Text
        shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = "上書き"
        ' If no row below has an empty label, the position stays where it is.
        For i As Integer = rlsRow + 1 To shtKomonsakiRenkeiSheet.MaxMRows - 1
            If shtKomonsakiRenkeiSheet(i, "UpdateKbn").Text = "" Then
                shtKomonsakiRenkeiSheet.ActivePosition = New MPosition(i, 1, 0)
                Exit Sub
            End If
        Next
    End Sub

#End Region

#Region "    自動連携"


    ''' <summary>
    ''' Automatic matching. Each shown row with an empty label gets every Dorvera client whose
    ''' NameConv result equals its own and which no row at "2" or "3" already holds.
    ''' </summary>
    Private Sub AutoSettei()
        ' Commits pending edits, so renkeiList and the sheet agree before matching.
        shtKomonsakiRenkeiSheet.UpdateData()

        Dim errchk As Boolean = False
        shtKomonsakiRenkeiSheet.Redraw = False
        shtKomonsakiRenkeiSheet.KeyAction(MKeyAction.Down)

        Dim ePAPKomonsakiName As String
        Dim dorveraKomonsakiName As String
        ' Only rows in the current filtered view are considered.
        For i As Integer = 0 To shtKomonsakiRenkeiSheet.MaxMRows - 1
            If shtKomonsakiRenkeiSheet(i, "UpdateKbn").Text = "" Then
                ePAPKomonsakiName = NameConv(shtKomonsakiRenkeiSheet(i, "ePAPKomonsakiName").Text)
                For Each dorveraRow As DataRow In yurids.Tables(0).Rows
                    dorveraKomonsakiName = NameConv(NullReplace.NStr(dorveraRow("CLIENT_NAME")))
                    If ePAPKomonsakiName = dorveraKomonsakiName Then
                        Dim ruls As DataRow() = renkeiList.Select("(UpdateKbn = '2' or UpdateKbn = '3') and DorveraKomonsakiID = '" & NullReplace.NStr(dorveraRow("CLIENT_ID")) & "'")
                        If ruls.Length = 0 Then
                            shtKomonsakiRenkeiSheet(i, "DorveraKomonsakiID").Text = NullReplace.NStr(dorveraRow("CLIENT_ID"))
                            shtKomonsakiRenkeiSheet(i, "DorveraKomonsakiName").Text = NullReplace.NStr(dorveraRow("CLIENT_NAME"))
                            shtKomonsakiRenkeiSheet(i, "UpdateKbn").Text = "上書き"
                            ' Also writes the pairing straight into renkeiList as "3". The next
                            ' Select in this loop then sees the client as taken, so one client is
                            ' not given to a second row.
                            ruls = renkeiList.Select("ePAPKomonsakiID = '" & shtKomonsakiRenkeiSheet(i, "ePAPKomonsakiID").Text & "'")
                            ruls(0)("DorveraKomonsakiID") = NullReplace.NStr(dorveraRow("CLIENT_ID"))
                            ruls(0)("DorveraKomonsakiName") = NullReplace.NStr(dorveraRow("CLIENT_NAME"))
                            ruls(0)("UpdateKbn") = "3"
                            errchk = True
                        End If

                    End If
                Next
            End If
        Next

        shtKomonsakiRenkeiSheet.Redraw = True

        ' errchk becomes True after any pairing; the message appears only when no row was paired.
        If errchk = False Then
            'Cmm_Err_KomonsakiRenkeiSettei_NoMatchClient  一致するゆりかご倶楽部システム上の顧問先情報がありません。
            UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_NoMatchClient", "", "", "", "", "", "")
            Exit Sub
        End If


    End Sub

#End Region

#Region "    クリア "

    ''' <summary>
    ''' Reverts the active row to the values captured by CreateRenkeiList. The label comes from
    ''' saveUpdateKbn and the ID from saveDorveraKomonsakiID; the name is looked up again in the
    ''' current yurids.
    ''' </summary>
    Private Sub SetteiClear()
        Dim rlsRow As Integer = shtKomonsakiRenkeiSheet.ActivePosition.MRow
        If rlsRow = -1 Then Exit Sub
        ' Maps a saved code to its label; for example, "3" becomes "上書き" and "0" becomes an empty
        ' label.
        Select Case shtKomonsakiRenkeiSheet(rlsRow, "saveUpdateKbn").Text
            Case "0"
                shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = ""
            Case "1"
                shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = "連携なし"
            Case "2"
                shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = "連携中"
            Case "3"
                shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = "上書き"
            Case "4"
                shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = "追加"
            Case "5"
                shtKomonsakiRenkeiSheet(rlsRow, "UpdateKbn").Text = "解除"
        End Select
        shtKomonsakiRenkeiSheet(rlsRow, "DorveraKomonsakiID").Text = shtKomonsakiRenkeiSheet(rlsRow, "saveDorveraKomonsakiID").Text

        ' The name is looked up rather than restored from a snapshot, because only the ID was
        ' saved.
        Dim ruls As DataRow() = yurids.Tables(0).Select("CLIENT_ID = '" & shtKomonsakiRenkeiSheet(rlsRow, "DorveraKomonsakiID").Text & "'")
        If ruls.Length > 0 Then
            shtKomonsakiRenkeiSheet(rlsRow, "DorveraKomonsakiName").Text = NullReplace.NStr(ruls(0)("CLIENT_NAME"))
        Else
            shtKomonsakiRenkeiSheet(rlsRow, "DorveraKomonsakiName").Text = ""
        End If

    End Sub

#End Region

#Region "    エラー顧問先へ移動 "

    ''' <summary>
    ''' Clears the type and kana filters, then selects column 0 of the first shown row with this ID.
    ''' Setting Checked raises CheckedChanged, and so calls BindData, only if that button was not
    ''' already checked. The permission and MisetteiKomonsakiDisp filters still apply; if no row
    ''' matches, the position is unchanged.
    ''' </summary>
    Private Sub errKomonsakiJump(ByVal ePAPKomonsakiID As String)
        kensakuType = 0
        optAll.Checked = True
        optAkasatana00.Checked = True

        For i As Integer = 0 To shtKomonsakiRenkeiSheet.MaxMRows - 1
            If shtKomonsakiRenkeiSheet(i, "ePAPKomonsakiID").Text = ePAPKomonsakiID Then
                shtKomonsakiRenkeiSheet.ActivePosition = New MPosition(i, 0, 0)
                Exit Sub
            End If
        Next


    End Sub
#End Region

#Region "    連携情報　更新 "

    Private Sub UpdateRenkeiInfo()
        'UpdateKbn=1,3,4,5の顧問先を連携顧問先情報に更新し、
        '上書き・追加・解除の顧問先をゆりかご倶楽部に更新します。
        Dim KoNinRenkei() As KomonsakiRenkeiData = Nothing
        Dim updataClientList() As DorveraUpdateData = Nothing

        Dim renkei As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkDorveraLogicGW
        Dim dorvera As New DorveraUtil

        ' Selected rows are processed in order 5, 4, 3 and then 1, and both arrays keep that
        ' order.
        Dim renkeilistrows As DataRow() = renkeiList.Select("UpdateKbn = '1' or UpdateKbn = '3' or UpdateKbn = '4' or UpdateKbn = '5'", "UpdateKbn DESC")
        For Each rlsrow As DataRow In renkeilistrows
            Dim komonsakiRenkeiStatus As New KomonsakiRenkeiData
            komonsakiRenkeiStatus.KomonsakiID = NullReplace.NStr(rlsrow("ePAPKomonsakiID"))
            komonsakiRenkeiStatus.DorveraClientNo = NullReplace.NStr(rlsrow("DorveraKomonsakiID"))
            komonsakiRenkeiStatus.IsUpdateTime = True

            ' Translates list codes into service values: "1" becomes RenkeNasi/RenkeiOka, "3"
            ' Renrakutyu/KakiKae, "4" Renrakutyu/Tuika and "5" RenkeNasi/ErrorErase.
            Select Case NullReplace.NStr(rlsrow("UpdateKbn"))
                Case "1"
                    komonsakiRenkeiStatus.KomonsakiRenkeiStatus = FwkConst.KomonsakiRenkeiStatus.RenkeNasi
                    komonsakiRenkeiStatus.UpdateKbn = FwkConst.KomonsakiRenkeiUpdateKbn.RenkeiOka
                Case "3"
                    komonsakiRenkeiStatus.KomonsakiRenkeiStatus = FwkConst.KomonsakiRenkeiStatus.Renrakutyu
                    komonsakiRenkeiStatus.UpdateKbn = FwkConst.KomonsakiRenkeiUpdateKbn.KakiKae
                Case "4"
                    komonsakiRenkeiStatus.KomonsakiRenkeiStatus = FwkConst.KomonsakiRenkeiStatus.Renrakutyu
                    komonsakiRenkeiStatus.UpdateKbn = FwkConst.KomonsakiRenkeiUpdateKbn.Tuika
                Case "5"
                    komonsakiRenkeiStatus.KomonsakiRenkeiStatus = FwkConst.KomonsakiRenkeiStatus.RenkeNasi
                    komonsakiRenkeiStatus.UpdateKbn = FwkConst.KomonsakiRenkeiUpdateKbn.ErrorErase
            End Select


            ' The array grows by one slot per row through ReDim Preserve. F10 calls this method
            ' only after finding at least one such row, so the array is not Nothing when the loop
            ' below runs.
            If KoNinRenkei Is Nothing Then
                ReDim KoNinRenkei(0)
            Else
                ReDim Preserve KoNinRenkei(KoNinRenkei.Length)
            End If
            KoNinRenkei(KoNinRenkei.Length - 1) = komonsakiRenkeiStatus

            ' 上書き・追加・解除の顧問先はゆりかご倶楽部の更新対象とします。
            If NullReplace.NStr(rlsrow("UpdateKbn")) <> "1" Then
                Dim login As New DorveraUpdateData
                login.KomonsakiID = NullReplace.NStr(rlsrow("ePAPKomonsakiID"))
                Select Case NullReplace.NStr(rlsrow("UpdateKbn"))
                    Case "3"
                        login.UpdateKbn = "U"  '// 上書き
                    Case "4"
                        login.UpdateKbn = "A"  '// 追加
                    Case "5"
                        login.UpdateKbn = "D"  '// 解除
                End Select

                If updataClientList Is Nothing Then
                    ReDim updataClientList(0)
                Else
                    ReDim Preserve updataClientList(updataClientList.Length)
                End If
                updataClientList(updataClientList.Length - 1) = login
            End If
        Next

        Try
            '連携顧問先
            For Each cliendID As KomonsakiRenkeiData In KoNinRenkei
                ' Clears the journal of each komonsaki before its link record is written.
                renkei.ClearJournal(UserContext, cliendID.KomonsakiID)
            Next

            ' All link records are sent in one call.
            renkei.SetKomonsakiRenkeiKbn(UserContext, UserContext.JimushoID, KoNinRenkei)


            ' Skipped when only "1" rows were selected.
            If updataClientList Is Nothing = False Then
                'ゆりかご倶楽部のクライアント更新
                Dim updateOK() As KomonsakiRenkeiData = dorvera.DorveraKomonsakiUpdate(UserContext, updataClientList)
            End If

            ' Reloads the client list, so the rebuild compares UpdateTime with fresh
            ' DATE_SYNCHRONOUS values.
            yurids = dorvera.GetDorveraKomonsakiList(UserContext)

            ' Removes the link records of komonsaki that no longer exist, found through the ErrFlg
            ' "1" rows of the list built before the save.
            Dim renkeiRow As DataRow() = renkeiList.Select("ErrFlg = '1'")
            For Each renkeiErrRow As DataRow In renkeiRow
                renkei.DeleteKomonsakiRenkeiKbn(UserContext, UserContext.JimushoID, NullReplace.NStr(renkeiErrRow("ePAPKomonsakiID")))
            Next

            ' Replaces renkeiList with a fresh table and a fresh snapshot, so the Closing check is
            ' measured against the state just saved.
            CreateRenkeiList()
            '画面の再更新
            If BindData() Then
                CloseProgress()
                '   Cmm_Err_KomonsakiRenkeiSettei_AsynchronousClient  顧問先連携が非同期状態です。
                UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_AsynchronousClient", "", "", "", "", "", "")
            Else
                CloseProgress()
                'Cmm_Err_KomonsakiRenkeiSettei_AsyncSucceed
                UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_AsyncSucceed", "", "", "", "", "", "")
            End If
            DorveraBindData()
        Catch ex As Exception
            CloseProgress()
            Logger.Instance.WriteLine(LogLevel.Exception, ex.ToString)
            'Cmm_Err_KomonsakiRenkeiSettei_DorveraUpdateError
            UIUtil.ShowMessage(UserContext, "Cmm_Err_KomonsakiRenkeiSettei_DorveraUpdateError", "", "", "", "", "", "")

        End Try

    End Sub

#End Region

#Region "顧問先連携進捗ダイアログ表示"
    ''' <summary>
    ''' Each call creates a new dialog owned by this form and stores it in myProgress, where
    ''' CloseProgress finds it.
    ''' </summary>
    Public Sub ShowProgress()
        myProgress = New JalnorexProgressDialog()
        myProgress.Title = "顧問先連携設定画面"
        myProgress.Message = "ゆりかご倶楽部と通信中です。" + vbCrLf + _
                            "しばらくお待ちください。"
        myProgress.TextVisible = True
        myProgress.UseWaitMessage = True
        myProgress.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Continuous
        myProgress.Show(Me)
    End Sub


    ''' <summary>
    ''' After the first call, myProgress is Nothing, so later calls do nothing.
    ''' </summary>
    Public Sub CloseProgress()
        If myProgress IsNot Nothing Then
            myProgress.Close()
            myProgress = Nothing
        End If
    End Sub
#End Region

#Region "名前の正規化"
    ''' <summary>
    ''' Normalizes a name for matching in CreateRenkeiList and AutoSettei; both sides go through the
    ''' same steps. "㈱ＡＢＣ" and "株式会社 abc" both become "株ＡＢＣ": spaces and brackets are removed,
    ''' letters are made upper case and full width, then the company forms are shortened.
    ''' </summary>
    Private Function NameConv(ByVal namestr As String) As String
        Dim strs As String = ""
        Dim strnew As String = ""
        strs = namestr
        '## 特殊文字の削除
        '" " ⇒ ""
        strnew = Replace(strs, " ", "")
        '"　" ⇒ ""
        strs = strnew
        ' Both half-width and full-width spaces and brackets are removed, so "(株)" and "（株）"
        ' reduce to "株".
        strnew = Replace(strs, "　", "")
        '"(" ⇒ ""
        strs = strnew
        strnew = Replace(strs, "(", "")
        '")" ⇒ ""
        strs = strnew
        strnew = Replace(strs, ")", "")
        '"（" ⇒ ""
        strs = strnew
        strnew = Replace(strs, "（", "")
        '"）" ⇒ ""
        strs = strnew
        strnew = Replace(strs, "）", "")

        '## 文字列置換
        '*      1) 大小文字 統一(Upper Case)
        strs = strnew
        ' Upper case is applied before widening; for example, "abc" becomes "ABC" and then "ＡＢＣ".
        strnew = StrConv(strs, vbUpperCase)
        '*      2) 全半角 統一(Wide)
        strs = strnew
        strnew = StrConv(strs, vbWide)

        '## 略字⇒正字 変換
        '"㈱" ⇒ "株"
        strs = strnew
        ' These replacements run on already widened text. "株式会社" and "有限会社" are replaced whole, so
        ' "ABC有限会社" ends as "ＡＢＣ有".
        strnew = Replace(strs, "㈱", "株")
        '"㈲" ⇒ "有"
        strs = strnew
        strnew = Replace(strs, "㈲", "有")
        '"株式会社" ⇒ "株"
        strs = strnew
        strnew = Replace(strs, "株式会社", "株")
        '"有限会社" ⇒ "有"
        strs = strnew
        strnew = Replace(strs, "有限会社", "有")

        Return strnew
    End Function

#End Region

#End Region
End Class
