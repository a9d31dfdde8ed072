Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Report.Engine
Imports Jalnorex.Ixvorio.Common.Data
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Data.ExclusionResultData
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("13.0.2")> _
Public Class frmCmmUserSettei
    Inherits FormBase

    '2007.02.05 ユーザID/パスワード設定一覧を取得したデータテーブル(キャッシュ画面)
    Private Property UserInfoTable() As DataTable
        Get
            Return m_userTable
        End Get
        Set(ByVal value As DataTable)
            m_userTable = value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for UserInfoTable, holding the first table of the last GetUserSettei result;
    ''' SetListData filters it into the grid and SetLicenseData counts its customer-user rows, so it
    ''' must be assigned before either runs.
    ''' </summary>
    Private m_userTable As DataTable

    '2007.02.05 事務所契約の全顧問先の最大ライセンス数(キャッシュ画面)
    Private Property KomonsakiLicense() As Integer
        Get
            Return m_KomonsakiLicense
        End Get
        Set(ByVal value As Integer)
            m_KomonsakiLicense = value
        End Set
    End Property
    ''' <summary>
    ''' Total customer license count taken from the license data in SetLicenseData and handed to the
    ''' entry wizard in both the add and the correct paths.
    ''' </summary>
    Private m_KomonsakiLicense As Integer

    '2007.02.05 事務所契約の全顧問先の未発行ライセンス数(キャッシュ画面)
    Private Property KomonsakiRemainedLicense() As Integer
        Get
            Return m_KomonsakiRemainedLicense
        End Get
        Set(ByVal value As Integer)
            m_KomonsakiRemainedLicense = value
        End Set
    End Property
    ''' <summary>
    ''' Remaining licenses: the total minus the rows in UserInfoTable whose KomonsakiUserKbn is 1;
    ''' it can go below zero, and the label then turns red.
    ''' </summary>
    Private m_KomonsakiRemainedLicense As Integer

    '2007.02.05 事務所契約の全顧問先の契約終了日(キャッシュ画面)
    Private Property KomonsakiKeiyakuKikan() As DateTime
        Get
            Return m_KomonsakiKeiyakuKikan
        End Get
        Set(ByVal value As DateTime)
            m_KomonsakiKeiyakuKikan = value
        End Set
    End Property
    ''' <summary>
    ''' Contract end date copied from the license data's KomonsakiToKigen; also shown formatted as
    ''' year, month and day.
    ''' </summary>
    Private m_KomonsakiKeiyakuKikan As DateTime

    '2009.07.14 パラメータ受取用排他制御データクラス
    Private exclusionDataParam As ExclusionParameters

    'フォーム起動初期にか、クラウドであることを明確に認識している
    '以降(2013/09最初)内部処理で使用する事となったが、IsCloudは一貫して使用すべし
    '独自にクラドであるかを支持しないで欲しい
    Private Property IsCloud As Boolean

    ' Add 2013/06/xx FWK_000_UIゲートウェイ_クラウド対応_BO_ (Start)
    ''' <summary>
    ''' ユーザIDパスワード一覧にデータ表示処理
    ''' </summary>
    ''' <remarks> 
    ''' <para>作成情報：2013/06/xx
    ''' <br>update:</br></para></remarks>
    Private sgw As ServiceGateway.CmmUserSetteiBusinessLogicGW
    ' Add 2013/06/xx FWK_000_UIゲートウェイ_クラウド対応_BO_ (End)
    Private Sub UserSetteiIChiranDisp()
        ' A new gateway is created on every reload and kept in the sgw field, replacing the
        ' previous one.
        sgw = New ServiceGateway.CmmUserSetteiBusinessLogicGW
        Try
            Dim result As UserSetteiResultData = sgw.GetUserSettei(UserContext)
            ' With no result, the method returns quietly, and the grid, the cached table and the
            ' license labels keep their previous contents.
            If result Is Nothing Then
                Return
            End If

            '2007.02.05 データ取得処理を追加
            '要素数増 ライセンス数を取得する
            UserInfoTable = result.UserSetteiDs.Tables(0)
            ' Order matters: the table is cached first because SetListData and SetLicenseData both
            ' read UserInfoTable, and the license count must come from the same freshly loaded
            ' table.
            SetListData()

            SetLicenseData()

        Catch ex As Exception
            ' Any failure while fetching or filling is shown as an error message; the form stays
            ' open with whatever the grid held before.
            Framework.UI.UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try
    End Sub

    'ユーザID/パスワード設定一覧侮←→細
    Private Sub TeiseiUser()
        ' Set on each visited row; after the loops it holds the user ID of the last row visited,
        ' which is the bottom row of the last selected block.
        Dim selectedUserID As String
        Dim taimei As String
        Dim selectedLoginID As String
        Dim tsushin1 As String
        ' The wizard opens in update mode and receives the cached license figures, so
        ' SetLicenseData must have run before this is called.
        Dim TeiseiWizard As New frmCmmUserEntryWizard

        TeiseiWizard.IsUpdate = True
        TeiseiWizard.KomonsakiLicense = KomonsakiLicense
        TeiseiWizard.KomonsakiRemainedLicense = KomonsakiRemainedLicense
        TeiseiWizard.KomonsakiKeiyakuKikan = KomonsakiKeiyakuKikan

        '複数選択ブロック
        Dim arrBlocks() As Range = Me.UserList.GetBlocks(BlocksType.Rows)
        '複数選択行配列
        Dim arrRows() As String
        '選択ユーザID配列
        Dim arrUserIDs() As String
        '選択行インデックス
        Dim intIndex As Integer
        Dim i As Integer
        '0スタート
        intIndex = 0
        '選択されている全ブロックを設定
        For Each rng As Range In arrBlocks
            'コロン区切りされた複数選択行を配列設定
            arrRows = Split(rng.Expression, ":")

            ' Each block's Expression has the form "start:end", and the code treats the parts as
            ' 1-based row numbers; for example "3:5" visits grid rows 2, 3 and 4.
            For i = CInt(arrRows(0)) - 1 To CInt(arrRows(1)) - 1
                '初期設定 リストから取得
                selectedUserID = Me.UserList(0, i).Text
                selectedLoginID = Me.UserList(1, i).Text
                tsushin1 = Me.UserList(2, i).Text
                taimei = Me.UserList(3, i).Text
                '一覧配列へ選択行データを追加
                ReDim Preserve arrUserIDs(intIndex)
                ' The array grows by one slot per visited row through ReDim Preserve, so it
                ' collects the column 0 user ID of every selected row across all blocks.
                arrUserIDs(intIndex) = Me.UserList(0, i).Text
                '配列インデックスカウントアップ
                intIndex = intIndex + 1
            Next
        Next
        '初期設定 リストから取得
        TeiseiWizard.UserID = selectedUserID

        ' Only selectedUserID is passed to the wizard; when it closes with OK, the list and the
        ' license figures are reloaded from the service.
        If FormController.Instance.ShowDialog(TeiseiWizard, Me, Nothing) = DialogResult.OK Then
            UserSetteiIChiranDisp()
        End If
    End Sub

    ''' <summary>
    ''' フォームロード時の処理
    ''' </summary>
    ''' <remarks>
    ''' <para>作成情報：2006.08.01
    ''' <br>update: 2009.01.19</br>
    ''' </para>
    ''' </remarks>
    Private Sub frmCmmUserSettei_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tBoolean As Boolean
        Dim mInfo As Framework.Data.MessageInfoData
        Dim MessageInfoGW As Framework.UI.ServiceGateway.FwkMessageInfoLogicGW

        ' The whole load sequence is in one Try, so a failure at any step shows one message and
        ' skips the remaining setup.
        Try
            'クラウドである場合は説明エリア表示
            IsCloud = Framework.UI.AccessController.Instance.isCloud

            ' IsCloud is read once here; every later handler uses the cached value instead of
            ' asking AccessController again.
            If IsCloud Then
                pnlExplanation.Visible = True
                lblKoteiGuide.Text = "［F6：利用ﾕｰｻﾞ設定］...『ｅ-ＰＡＰ』にログインするユーザを追加します。設定を変更した場合は、『ｅ-ＰＡＰ』をログインしなおしたうえで" & vbNewLine & _
                                     "                       使用権限設定をおこなってください。" & vbNewLine & _
                                     "［F7：訂正］...ユーザに対して利用できる顧問先やシステムの使用権限設定をおこないます。"
            End If

            '排他処理
            exclusionDataParam.JimushoID = UserContext.JimushoID
            ' These parameters are stored in a field so that the Closed handler can release the
            ' exclusion record with the same values, including the GUID.
            exclusionDataParam.UserID = UserContext.User.UserID
            ' A new GUID is made for each form instance, which separates this screen's exclusion
            ' record from others opened by the same user.
            exclusionDataParam.ExclusionGuid = System.Guid.NewGuid().ToString
            exclusionDataParam.NaibuID = 0
            exclusionDataParam.SubSystemID = "Cmm"
            exclusionDataParam.FromNendo = New Date()
            exclusionDataParam.ToNendo = New Date()
            exclusionDataParam.SystemFromNendo = New Date()
            exclusionDataParam.SystemToNendo = New Date()
            exclusionDataParam.DetailesFuncID = "UstM"

            ' Registers the office-level exclusion for function "UstM"; False means the lock is
            ' already held elsewhere.
            tBoolean = CommonExclusionUtil.JimushoExclusionAdd(UserContext, exclusionDataParam, "UstM")

            '排他にかかってる場合
            If tBoolean = False Then
                ' On a lock conflict, the message text is fetched by its key, shown, and the form
                ' closes before any grid setup runs.
                MessageInfoGW = New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
                mInfo = New Framework.Data.MessageInfoData
                mInfo = MessageInfoGW.GetMessageInfo(UserContext, "Exclusion_Err_Jimusho", "", "", "", "", "", "")
                Framework.UI.UIUtil.ShowErrorMessage(mInfo.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Me.Close()
                Return
            End If

            ' Fixed row height for every grid row, set before the data is loaded.
            Me.UserList.Rows.SetAllRowsHeight(22)

            '初期表示
            Me.optSelect0.Checked = True

            ' optSelect0 is checked above while UserInfoTable is still Nothing, so its
            ' CheckedChanged handler skips filling; this call is the first fill, and it shows all
            ' rows.
            UserSetteiIChiranDisp()

            ' These key captions follow the row count left by the first fill; in cloud mode the F8
            ' caption is cleared again further down.
            If Me.UserList.MaxRows = 0 Then
                Me.JalnorexFunctionControl1.F7KeyText = ""
                Me.JalnorexFunctionControl1.F8KeyText = ""
            Else
                Me.JalnorexFunctionControl1.F7KeyText = "訂正"
                Me.JalnorexFunctionControl1.F8KeyText = "削除"
            End If

            ' Jimusho
            If "1".Equals(AccessController.Instance.GetRemoteKbn(UserContext)) Then
                ' With remote category "1", the status label, the F9 export key and the user-type
                ' radio group are shown; otherwise all three are hidden.
                Me.lblStatus.Visible = True
                Me.JalnorexFunctionControl1.F9Enabled = True
                Me.JalnorexFunctionControl1.F9KeyText = "エクセル出　　力"
                '2009.05.07 ADD START
                '契約区分がリモートステーションでない場合、ユーザ種別非表示とする 
                Me.gpbDataSelect.Visible = True
                '2009.05.07 ADD END

            Else
                Me.lblStatus.Visible = False
                Me.JalnorexFunctionControl1.F9Enabled = False
                Me.JalnorexFunctionControl1.F9KeyText = String.Empty
                '2009.05.07 ADD START
                '契約区分がリモートステーションでない場合、ユーザ種別非表示とする 
                Me.gpbDataSelect.Visible = False
                '2009.05.07 ADD END
            End If

            '2013.03 ADD
            If IsCloud Then
                ' Cloud mode retitles the list and changes F6 to open the web user-settings page
                ' instead of the local wizard.
                Me.JalnorexLabel1.Text = "ユーザ一覧"

                '事務所管理者であれば追加ボタンのテキスト設定
                If UserContext.GroupID <> UserContext.LoginGroupID Then
                    ' UserIDのGroupと追加しようとしているログインユーザのGroupが異なる場合
                    Me.JalnorexFunctionControl1.F6KeyText = ""
                    ' F6 is disabled when the context's GroupID differs from LoginGroupID, and
                    ' enabled only when they match.
                    Me.JalnorexFunctionControl1.F6Enabled = False
                Else
                    Me.JalnorexFunctionControl1.F6KeyText = "利用ﾕｰｻﾞ設　　定"
                    Me.JalnorexFunctionControl1.F6Enabled = True
                End If

                '削除ボタンは必要なし
                Me.JalnorexFunctionControl1.F8KeyText = ""
                Me.JalnorexFunctionControl1.F8Enabled = False

                'ログインユーザが事務所管理者であれば、事務所ユーザと顧問先ユーザで表示が分かれるラジオボタンを表示する
                If UserContext.User.GroupKbn = "0" Then
                    ' In cloud mode a user whose GroupKbn is "0" also sees the radio group that
                    ' splits office users from customer users, even when the remote category is
                    ' not "1".
                    Me.gpbDataSelect.Visible = True
                End If
            End If
        Catch ex As Exception
            ' A failure during load is shown, but the form is not closed here.
            Framework.UI.UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try
    End Sub

    Private Sub frmCmmUserSettei_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' クラウドであり、
            If IsCloud Then
                '未設定チェック
                Dim msgSb As New System.Text.StringBuilder
                ' Scans every grid row for the pink back color that SetListData gives to users
                ' without cloud permission, collecting the column 1 value of each such row.
                For i As Integer = 0 To Me.UserList.Rows.Count - 1
                    If Me.UserList.Rows(i).BackColor = Color.Pink Then
                        msgSb.AppendLine(String.Format("　・{0}", NullReplace.NStr(Me.UserList(1, i).Value)))
                    End If
                Next
                If msgSb.Length > 0 Then
                    ' Lists the unset users in a large confirmation; answering No cancels the
                    ' close, and any other answer lets it continue. Outside cloud mode the close
                    ' is never cancelled.
                    If UIUtil.ShowBigMessage(UserContext, "Cmm_Con_NoPermissionUser", "ID_NAME", msgSb.ToString, "", "", "", "") = DialogResult.No Then
                        e.Cancel = True
                        Return
                    End If
                End If
            End If
        Catch ex As Exception
            ' Unlike the other handlers, this message includes the full exception text from
            ' ToString.
            Framework.UI.UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面の終了時処理に失敗しました。" + vbCrLf + ex.ToString, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' セルのダブルクリック処理　(GroupBox2)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' <para>作成情報：2006.08.01
    ''' <br>update: 20091028</br>
    ''' </para>
    ''' </remarks>
    Private Sub UserList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles UserList.CellDoubleClick
        ' 2009.10.28 ADD START
        If Me.MobileCheck("このユーザIDは現在モバイル状態のため、訂正することができません。") = False Then
            ' Double-click follows the same path as F7: if the active row's user is in mobile
            ' state, the correction is refused.
            Return
        End If
        ' 2009.10.28 ADD END

        Try
            TeiseiUser()
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("訂正処理画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try
    End Sub


    ''' <summary>
    ''' F6（新規）処理
    ''' </summary>
    ''' <remarks>
    ''' <para>作成情報：2006.08.22
    ''' <br>update: 2009.03.28 クラウド対応WEBシステム対応</br>
    ''' </para>
    ''' </remarks>
    Private Sub JalnorexFunctionControl1_F6KeyDown() Handles JalnorexFunctionControl1.F6KeyDown
        ' In cloud mode, after confirmation, the user-settings page opens on the web instead of
        ' the local entry wizard.
        If Me.IsCloud Then
            If UIUtil.ShowMessage(UserContext, "Cmm_Con_ShowTsudoiUserSettei", "", "", "", "", "", "") = DialogResult.No Then
                Return
            End If

            '通信処理
            Dim yrcUtil As New DorveraUtil()
            ' Builds the web menu context for the Tsudoi site, with the menu and function IDs
            ' naming the user-settings page.
            Dim webCtxData As WebMenuContextData = yrcUtil.GetWebMenuContext(UserContext, DorveraUtil.siteShuruiEnum.Tsudoi, "TsudoiWebMenu", "TsudoiUsersetting")

            'インターネットへの接続に成功した場合
            If webCtxData.IsInternetConnect Then
                ' The page is opened only when the context reports a working internet connection;
                ' otherwise an error message is shown.
                yrcUtil.ShowWeb(webCtxData, DorveraUtil.siteShuruiEnum.Tsudoi)
            Else
                UIUtil.ShowMessage(UserContext, "Cmm_Err_Internet", "", "", "", "", "", "")
            End If
        Else
            Dim UserEntryWizard As New frmCmmUserEntryWizard()

            Try
                Dim localtype As String = RegUtil.GetSettingString("LocalType", "SystemInfo")
                Dim remoteKbn As String = AccessController.Instance.GetRemoteKbn(UserContext)

                ' Shows a message when the remote category is "1" and the registry value LocalType
                ' under SystemInfo is not "1".
                If "1".Equals(remoteKbn) AndAlso Not "1".Equals(localtype) Then
                    'リモステかつ、本部でない

                    UIUtil.ShowMessage(UserContext, "Cmm_User_ClientNotAdd", "", "", "", "", "", "")
                Else
                    ' Shows a message when the remote category is "1" and the login user is not in
                    ' the administrator group.
                    If "1".Equals(remoteKbn) AndAlso Not Framework.UI.AccessController.Instance.IsAdminGroup(UserContext) Then

                        'リモステかつ、事務所管理者でない

                        UIUtil.ShowMessage(UserContext, "Cmm_User_StandardNotAdd", "", "", "", "", "", "")
                    End If
                End If

                ' Repaints the form after any message box has closed and before the modal wizard
                ' opens.
                Me.Refresh()

                ' New-user mode: IsUpdate is False and UserID is empty, with the same cached
                ' license figures as the correct path.
                UserEntryWizard.IsUpdate = False
                UserEntryWizard.UserID = String.Empty
                UserEntryWizard.KomonsakiLicense = KomonsakiLicense
                UserEntryWizard.KomonsakiRemainedLicense = KomonsakiRemainedLicense
                UserEntryWizard.KomonsakiKeiyakuKikan = KomonsakiKeiyakuKikan

                If FormController.Instance.ShowDialog(UserEntryWizard, Me, Nothing) = DialogResult.OK Then

                    UserSetteiIChiranDisp()

                    ' After a successful add, F7 and F8 are enabled again once the reloaded list
                    ' has rows.
                    If Me.UserList.MaxRows > 0 Then
                        Me.JalnorexFunctionControl1.F7Enabled = True
                        Me.JalnorexFunctionControl1.F8Enabled = True
                    End If

                End If
            Catch ex As Exception
                Framework.UI.UIUtil.ShowErrorMessage("追加処理画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Return
            End Try
        End If
    End Sub

    ''' <summary>
    ''' F7キー処理
    ''' </summary>
    ''' <remarks>
    ''' <para>作成情報：2006.08.01
    ''' <br>update: 2009.10.28 F7キー押下時にモバイルチェックを行う様に修正</br>
    ''' <br>update: 2009.10.28 データが表示されていない時にF7キー実行できるバグ修正</br>
    ''' </para>
    ''' </remarks>
    Private Sub essamfunctioncontrol1_F7keydown() Handles JalnorexFunctionControl1.F7KeyDown
        ' 2009.10.28 ADD START
        If Me.MobileCheck("このユーザIDは現在モバイル状態のため、訂正することができません。") = False Then
            ' The mobile check looks only at the user in the active cell's row, before TeiseiUser
            ' walks the selected blocks.
            Return
        End If
        ' 2009.10.28 ADD END

        Try
            TeiseiUser()
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("訂正処理画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' F8キー処理
    ''' </summary>
    ''' <remarks>
    ''' <para>作成情報：2006.08.01
    ''' <br>update: 20091028</br>
    ''' </para>
    ''' </remarks>
    Private Sub JalnorexFunctionControl1_F8KeyDown() Handles JalnorexFunctionControl1.F8KeyDown
        ' 2009.10.28 ADD START
        If Me.MobileCheck("このユーザIDは現在モバイル状態のため、削除することができません。") = False Then
            ' Deletion is refused when the active row's user is in mobile state.
            Return
        End If
        ' 2009.10.28 ADD END

        Try
            ' Nothing is deleted unless the user confirms with OK; the list is reloaded below
            ' either way.
            If UIUtil.ShowConfirmMessage("削除します。よろしいですか？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, False) = DialogResult.OK Then

                Dim TempData As Framework.Data.UserSetteiResultData

                Dim uiLogic As New ServiceGateway.CmmUserSetteiBusinessLogicGW

                Dim DelParam As ExclusionParameters

                DelParam.JimushoID = UserContext.JimushoID
                DelParam.ExclusionGuid = System.Guid.NewGuid().ToString
                DelParam.NaibuID = 0
                DelParam.SubSystemID = "Cmm"
                DelParam.FromNendo = New Date()
                DelParam.ToNendo = New Date()
                DelParam.SystemFromNendo = New Date()
                DelParam.SystemToNendo = New Date()
                DelParam.DetailesFuncID = "UstF"

                '複数選択ブロック
                Dim arrBlocks() As Range = Me.UserList.GetBlocks(BlocksType.Rows)
                '複数選択行配列
                Dim arrRows() As String

                Dim i As Integer

                ' The logged-in users are fetched once before the loops; each selected row is then
                ' checked against the "LoginUser" table.
                Dim dtls As DataSet = uiLogic.GetLoginUserInfo(UserContext)

                For Each rng As Range In arrBlocks
                    'コロン区切りされた複数選択行を配列設定
                    arrRows = Split(rng.Expression, ":")

                    ' Same "start:end" parsing as in TeiseiUser, where each 1-based row number is
                    ' turned into a grid index.
                    For i = CInt(arrRows(0)) - 1 To CInt(arrRows(1)) - 1
                        ' Single quotes in the user ID are doubled for the DataTable filter, so an
                        ' ID such as a'b becomes UserID='a''b'. A logged-in user gets a message
                        ' and is skipped; every other selected user is deleted one at a time.
                        If dtls.Tables("LoginUser").Select(String.Format("UserID='{0}'", Replace(Me.UserList(0, i).Text, "'", "''"))).Length > 0 Then

                            'ログイン中チェック

                            UIUtil.ShowMessage(UserContext, "Cmm_User_DeleteLoginUser", "UserID", Me.UserList(0, i).Text, "", "", "", "")
                        Else
                            'データ削除
                            TempData = uiLogic.DeleteUserSettei(UserContext, Me.UserList(0, i).Text)
                        End If
                    Next
                Next

                ' The dataset is released once, after all blocks have been processed.
                dtls.Dispose()
                dtls = Nothing

            End If

            ' This check reads the row count before the reload; the reload below calls
            ' SetListData, which sets the F7 and F8 keys again from the new rows.
            If Me.UserList.MaxRows = 0 Then
                Me.JalnorexFunctionControl1.F7KeyText = ""
                Me.JalnorexFunctionControl1.F8KeyText = ""
            End If

            ' Reloads the list and the license figures whether the delete was confirmed or
            ' cancelled.
            UserSetteiIChiranDisp()

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("削除処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try

    End Sub

    '終了
    Private Sub JalnorexFunctionControl1_F12KeyDown1() Handles JalnorexFunctionControl1.F12KeyDown
        ' Closing goes through the FormClosing handler, so in cloud mode the unset-user warning
        ' can still cancel it.
        Me.Close()
    End Sub

    'フォームを全て閉じる
    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        ' Closes every form managed by FormController, not only this one.
        FormController.Instance.AllClose()
    End Sub

    Private Sub UserList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserList.Click
        ' In item-help mode, a click on the grid shows the help for the "UserList" item.
        If HelpController.Instance.IsItemHelp Then
            Me.UserList.Controller.ShowCellHelp("UserList")
        End If
    End Sub


    '2009.07.14 排他テーブル削除
    Private Sub frmCmmUserSettei_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim tBoolean As Boolean

        Try
            ' Releases the exclusion record registered at load, using the same stored parameters
            ' and GUID.
            tBoolean = CommonExclusionUtil.ExclusionDelOptTrue(UserContext, exclusionDataParam)

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("排他処理に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try
    End Sub

    'ユーザーがモバイル状態かどうかのチェックを行う
    Public Function MobileCheck(ByVal Massage As String) As Boolean
        Dim mbgw As Framework.UI.ServiceGateway.FwkMobileControlLogicGW
        Dim Row As Integer

        ' With no active cell, there is no row to check, so an error is shown and False blocks the
        ' caller.
        If Me.UserList.ActiveCell Is Nothing Then

            Framework.UI.UIUtil.ShowErrorMessage("セルが選択されていません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return False
        End If

        ' Only the active cell's row is checked, so other rows in a multi-row selection are not
        ' tested here.
        Row = Me.UserList.ActivePosition.Row
        mbgw = New Framework.UI.ServiceGateway.FwkMobileControlLogicGW
        ' Asks the mobile-control service whether the column 0 user ID in this office is in mobile
        ' state; if so, the caller's message is shown.
        If mbgw.IsMobileUser(UserContext, UserContext.JimushoID, Me.UserList(0, Row).Text) Then
            Framework.UI.UIUtil.ShowErrorMessage(Massage, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return False
        End If

        ' True means the caller may go on with the correction or deletion.
        Return True
    End Function

#Region "#2013/04/23 FWK_R20425_2541対応 add start"

    ''' <summary>
    ''' One handler for all three radio buttons, which filter the grid by user type.
    ''' </summary>
    Private Sub optSelect_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelect0.CheckedChanged, optSelect1.CheckedChanged, optSelect2.CheckedChanged

        Try

            ' A switch fires CheckedChanged for both the old and the new button; ignoring the
            ' unchecked one makes the grid rebuild only once.
            If DirectCast(sender, Framework.UI.JalnorexRadioButton).Checked = False Then Return

            ' Skipped until UserInfoTable has been loaded, since Load checks optSelect0 before any
            ' data exists.
            If Me.UserInfoTable Is Nothing = False Then
                SetListData()
            End If
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("ユーザID/パスワード設定画面の表示に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' The filter is "KomonsakiUserKbn &lt;&gt; 1" for optSelect1, "KomonsakiUserKbn = 1" for
    ''' optSelect2, and empty otherwise.
    ''' </summary>
    Private Sub SetListData()
        Dim sort As String = String.Empty
        If Me.optSelect1.Checked = True Then
            '    事務所ユーザ
            sort = "KomonsakiUserKbn <> 1"
        ElseIf Me.optSelect2.Checked = True Then
            '    顧問先ユーザ
            sort = "KomonsakiUserKbn = 1"
        End If


        ' An empty filter string makes Select return every row of the cached table.
        Dim dr() As DataRow = UserInfoTable.Select(sort)

        Try
            ' Redrawing is held until EndUpdate in Finally, which also runs on the early Return
            ' for an empty list.
            Me.UserList.BeginUpdate()

            'ユーザID
            Dim userid As String = String.Empty
            Dim Row As Integer
            Dim Col As Integer
            Dim Color As Color
            ' Remembers the user ID at the active row so the selection can be restored after the
            ' rebuild; row 0 is not remembered, because the fallback is row 0 anyway.
            If Me.UserList.ActivePosition.Row > 0 Then
                userid = Me.UserList(0, Me.UserList.ActivePosition.Row).Text
            End If

            ' Dropping to zero rows and then setting the new count clears the old cell contents
            ' before refilling.
            Me.UserList.MaxRows = 0
            Me.UserList.MaxRows = dr.Length
            Me.UserList.Controller.InitCell()

            ' With no matching rows, F7, F8 and F9 are cleared and disabled, and the method
            ' returns early.
            If Me.UserList.MaxRows = 0 Then
                Me.JalnorexFunctionControl1.F7KeyText = String.Empty
                Me.JalnorexFunctionControl1.F7Enabled = False
                Me.JalnorexFunctionControl1.F8KeyText = String.Empty
                Me.JalnorexFunctionControl1.F8Enabled = False
                Me.JalnorexFunctionControl1.F9KeyText = String.Empty
                Me.JalnorexFunctionControl1.F9Enabled = False
                Return
            Else
                Me.JalnorexFunctionControl1.F7KeyText = "訂正"
                Me.JalnorexFunctionControl1.F7Enabled = True
            End If

            ' Delete is offered only outside cloud mode.
            If Me.IsCloud = False Then
                Me.JalnorexFunctionControl1.F8KeyText = "削除"
                Me.JalnorexFunctionControl1.F8Enabled = True
            Else
                Me.JalnorexFunctionControl1.F8KeyText = String.Empty
                Me.JalnorexFunctionControl1.F8Enabled = False
            End If
            ' Jimusho
            If "1".Equals(AccessController.Instance.GetRemoteKbn(UserContext)) Then
                ' The F9 export key follows the same remote-category "1" rule used at load.
                Me.JalnorexFunctionControl1.F9KeyText = "エクセル出　　力"
                Me.JalnorexFunctionControl1.F9Enabled = True
            Else
                Me.JalnorexFunctionControl1.F9KeyText = String.Empty
                Me.JalnorexFunctionControl1.F9Enabled = False
            End If


            ' Grid columns 0, 1 and 2 take items 0, 2 and 4 of each row; column 3 gets a type
            ' label.
            For Row = 0 To dr.Length - 1
                Me.UserList(0, Row).Value = CStr(dr(Row).Item(0))
                Me.UserList(1, Row).Value = CStr(dr(Row).Item(2))
                Me.UserList(2, Row).Value = CStr(dr(Row).Item(4))
                ' AdminiPermission takes precedence over KomonsakiUserKbn, so a row with both
                ' flags is labelled as an office user with administrator rights.
                If CBool(dr(Row).Item("AdminiPermission")) Then
                    Me.UserList(3, Row).Value = "事務所ユーザ（管理者権限あり）"
                Else
                    If CBool(dr(Row).Item("KomonsakiUserKbn")) Then
                        Me.UserList(3, Row).Value = "顧問先ユーザ"
                    Else
                        Me.UserList(3, Row).Value = "事務所ユーザ（管理者権限なし）"
                    End If
                End If

                ' In cloud mode each row is white, or pink when the user has no cloud permission.
                If IsCloud = True Then
                    Color = System.Drawing.Color.White
                    If AccessController.Instance.HasPermissionCloud(UserContext, NullReplace.NStr(dr(Row).Item(0))) = False Then
                        Color = System.Drawing.Color.Pink

                    End If
                    ' The color is applied to every cell and to the row itself; the row's
                    ' BackColor is what FormClosing reads to find unset users.
                    For Col = 0 To Me.UserList.Columns.Count - 1
                        Me.UserList.Controller.SetCellBackColor(New Position(Col, Row), Color)
                    Next
                    Me.UserList.Rows(Row).BackColor = Color
                End If

            Next

            If dr.Length > 0 Then
                ' Restores the remembered user's row; when that user is no longer listed,
                ' GetRowIndex returns -1 and row 0 is selected instead.
                Row = Me.GetRowIndex(userid)
                Me.UserList.ActivePosition = New Position(0, If(Row = -1, 0, Row))
            End If

        Finally
            ' ClientSheetの描画行程再開
            Me.UserList.EndUpdate()
        End Try
    End Sub


    ''' <summary>
    ''' Linear search of column 0 for an exact text match; returns the first matching index, or -1
    ''' when none matches, including on an empty grid.
    ''' </summary>
    Private Function GetRowIndex(ByVal name As String) As Integer
        Dim Row As Integer
        For Row = 0 To Me.UserList.MaxRows - 1
            If Me.UserList(0, Row).Text = name Then
                Return Row
            End If
        Next
        Return -1
    End Function

#End Region

#Region "#2013/04/23 FWK_R20425_2541対応 add start"
#Region "★Modifly 20160603 キー重複対応"
    Private Sub SetLicenseData()
        ' License totals and the contract end date come from the access controller for the current
        ' context.
        Dim LicenseData As KomonsakiLicenseData = Framework.UI.AccessController.Instance.GetKomonsakiLicense(UserContext)

        '→変更：2007.02.01
        KomonsakiLicense = LicenseData.KomonsakiLicense
        lblLicenseCount2.Text = KomonsakiLicense.ToString()

        ' Counts customer users across the whole cached table, whatever the radio filter is: with
        ' 10 licenses and 12 customer rows the result is -2, shown in red.
        KomonsakiRemainedLicense = CInt(KomonsakiLicense) - UserInfoTable.Select("KomonsakiUserKbn = 1").Length

        lblLicenseRestCount2.Text = KomonsakiRemainedLicense.ToString()
        If KomonsakiRemainedLicense < 0 Then
            lblLicenseRestCount2.ForeColor = Color.Red

        Else
            lblLicenseRestCount2.ForeColor = Color.Black

        End If

        KomonsakiKeiyakuKikan = LicenseData.KomonsakiToKigen
        ' The date is formatted with year, month and day suffixes.
        lblKeiyakukikan2.Text = KomonsakiKeiyakuKikan.ToString("yyyy年MM月dd日")

        ' The license group is shown when the remote category is "1", or in cloud mode for a user
        ' whose GroupKbn is "0"; otherwise it is hidden.
        If "1".Equals(AccessController.Instance.GetRemoteKbn(UserContext)) OrElse (AccessController.Instance.isCloud AndAlso UserContext.User.GroupKbn = "0") Then
            gpbLicenseInfo.Visible = True
            ' With zero licenses, all count and date labels are hidden and only the no-license
            ' label is shown.
            If KomonsakiLicense = 0 Then
                lblLicenseCount1.Visible = False
                lblLicenseCount2.Visible = False

                lblLicenseRestCount1.Visible = False
                lblLicenseRestCount2.Visible = False

                lblKeiyakukikan1.Visible = False
                lblKeiyakukikan2.Visible = False

                lblNoLicense.Visible = True
            Else
                lblLicenseCount1.Visible = True
                lblLicenseCount2.Visible = True

                lblLicenseRestCount1.Visible = True
                lblLicenseRestCount2.Visible = True

                lblKeiyakukikan1.Visible = True
                lblKeiyakukikan2.Visible = True

                lblNoLicense.Visible = False
            End If
        Else
            gpbLicenseInfo.Visible = False
        End If
    End Sub
#End Region
#End Region

#Region "#2013/05/30 add start"
    Private Sub JalnorexFunctionControl1_F9KeyDown() Handles JalnorexFunctionControl1.F9KeyDown
        Try
            ' Cell blocks with duplicates removed; export needs exactly one block that lies on a
            ' single row.
            Dim rangeArr() As Range = Me.GetSheetSelectionRange()

            ' A selection that spans several rows or several blocks gets a message instead of a
            ' report.
            If rangeArr.Length = 1 AndAlso rangeArr(0).TopRow = rangeArr(0).BottomRow Then

                Dim reportController As New ReportController(MyBase.ParentForm)
                Dim oic As New OutputInfoCollection

                Dim cmmsgw As New ServiceGateway.CmmConfirmationSheetOutputBusinessLogicGW
                Dim cmmRD As CmmConfirmationSheetResultData
                ' The user ID at the block's top row is sent to the service, which returns the
                ' data for that user's confirmation sheet.
                cmmRD = cmmsgw.OutputData(UserContext, Me.UserList(0, rangeArr(0).TopRow).Text)
                oic.add(UserContext, "CmmConfirmationSheetEdit", 1, ReportSyurui.Cmm, Nothing, cmmRD)
                ' One output entry is added, and the report opens as a list-type preview.
                reportController.ReportStart(UserContext, OutputSyurui.Ichiran, PrintSyurui.Preview, False, oic, False, False)

            Else
                Framework.UI.UIUtil.ShowMessage(UserContext, "Cmm_User_NotMultiSelect", "", "", "", "", "", "")
            End If

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("エクセル出力に失敗しました。" + vbCrLf + ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            Return
        End Try


    End Sub

    ''' <summary>
    ''' Removes duplicate blocks by comparing them with ArrayList.Contains before converting the
    ''' list to a typed array.
    ''' </summary>
    Private Function GetSheetSelectionRange() As Range()
        Dim orginalArr() As Range = Me.UserList.GetBlocks(BlocksType.Cells)
        Dim rangeList As New ArrayList
        For Each rng As Range In orginalArr
            If rangeList.Contains(rng) = False Then
                rangeList.Add(rng)
            End If
        Next
        Return DirectCast(rangeList.ToArray(GetType(Range)), Range())
    End Function
#End Region

End Class
