' Sets up and loads a client selection form in which a sheet lists clients and combos narrow the
' list by staff member and year. The Load handler first resolves the business code and selection
' mode from the caller's properties, the DataHolder and UserContext.Komonsaki. It then fills the
' staff combo and the year combo, and only after that builds the list through SetKomonsakiList.
' The list is built from the shared keys key0num, key1str and key4num, so both combos must be
' filled first. Finally it writes the resolved business code and multi-select mode back to the
' parent form's UserContext.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

Partial Public Class frmCmmKomonsakiSelect
    Inherits FormBase

#Region "Private Property"
    ''' <summary>
    ''' Load can overwrite this value. Under IsKomonsakiChange or IsTransfer it is taken from
    ''' UserContext.Komonsaki, and Load also remaps it, turning "Nky" into "C1" and turning "S" into
    ''' K, N or H depending on SzkCallKbn.
    ''' </summary>
    Public Property BusinessKbn() As String
        Get
            Return m_BusinessKbn
        End Get
        Set(ByVal value As String)
            m_BusinessKbn = value
        End Set
    End Property

    ''' <summary>
    ''' Shown as the header business name only when the business code matches none of H, K, N, Nky
    ''' or S and the user is not a corporate cloud user.
    ''' </summary>
    Public Property HeaderGyomuName() As String
        Get
            Return m_HeaderGyomuName
        End Get
        Set(ByVal value As String)
            m_HeaderGyomuName = value
        End Set
    End Property

    ''' <summary>
    ''' Load can override this value: a true MultiSelect in UserContext.Komonsaki forces it on, and
    ''' IsKomonsakiChange then forces it off, so the second check wins. It chooses RowRange or
    ''' SingleCell selection on the sheet.
    ''' </summary>
    Public Property MultiSelect() As Boolean
        Get
            Return m_MultiSelect
        End Get
        Set(ByVal value As Boolean)
            m_MultiSelect = value
        End Set
    End Property

    Public Property KomonsakiSelectCollection() As Framework.Data.KomonsakiSelectCollection
        Get
            Return m_KomonsakiSelectCollection
        End Get
        Set(ByVal value As Framework.Data.KomonsakiSelectCollection)
            m_KomonsakiSelectCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Copied into cboNendo.Enabled at the end of SetNendoList. Load sets it to False for the two
    ''' my-number menu owners before that call runs.
    ''' </summary>
    Public Property NendoEnabled() As Boolean
        Get
            Return m_NendoEnabled
        End Get
        Set(ByVal value As Boolean)
            m_NendoEnabled = value
        End Set
    End Property

    Public Property IsBack() As Boolean
        Get
            Return m_IsBack
        End Get
        Set(ByVal value As Boolean)
            m_IsBack = value
        End Set
    End Property

    ''' <summary>
    ''' When true, the F9 key gets a caption; otherwise its caption is blank.
    ''' </summary>
    Public Property IsKomonsakiInfo() As Boolean
        Get
            Return m_IsKomonsakiInfo
        End Get
        Set(ByVal value As Boolean)
            m_IsKomonsakiInfo = value
        End Set
    End Property

    ''' <summary>顧問先選択画面中フラグ</summary>
    'True:顧問先選択から起動した顧問先選択画面
    'False:顧問先統一画面から起動した顧問先選択画面)
    Public Property IsTransfer() As Boolean
        Get
            Return m_IsTransfer
        End Get
        Set(ByVal value As Boolean)
            m_IsTransfer = value
        End Set
    End Property

    Public Property CloseMode() As Boolean
        Get
            Return m_CloseMode
        End Get
        Set(ByVal value As Boolean)
            m_CloseMode = value
        End Set
    End Property

    Public Property KomonsakiGroupCollection() As Common.Data.KomonsakiGroupCollection
        Get
            Return m_KomonsakiGroupCollection
        End Get
        Set(ByVal value As Common.Data.KomonsakiGroupCollection)
            m_KomonsakiGroupCollection = value
        End Set
    End Property

    ''' <summary>
    ''' 選択されている年度
    ''' </summary>
    ''' <value>年度</value>
    ''' <remarks>顧問先選択画面自体を閉じる時に一緒に年度を指定するプロパティ</remarks>
    Public WriteOnly Property NendoSelect() As Integer
        Set(ByVal Value As Integer)
            ' Zero stores an empty string, which makes SetNendoList fall back to its parent or
            ' child default. Any other year is converted by cnvJDate3 into text that SetNendoList
            ' assigns to cboNendo.Text, so it is reselected only if that text matches an item's
            ' display content.
            If Value.Equals(0) Then
                Me.m_NendoSelect = ""
            Else
                Me.m_NendoSelect = cnvJDate3(Value)
            End If
        End Set
    End Property


    Public Property IsFukusuJigyoSelect() As Boolean
        Get
            Return m_IsFukusuJigyoSelect
        End Get
        Set(ByVal value As Boolean)
            m_IsFukusuJigyoSelect = value
        End Set
    End Property

    ''' <summary>
    ''' When true, SetNendoList puts a "最新年度" item with value 0 ahead of the real years.
    ''' </summary>
    Public Property NewestNendo() As Boolean
        Get
            Return m_NewestNendo
        End Get
        Set(ByVal value As Boolean)
            m_NewestNendo = value
        End Set
    End Property

    Public Property MotoShoriKbn() As Integer
        Get
            Return m_MotoShoriKbn
        End Get
        Set(ByVal value As Integer)
            m_MotoShoriKbn = value
        End Set
    End Property

    ''' <summary>
    ''' 顧問先の閉鎖チェック有無
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CallCheckRestriction As Boolean

#End Region

    ''' <summary>
    ''' 顧問先ダブルクリック時の動作定義(コールした画面で定義)
    ''' </summary>
    ''' <remarks></remarks>
    Public Property UseKomonsakiSelectDoubleClick As Boolean

    ''' <summary>顧問先選択コールモード用プロパティ</summary>
    Public Property SzkCallKbn As frmCmmKomonsakiSelect.SzkCallKbnType

    ''顧問先選択画面コール時設定_呼び出す業務区分
    'ベースヘッダー画面上表示変数

    '最新の年度
    '現在年度
    'コンボ選択_年度


    ' 2017.02.15 最終月列移動対応 --S


    ' 2017.02.15 最終月列移動対応 --E

    Public Property IsKojinSzkHyoji As Boolean


    Private Sub frmCmmKomonsakiSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '業務区分
        Dim key As String
        ' Any exception during setup is logged and shown in a message box, and the handler does
        ' not close the form.
        Try
            'マイナンバー
            Dim accCtrlInfo As Framework.Data.AccessControllerInfoData = New Framework.Data.AccessControllerInfoData
            ' This access query is used only for the permission check on the history button below.
            accCtrlInfo.SubSystemID = "Nky"
            accCtrlInfo.UserID = UserContext.User.UserID

            'ユーザー確認　true:顧問先
            m_isKigyoUser = AccessController.Instance.isCloud() AndAlso "1".Equals(Me.UserContext.User.GroupKbn)

            txtKomonsakiSelect.ImeMode = System.Windows.Forms.ImeMode.Disable

            ' Removes Enter and Shift+Enter from the text box's shortcuts so that the box no
            ' longer takes those keys as shortcuts.
            txtKomonsakiSelect.Shortcuts.Remove(Keys.Enter)
            txtKomonsakiSelect.Shortcuts.Remove(Keys.Enter Or Keys.Shift)


            'マイナンバー対応
            If DataHolder Is Nothing Then
                ' No holder was passed in, so this instance acts as the parent: ParentFlg is True,
                ' ParentNumber is 0, and holderFlg records that the holder was created here.
                DataHolder = New KomonsakiSelectDataHolder
                DirectCast(DataHolder, KomonsakiSelectDataHolder).ParentFlg = True
                DirectCast(DataHolder, KomonsakiSelectDataHolder).ParentNumber = 0
                Me.holderFlg = True
            End If

            ' The history button starts enabled and is then disabled case by case. Cloud users who
            ' are neither corporate users nor non-client users with GroupKbn "0" lose it at once.
            ' In the other cases it stays enabled only for a user who is not a client user, who
            ' has permission if a corporate user, and who opened the form from one of the two
            ' menus, with the owner name compared in upper case.
            btnDssRirekiKakunin.Enabled = True
            If Not AccessController.Instance.isCloud() OrElse _
                (AccessController.Instance.isCloud() AndAlso Not AccessController.Instance.IsKomonsakiUser(UserContext, UserContext.User.UserID) AndAlso UserContext.User.GroupKbn = "0") OrElse _
                m_isKigyoUser Then
                If AccessController.Instance.IsKomonsakiUser(UserContext, UserContext.User.UserID) Then
                    btnDssRirekiKakunin.Enabled = False
                ElseIf m_isKigyoUser AndAlso Not AccessController.Instance.HasPermission(UserContext, accCtrlInfo).Valid Then
                    btnDssRirekiKakunin.Enabled = False
                ElseIf UCase(Owner.Name) <> "FRMCMMTOPMENU" AndAlso UCase(Owner.Name) <> "FRMCMMCLOUDKIGYOMENU" Then
                    btnDssRirekiKakunin.Enabled = False
                End If
            Else
                btnDssRirekiKakunin.Enabled = False
            End If

            '年度コンボを使用不可にする
            If Me.Owner.Name.Equals("frmCmmMyNumberKanriJTMenu") OrElse _
                Me.Owner.Name.Equals("frmCmmMyNumberKanriMenu") Then
                ' This owner-name match is case-sensitive. The flag takes effect when SetNendoList
                ' applies it to the year combo.
                Me.NendoEnabled = False
            End If

            '顧問先情報
            If Me.m_IsKomonsakiInfo = True Then
                JalnorexFunctionControl1.F9KeyText = "顧問先" & vbCrLf & "情報"
            Else
                JalnorexFunctionControl1.F9KeyText = ""
            End If

            uclBaseHeader.IsDisplayKomonInfo = False

            ' 閉鎖日付有りの顧問先の行色
            Dim closedRowColor As Color = Color.FromArgb(255, 0, 255, 128)

            ' A parent screen hides F2. A child screen shows a back key and disables narrowing,
            ' my-entry and all-select, although all-select can be re-enabled near the end of Load.
            If DirectCast(DataHolder, KomonsakiSelectDataHolder).ParentFlg = True Then
                'F2キーを使用しない
                JalnorexFunctionControl1.F2KeyText = ""
                JalnorexFunctionControl1.F2Enabled = False
            Else
                JalnorexFunctionControl1.F2KeyText = "戻る"
                JalnorexFunctionControl1.F2Enabled = True
                '20130610に変更
                grpSiborikomi.Enabled = False
                btnAllSelected.Enabled = False
                btnMyEntry.Enabled = False

            End If

            'カスタムセッティング
            If UserContext.Komonsaki.MultiSelect = True Then
                ' The context settings override the caller's properties here, and IsTransfer below
                ' then replaces the business code from the context again.
                m_MultiSelect = True
            End If

            'カスタムセッティング
            If UserContext.Komonsaki.IsKomonsakiChange = True Then
                m_MultiSelect = False
                m_BusinessKbn = UserContext.Komonsaki.BusinessKbn
            End If

            If IsTransfer Then
                Me.BusinessKbn = UserContext.Komonsaki.BusinessKbn
            End If

            '起動時設定
            key1str = ""
            ' key keeps the business code from before the remapping below; it is later passed to
            ' CelHidenSetting and written back to the parent when the code is "S".
            key = m_BusinessKbn

            ' Maps the business code to a header name and to key0num: H gives 1, K gives 2, N
            ' gives 3, Nky gives 4 with the internal code C1, S gives 5, and anything else gives
            ' 0.
            If m_BusinessKbn = "H" Then
                uclBaseHeader.IsDisplayGyomuName = True
                uclBaseHeader.GyomuName = "法人申告"

                key0num = 1
            ElseIf m_BusinessKbn = "K" Then
                uclBaseHeader.IsDisplayGyomuName = True
                uclBaseHeader.GyomuName = "個人申告"

                key0num = 2

            ElseIf m_BusinessKbn = "N" Then
                uclBaseHeader.IsDisplayGyomuName = True
                uclBaseHeader.GyomuName = "支払調書・年末調整"

                key0num = 3

            ElseIf m_BusinessKbn = "Nky" Then
                uclBaseHeader.IsDisplayGyomuName = True
                uclBaseHeader.GyomuName = "給与計算"

                key0num = 4

                m_BusinessKbn = "C1"
            ElseIf "S".Equals(m_BusinessKbn) Then
                uclBaseHeader.IsDisplayGyomuName = True
                ' 2017.04.11 相続税コード整備 対応 --S
                key0num = 5
                ' For "S", key0num stays 5 but SzkCallKbn picks the header and internal code; for
                ' example, KyuyoKeisan shows "支払調書・年末調整" and sets m_BusinessKbn to "N" while key
                ' still holds "S".
                Select Case SzkCallKbn
                    Case SzkCallKbnType.KomonsakiInyo
                        uclBaseHeader.GyomuName = "個人申告"
                        m_BusinessKbn = "K"
                    Case SzkCallKbnType.KyuyoKeisan, SzkCallKbnType.NenmatsuChosei
                        uclBaseHeader.GyomuName = "支払調書・年末調整"
                        m_BusinessKbn = "N"
                    Case SzkCallKbnType.Hojinzei, SzkCallKbnType.ZaimuKaikei
                        uclBaseHeader.GyomuName = "法人申告"
                        m_BusinessKbn = "H"
                    Case Else
                        uclBaseHeader.GyomuName = "相続税・贈与税申告"
                End Select
                ' 2017.04.11 相続税コード整備 対応 --E

            Else
                uclBaseHeader.IsDisplayGyomuName = True
                If m_isKigyoUser Then
                    uclBaseHeader.GyomuName = "ｅ-ＰＡＰクラウド"
                Else
                    uclBaseHeader.GyomuName = Me.m_HeaderGyomuName
                End If
                key0num = 0
            End If

            ' カスタムセッティングに保存
            UserContext.Komonsaki.BusinessKbn = BusinessKbn

            'ヘッダー再描画
            uclBaseHeader.RedrawByContextData()

            '一覧をロストフォーカス時作成しない
            komonIchiranFlg = False

            ' For corporate cloud users, "顧問先" is replaced with "会社" in the form text, the header
            ' title, the labels and the column header.
            If m_isKigyoUser Then

                Me.Text = Me.Text.Replace("顧問先", "会社")
                uclBaseHeader.FormTitle = uclBaseHeader.FormTitle.Replace("顧問先", "会社")
                lblTitleLabel.Text = lblTitleLabel.Text.Replace("顧問先", "会社")
                Try
                    ' Redraw is restored in Finally so that a failure while adjusting columns does
                    ' not leave the sheet frozen. Every column from 4 to SubSystemEndColIndex,
                    ' except 4, 10, 12 and 15, becomes inactive and zero-width.
                    Sheet1.Redraw = False
                    '内国法人の電子申告個人情報登録の対応 2015.12.07 --------------start
                    Sheet1.ColumnHeaders(2, 0).Value = Sheet1.ColumnHeaders(2, 0).Value.ToString.Replace("顧問先", "会社")
                    Dim jj As Integer
                    ' 2017.02.15 最終月列移動対応 --S

                    ' r15.1.2.3 グループ化対応 ---S 
                    For jj = 4 To SubSystemEndColIndex
                        If {4, 10, 12, 15}.Contains(jj) Then
                            Continue For
                        Else
                            '会社対応
                            Sheet1.Columns(jj).CanActivate = False
                            Sheet1.Columns(jj).Width = 0
                            Sheet1.ColumnHeaders.GetColumn(jj).HideSplitLine = True
                        End If
                        ' 2017.02.15 最終月列移動対応 --E

                    Next
                Finally

                    '内国法人の電子申告個人情報登録の対応 2015.12.07 ------------------end
                    Sheet1.Redraw = True
                End Try
                ' r15.1.2.3 グループ化対応 ---E
                JalnorexLabel1.Text = JalnorexLabel1.Text.Replace("処理顧問先", "　　　会社")
            End If

            '顧問先選択一覧の表示ダイアログ開始
            Dim mesTitle As String = "顧問先選択"
            Dim mesMessage As String = "顧問先選択画面を起動中です。" & vbCrLf & "しばらくお待ちください．．．"

            If m_isKigyoUser Then
                mesTitle = mesTitle.Replace("顧問先", "会社")
                mesMessage = mesMessage.Replace("顧問先", "会社")
            End If

            ' The progress dialog is owned by the form and closed in the Finally at the end of
            ' loading, even if loading throws.
            Dim dialogKmnskLst As JalnorexProgressDialog = New JalnorexProgressDialog
            dialogKmnskLst.Title = mesTitle
            dialogKmnskLst.TextVisible = True
            dialogKmnskLst.UseWaitMessage = True
            dialogKmnskLst.NotClosedSleep = True
            dialogKmnskLst.Message = mesMessage
            dialogKmnskLst.Show(Me)

            Try
                '顧問先ログインの場合、担当選択コンボは非表示にする
                If UserContext.User.IsKomonsakiUser Then
                    ' Client-login users get no staff combo, only the "すべて" option text.
                    cboTanto.Visible = False
                    optTanto.Text = "すべて"
                Else

                    '担当者がいた場合
                    SetTantoList()
                End If

                '年度選択をセットする 
                SetNendoList()

                ' Needed because SetNendoList's parent path selects index 0 without setting
                ' key4num. With NewestNendo, that first item has value 0, so key4num becomes 0.
                If cboNendo.SelectedItem IsNot Nothing Then
                    key4num = NullReplace.NInt(cboNendo.SelectedItem.Value)
                End If

                ' Set only after the combos are filled, because it was cleared earlier to keep the
                ' list from being built on lost focus during setup.
                komonIchiranFlg = True

                'シートの描画を停止する
                Sheet1.Redraw = False
                Sheet1.HighlightColor = SheetKomonSelectionColor
                Sheet1.Rows.SetAllRowsHeight(HidenColParentNumber)

                If Me.m_MultiSelect = True Then
                    Sheet1.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.RowRange
                Else
                    Sheet1.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.SingleCell
                End If


                ' For "S", columns are hidden by the context business code, which now holds the
                ' remapped K, N or H (or "S" in the default case). Column 3 is hidden and the
                ' inheritance start date column is shown. Other codes pass the unmapped key, so
                ' "Nky" is passed rather than "C1".
                If key0num = 5 Then
                    CelHidenSetting(UserContext.Komonsaki.BusinessKbn)
                    Sheet1.Columns(3).Hidden = True
                    Sheet1.Columns(SozokuStartDateColIndex).Hidden = False 'メニュー選択時表示制御 2015.03.06
                Else
                    CelHidenSetting(key)
                    Sheet1.Columns(3).Hidden = False
                    Sheet1.Columns(SozokuStartDateColIndex).Hidden = True 'メニュー選択時表示制御 2015.03.06
                End If

                '顧問先データ一覧取得
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            Finally
                dialogKmnskLst.Close()
            End Try

            ' The parent's context gets back the original "S" for inheritance mode; otherwise it
            ' gets the internal code, so "Nky" is written back as "C1".
            m_ParentBase.UserContext.Komonsaki.BusinessKbn = If(key0num = 5, key, m_BusinessKbn)
            m_ParentBase.UserContext.Komonsaki.MultiSelect = Me.m_MultiSelect

            ' This overrides the child-screen disable done earlier: all-select is enabled whenever
            ' multi-select or transfer mode applies.
            If m_MultiSelect Or Me.m_IsTransfer Then
                btnAllSelected.Enabled = True
            Else
                btnAllSelected.Enabled = False
            End If

            ' Set only after the list is loaded and before redraw resumes.
            eventStartFlg = True
            Sheet1.Redraw = True
            uclBaseHeader.Visible = True


        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERROR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先選択画面が表示できません。" & vbCrLf & ex.Message, _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.Error, _
                      False)
        End Try
    End Sub

#Region "担当者設定処理"
    ''' <summary>
    ''' Fills the staff combo with "すべて" first, followed by each non-empty TantoNM from the first
    ''' table in row order, without removing duplicates. A Nothing result returns early, leaving the
    ''' combo empty and key1str unchanged. On success it resets key1str to the same empty value Load
    ''' set.
    ''' </summary>
    Private Sub SetTantoList()

        Dim dt As DataTable
        Dim i As Integer
        Dim strTanto As String
        Dim aryTanto As ArrayList


        'データを取得する
        Dim KomonsakiBL As New Ixvorio.Common.UI.ServiceGateway.CmmKomonsakiSelectBusinessLogicGW
        Dim tantoResult As Common.Data.KomonsakiSelectResultData
        tantoResult = KomonsakiBL.TantoList(UserContext)

        '戻り値にDataSetがセットされなかったとき終了する
        If tantoResult Is Nothing Then
            Exit Sub
        End If

        ' Only the result itself is checked for Nothing; KomonData is assumed to contain at least
        ' one table.
        dt = tantoResult.KomonData.Tables(0)


        '割り当てリスト
        aryTanto = New ArrayList
        'すべて
        aryTanto.Add("すべて")
        For i = 0 To dt.Rows.Count - 1
            strTanto = NullReplace.NStr(dt.Rows(i).Item("TantoNM"))
            '空値の場合読み飛ばす
            If strTanto = "" Then
                Continue For
            End If
            '配列に設定
            aryTanto.Add(strTanto)
        Next

        'データ割り当て
        cboTanto.DataSource = aryTanto
        cboTanto.Text = "すべて"

        '初期設定
        key1str = ""
    End Sub
#End Region

#Region "年度設定処理"
    ''' <summary>
    ''' Fills the year combo from the service's year table, then selects the year restored through
    ''' NendoSelect, or else the default for a parent or child screen, and finally applies
    ''' NendoEnabled. A Nothing result returns before NendoEnabled is applied.
    ''' </summary>
    Private Sub SetNendoList()

        Dim dt As DataTable
        Dim i As Integer
        Dim dateLogic As DateUtil
        Dim cmDate As DateUtil.CheckMultiEraInfo

        '年度リストの発行
        'データを取得する
        Dim KomonsakiBL As New Ixvorio.Common.UI.ServiceGateway.CmmKomonsakiSelectBusinessLogicGW
        Dim tantoResult As Common.Data.KomonsakiSelectResultData
        tantoResult = KomonsakiBL.NendoList(UserContext)
        '戻り値にDataSetがセットされなかったとき終了する
        If tantoResult Is Nothing Then
            Exit Sub
        End If
        dt = tantoResult.KomonData.Tables(0)

        dateLogic = New DateUtil
        '最新年度を表示する場合
        If Me.m_NewestNendo Then
            cboNendo.Items.Add(New GrapeCity.Win.Input.ComboItem With {.Content = "最新年度", .Value = 0})
        End If
        ' Rows are read from last to first, so the table's last row becomes the first year item,
        ' after the optional "最新年度" item. DBNull years are skipped, and each year is shown in its
        ' short era form with ThisYear as the value.
        For i = dt.Rows.Count - 1 To 0 Step -1
            If dt.Rows(i).Item("Nendo") Is DBNull.Value Then
                '空値の場合読み飛ばす
            Else
                cmDate = dateLogic.CheckMultiEra(NullReplace.NInt(dt.Rows(i).Item("Nendo")))
                cboNendo.Items.Add(New GrapeCity.Win.Input.ComboItem With {.Content = cmDate.ToShortEraYear, .Value = cmDate.ThisYear})
            End If
        Next

        '戻った場合、元の番号を設定する
        If Me.m_NendoSelect <> "" Then
            cboNendo.Text = Me.m_NendoSelect
            If cboNendo.SelectedItem IsNot Nothing Then
                key4num = NullReplace.NInt(cboNendo.SelectedItem.Value)
            End If
        Else
            '親画面の場合
            If DirectCast(DataHolder, KomonsakiSelectDataHolder).ParentFlg Then
                If cboNendo.Items.Count > 0 Then
                    cboNendo.SelectedIndex = 0
                End If
            Else '子画面の場合
                cboNendo.Text = DirectCast(DataHolder, KomonsakiSelectDataHolder).SelectedNendo
                If cboNendo.SelectedItem IsNot Nothing Then
                    key4num = NullReplace.NInt(cboNendo.SelectedItem.Value)
                End If
            End If
        End If

        cboNendo.Enabled = m_NendoEnabled
    End Sub
#End Region

End Class
