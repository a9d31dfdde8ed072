' Loads the saved automatic data backup settings into this form when it opens, and closes the form
' on F12. The load handler first builds the backup executable path from a registry setting. It
' then fetches the settings table, applies fixed defaults, overwrites them from the table's first
' row, and sets each control's Enabled state from the checkboxes it just read. If that row has no
' backup destination flag set, or any step throws, the form shows a message and closes. LoadFlag
' is True while the controls are filled and is set back to False only at the end of the successful
' path.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data

''' <summary>
''' データ自動バックアップ設定(frmCmmDataAutoBackupSettei.vb)
''' </summary>
Partial Public Class frmCmmDataAutoBackupSettei
    Inherits Framework.UI.FormBase

#Region " フィールド"

#End Region

#Region "イベントハンドラ"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="sender">呼び出し元</param>
    ''' <param name="e">イベントパラメータ</param>
    Private Sub frmCmmDataAutoBackupSettei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every exception raised below, including one from reading aryDrow(0) when the table has
        ' no rows, goes to the Catch block, which shows a generic error, logs it and closes the
        ' form.
        Try
            ' LoadFlag is set first so it is already True before any control value changes during
            ' the load.
            LoadFlag = True

            ' CAction supplies NullChangedate2 and NullChangedec, which turn raw column values
            ' into the time and number used for each weekday below.
            Dim CAction As New CommonAction

            Dim aryDrow() As DataRow
            Dim sort As String
            Dim Where As String

            Dim ObjFwkMessageInfoLogic As New Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
            Dim objMessageInfoData As New Framework.Data.MessageInfoData

            ' SetArray runs before any control is filled or read.
            Call SetArray()

            '------------------------------------------------------------------
            '   処理詳細
            '       1/バックアップ【保存先】親フォルダのディレクトリパス取得
            '------------------------------------------------------------------
            'バックアップ時のコマンド作成用
            AutoBackupExePath = Framework.Library.RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
            ' Makes sure the folder ends with exactly one separator before SystemPath is appended.
            ' For example, "C:\App" becomes "C:\App\", while "C:\App\" is left as it is, so the
            ' result is never "C:\App\\".
            If AutoBackupExePath.EndsWith("\") Then
            Else
                AutoBackupExePath = AutoBackupExePath & "\"
            End If

            ' The resulting AutoBackupExePath is the path used to build the backup command.
            AutoBackupExePath = AutoBackupExePath & SystemPath

            '------------------------------------------------------------------
            '   処理詳細
            '       1/データ自動バックアップ設定テーブル取得処理実行
            '         →データ自動バックアップ構成に設定
            '------------------------------------------------------------------
            CmmDataAutoBackupSetteiData = CmmDataAutoBackupSetteiLogic.GetCmmDataAutoBackupSetteiLogic(Me.UserContext)

            '------------------------------------------------------------------
            '   処理詳細
            '       2/データ自動バックアップ設定テーブルデータセット化
            '------------------------------------------------------------------
            CmmDataAutoBackupSetteiDS = CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs

            '------------------------------------------------------------------
            '   処理詳細
            '       3/画面初期設定
            '------------------------------------------------------------------
            sort = ""
            Where = ""
            ' Both strings are empty, so Select applies no filter and returns every row. Only
            ' aryDrow(0) is read from here on, so the first row holds all the settings shown on
            ' the form.
            aryDrow = CmmDataAutoBackupSetteiDS.Tables("CmmDataAutoBackupSettei").Select(sort, Where)

            '【日曜日】1〜3 ※デフォルト設定
            optEveryDrv.Checked = True
            ' Year selection defaults to its first entry. No later line sets it from the table, so
            ' this choice stays.
            optNendoSelect.CheckedIndex = 0

            '【日曜日】1 ※デフォルト設定
            txtSunday.Text = "12時00分00秒"
            ' The weekday defaults set here are placeholders. The code further down overwrites
            ' each day's time, checkbox and destination option from the row.
            optSunDrv.Checked = True

            '【月曜日】1 ※デフォルト設定
            txtMonday.Text = "12時00分00秒"
            optMonDrv.Checked = True

            '【火曜日】1 ※デフォルト設定
            txtTuesday.Text = "12時00分00秒"
            optTueDrv.Checked = True

            '【水曜日】1 ※デフォルト設定
            txtWednesday.Text = "12時00分00秒"
            optWedDrv.Checked = True

            '【木曜日】1 ※デフォルト設定
            txtThursday.Text = "12時00分00秒"
            optThuDrv.Checked = True

            '【金曜日】1 ※デフォルト設定
            txtFriday.Text = "12時00分00秒"
            optFriDrv.Checked = True

            '【土曜日】1 ※デフォルト設定
            txtSaturday.Text = "12時00分00秒"
            optSatDrv.Checked = True

            '【毎日】1 ※デフォルト設定
            chkEveryday.Checked = True
            txtEveryday.Text = "12時00分00秒"
            ' Everyday settings are set to the same defaults as the weekdays. The row values read
            ' later replace them as well.
            optEveryDrv.Checked = True


            ''20170531 Mod Start [PG-734]  データ自動バックアップについて
            'データ自動バックアップ設定取得内容が「保存先」にコマンドボタンにチェックが入っていない場合
            If (NullReplace.NBool(aryDrow(0).Item("BackupSakiHirobaChk")) = False) _
                AndAlso (NullReplace.NBool(aryDrow(0).Item("BackupSakiYuriChk")) = False) _
                AndAlso (NullReplace.NBool(aryDrow(0).Item("BackupSakiDriveChk")) = False) Then

                'メッセージコード「DABS_ERR_001」を元に、メッセージ表示し強制終了
                CmmCommon.ShowMessage(UserContext, "DABS_ERR_001", Nothing, Nothing)
                ' Close is followed by Exit Sub so that no control is filled from a row that has
                ' no destination. LoadFlag stays True on this path.
                Me.Close()
                Exit Sub

            Else

                'データ自動バックアップ設定取得内容が「保存先」にコマンドボタンにチェックが入っている場合（広場1選択時）
                If NullReplace.NBool(aryDrow(0).Item("BackupSakiHirobaChk")) = True Then
                    ' Hiroba is tested first, so when both the Hiroba and Yuri flags are True only
                    ' lblHiroba is shown. When only the drive flag is set, both labels keep their
                    ' designer visibility.
                    lblHiroba.Visible = True
                    lblYuri.Visible = False
                ElseIf NullReplace.NBool(aryDrow(0).Item("BackupSakiYuriChk")) = True Then
                    'データ自動バックアップ設定取得内容が「保存先」にコマンドボタンにチェックが入っている場合（優利スーパー/デスクトップのE1フォルダ選択時）
                    lblHiroba.Visible = False
                    lblYuri.Visible = True
                Else

                    '前述2つの処理のどれも実行されなかった場合、自動バックアップは実行されないため通過
                End If

            End If
            'データ自動バックアップ設定取得内容が「保存先」にコマンドボタンにチェックが入っていない場合
            ''20170531 Mod End [PG-734]  データ自動バックアップについて

            m_MyNumberPermissionKbn = Framework.UI.AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, Me.UserContext.User.UserID)

            'チェック非初期表示
            chkAutoBackup.Checked = NullReplace.NBool(aryDrow(0).Item("AutomaticStartingChk"))
            ' The value of chkMyNymber comes from the row in every case. Only its Enabled state
            ' depends on the licence check that follows.
            chkMyNymber.Checked = NullReplace.NBool(aryDrow(0).Item("AutomaticMyNumber"))
            ' Without the licence permission the checkbox is always disabled. With it, the
            ' checkbox is enabled only when automatic starting is checked in the row.
            If m_MyNumberPermissionKbn = FwkConst.LicenceFuncPermissionKbn.Use_Not Then
                chkMyNymber.Enabled = False
            Else
                If NullReplace.NBool(aryDrow(0).Item("AutomaticStartingChk")) = True Then
                    chkMyNymber.Enabled = True
                Else
                    chkMyNymber.Enabled = False
                End If
            End If

            '曜日設定表示
            '【日曜日】  
            chkSunday.Checked = NullReplace.NBool(aryDrow(0).Item("SundayChk"))
            ' Setting Value replaces the default "12時00分00秒" text with the stored time, wrapped in
            ' the DateTimeEx type that this input control needs.
            txtSunday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("SundayTime")))
            ' A destination code of 0 selects the Yuri option. Any other value selects the Drv
            ' option, so exactly one of the pair ends up checked for each day.
            If CAction.NullChangedec(aryDrow(0).Item("SundayBackupSakiKbn")) = 0 Then
                '0:優利スーパー/デスクトップのE1フォルダ
                optSunYuri.Checked = True
            Else
                '1:広場1のData1フォルダ
                optSunDrv.Checked = True
            End If
            '【月曜日】
            chkMonday.Checked = NullReplace.NBool(aryDrow(0).Item("MondayChk"))
            txtMonday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("MondayTime")))
            ' Monday follows the same rule as Sunday: 0 selects Yuri and any other value selects
            ' Drv. The same holds for each day below.
            If CAction.NullChangedec(aryDrow(0).Item("MondayBackupSakiKbn")) = 0 Then
                optMonYuri.Checked = True
            Else
                optMonDrv.Checked = True
            End If
            '【火曜日】
            chkTuesday.Checked = NullReplace.NBool(aryDrow(0).Item("TuesdayChk"))
            txtTuesday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("TuesdayTime")))
            If CAction.NullChangedec(aryDrow(0).Item("TuesdayBackupSakiKbn")) = 0 Then
                optTueYuri.Checked = True
            Else
                optTueDrv.Checked = True
            End If
            '【水曜日】
            chkWednesday.Checked = NullReplace.NBool(aryDrow(0).Item("WednesdayChk"))
            txtWednesday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("WednesdayTime")))
            If CAction.NullChangedec(aryDrow(0).Item("WednesdayBackupSakiKbn")) = 0 Then
                optWedYuri.Checked = True
            Else
                optWedDrv.Checked = True
            End If
            '【木曜日】
            chkThursday.Checked = NullReplace.NBool(aryDrow(0).Item("ThursdayChk"))
            txtThursday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("ThursdayTime")))
            If CAction.NullChangedec(aryDrow(0).Item("ThursdayBackupSakiKbn")) = 0 Then
                optThuYuri.Checked = True
            Else
                optThuDrv.Checked = True
            End If
            '【金曜日】
            chkFriday.Checked = NullReplace.NBool(aryDrow(0).Item("FridayChk"))
            txtFriday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("FridayTime")))
            If CAction.NullChangedec(aryDrow(0).Item("FridayBackupSakiKbn")) = 0 Then
                optFriYuri.Checked = True
            Else
                optFriDrv.Checked = True
            End If
            '【土曜日】
            chkSaturday.Checked = NullReplace.NBool(aryDrow(0).Item("SaturdayChk"))
            txtSaturday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("SaturdayTime")))
            If CAction.NullChangedec(aryDrow(0).Item("SaturdayBackupSakiKbn")) = 0 Then
                optSatYuri.Checked = True
            Else
                optSatDrv.Checked = True
            End If
            '【毎日】
            chkEveryday.Checked = NullReplace.NBool(aryDrow(0).Item("EverydayChk"))
            ' The everyday time and destination are loaded whether or not chkEveryday is checked,
            ' so the stored values appear when the user enables it.
            txtEveryday.Value = New GrapeCity.Win.Input.DateTimeEx(CAction.NullChangedate2(aryDrow(0).Item("EverydayTime")))
            If CAction.NullChangedec(aryDrow(0).Item("EverydayBackupSakiKbn")) = 0 Then
                optEveryYuri.Checked = True
            Else
                optEveryDrv.Checked = True
            End If

            '終了時設定表示
            chkNormalEnd.Checked = NullReplace.NBool(aryDrow(0).Item("ShutdownChk"))
            chkForcedEnd.Checked = NullReplace.NBool(aryDrow(0).Item("CompulsionChk"))

            ' Forced end is only available when normal end is checked. When normal end is
            ' unchecked, both end options are disabled.
            If Not chkNormalEnd.Checked Then
                chkNormalEnd.Enabled = False
                chkForcedEnd.Enabled = False
            Else
                chkForcedEnd.Enabled = True
            End If

            ' GrayOutAllDays runs before the enabling block below. This code only ever switches
            ' weekday controls on, so any weekday control left disabled keeps the state
            ' GrayOutAllDays gave it.
            Call GrayOutAllDays()

            ''20170627 #7536 【パッチC】JalnorexMWデータ自動バックアップでバックアップが途中で終了になる場合がある Start
            chkEveryday.Enabled = False
            txtEveryday.Enabled = False
            optEveryYuri.Enabled = False
            optEveryDrv.Enabled = False
            chkNormalEnd.Enabled = False
            chkForcedEnd.Enabled = False
            optNendoSelect.Enabled = False

            ''20170627 #7536 【パッチC】JalnorexMWデータ自動バックアップでバックアップが途中で終了になる場合がある End

            If chkAutoBackup.Checked = True Then
                '自動起動チェックボックスがオンの場合
                chkEveryday.Enabled = True

                ' Everyday and the individual weekdays are mutually exclusive here. When Everyday
                ' is checked, none of the weekday controls are enabled by this block.
                If chkEveryday.Checked = True Then
                    txtEveryday.Enabled = True
                    optEveryYuri.Enabled = True
                    optEveryDrv.Enabled = True
                Else
                    ' Each weekday checkbox is enabled so that it can be toggled. Its time and
                    ' destination controls are enabled only when that day is checked. For example,
                    ' with Sunday checked and Monday unchecked, txtSunday becomes editable but
                    ' txtMonday keeps its earlier state.
                    chkSunday.Enabled = True
                    If chkSunday.Checked = True Then
                        txtSunday.Enabled = True
                        optSunYuri.Enabled = True
                        optSunDrv.Enabled = True
                    End If
                    chkMonday.Enabled = True
                    If chkMonday.Checked = True Then
                        txtMonday.Enabled = True
                        optMonYuri.Enabled = True
                        optMonDrv.Enabled = True
                    End If
                    chkTuesday.Enabled = True
                    If chkTuesday.Checked = True Then
                        txtTuesday.Enabled = True
                        optTueYuri.Enabled = True
                        optTueDrv.Enabled = True
                    End If
                    chkWednesday.Enabled = True
                    If chkWednesday.Checked = True Then
                        txtWednesday.Enabled = True
                        optWedYuri.Enabled = True
                        optWedDrv.Enabled = True
                    End If
                    chkThursday.Enabled = True
                    If chkThursday.Checked = True Then
                        txtThursday.Enabled = True
                        optThuYuri.Enabled = True
                        optThuDrv.Enabled = True
                    End If
                    chkFriday.Enabled = True
                    If chkFriday.Checked = True Then
                        txtFriday.Enabled = True
                        optFriYuri.Enabled = True
                        optFriDrv.Enabled = True
                    End If
                    chkSaturday.Enabled = True
                    If chkSaturday.Checked = True Then
                        txtSaturday.Enabled = True
                        optSatYuri.Enabled = True
                        optSatDrv.Enabled = True
                    End If
                End If

                ' This repeats the rule applied at load: normal end becomes usable, and forced end
                ' is enabled only when normal end is checked.
                chkNormalEnd.Enabled = True
                If chkNormalEnd.Checked = True Then
                    chkForcedEnd.Enabled = True
                End If

                optNendoSelect.Enabled = True

            End If

            ' GrayOutBackupSaki runs after every Enabled change above, so it has the final say
            ' over the controls it sets.
            Call GrayOutBackupSaki()

            ' LoadFlag is cleared only after all controls are populated. Leaving through the
            ' message-and-close path or through the Catch block leaves it True.
            LoadFlag = False

        Catch ex As Exception
            '例外(Exception)が発生した場合の処理
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The exception is written to the log after the user has dismissed the error message,
            ' and the form is closed after that.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' F12押下処理
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown

        'キャンセルボタン処理と同じ
        Call Me.Close()

    End Sub

#End Region

End Class
