' Machine settings form. On Load it reads the beep, font-size, IME, colour and form-size
' preferences from the registry and from the local setting singletons. When the system kind is not
' Zaimu and the Zai revision check passes, it also reads two M_ZaiSystemInfo flags through
' CmmMachineSettingBusinessLogicGW. Closing writes every shown choice back, so both F12 (through
' Me.Close) and the window close button save. m_ZaiSystemInfoDS and isZaiVer27Over carry state
' from Load to Closing: Closing edits the same first row that Load read, sends the whole DataSet
' back, then disposes it.
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.2.2")> _
Partial Public Class frmCmmMachineSetting

    ''' <summary>
    ''' 財務システム基本情報データセット
    ''' </summary>
    Private m_ZaiSystemInfoDS As DataSet = Nothing

    ''' <summary>
    '''【財務】財務システムバージョン27.0以降である　フラグ
    ''' </summary>
    Private isZaiVer27Over As Boolean = False

#Region "frmCmmMachineSetting_Load　フォームロードイベント"

    ''' <summary>
    ''' Load fills the controls and records the state Closing relies on; any exception stops the
    ''' remaining steps and only shows an error message.
    ''' </summary>
    Private Sub frmCmmMachineSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Only the exact string "0" selects optNotUseBeep; any other stored value, including a
            ' missing one, selects optUseBeep.
            If Framework.Library.RegUtil.GetSettingString("IsBeep", "SystemInfo") = "0" Then
                'ビープ音を使用しない
                optNotUseBeep.Checked = True
            Else
                'ビープ音を使用する
                optUseBeep.Checked = True
            End If

            '▼2010/02/12 大文字入力への対応
            'OSのバージョンで「ウィンドウ設定」ボタンの表示/非表示を切り替える
            If System.Environment.OSVersion.Version.Major < 6 Then
                ' Windows versions before major version 6 report a Major below 6, so the window
                ' border setting is hidden there.
                btnWindowSetting.Visible = False
            Else
                btnWindowSetting.Visible = True
            End If

            '設定可能な拡大率を取得し、ラジオボタンの状態を制御する
            Select Case Framework.UI.SizeChangeController.GetExpansionLimits(Me.DesignSize.Width, Me.DesignSize.Height)
                ' Standard as the limit disables both larger choices and Middle disables only
                ' optLarge; any other limit leaves all three enabled.
                Case Framework.UI.SizeChangeController.ExpansionType.Standard
                    optMiddle.Enabled = False
                    optLarge.Enabled = False
                Case Framework.UI.SizeChangeController.ExpansionType.Middle
                    optLarge.Enabled = False
            End Select

            'フォントサイズの読み込み
            Select Case Framework.UI.SizeChangeController.LoadFontSize
                ' A saved value matching none of the three cases leaves every size option
                ' unchecked, and Closing would then save Max.
                Case Framework.UI.SizeChangeController.ExpansionType.Standard
                    optStandard.Checked = True
                Case Framework.UI.SizeChangeController.ExpansionType.Middle
                    optMiddle.Checked = True
                Case Framework.UI.SizeChangeController.ExpansionType.Max
                    optLarge.Checked = True
            End Select

            ' Disabling the group boxes keeps their loaded values visible but unchangeable for
            ' this user.
            If UserContext.User.IsKomonsakiUser = True Then 'ログインユーザ=顧問先→事務所単位の設定は更新不可
                '【財務】０円入力を許可する
                gpbShiwakeKingakuZeroInput.Enabled = False
                '【財務】マイナス金額入力を許可する
                gpbShiwakeKingakuMinusInput.Enabled = False
            End If

            ' In the Zaimu branch m_ZaiSystemInfoDS stays Nothing and isZaiVer27Over stays False,
            ' so Closing skips the database update.
            If Framework.UI.AccessController.Instance.isZaimu(UserContext) = Framework.Data.FwkConst.ZaiSystemKbn.Zaimu Then

                ' Hiding gpbKamokuIMEMode and gpbShiwakeColor also stops Closing from saving them,
                ' because Closing checks their Visible flag.
                gpbKamokuIMEMode.Visible = False

                gpbShiwakeColor.Visible = False
                gpbShiwakeKingakuZeroInput.Visible = False
                gpbShiwakeKingakuMinusInput.Visible = False
            Else
                gpbKamokuIMEMode.Visible = True

                ' KamokuInitIMEMode True maps to optIMEKatakanaHalf and False maps to optIMEOff;
                ' Closing writes it back the same way.
                If Framework.UI.FwkInputSetting.Instance.KamokuInitIMEMode Then
                    optIMEKatakanaHalf.Checked = True
                Else
                    optIMEOff.Checked = True
                End If

                '仕訳色機能：0・・・標準色　１・・・白黒色　２・・・緑黒色 ，未設定時は標準色を初期表示する。
                gpbShiwakeColor.Enabled = True

                ' Any value other than "1" or "2", including an unset one, selects optHyojun.
                Select Case Framework.UI.FwkInputSetting.Instance.ShiwakeColor
                    Case "1"
                        optShirokuro.Checked = True
                    Case "2"
                        optMidorikuro.Checked = True
                    Case Else
                        optHyojun.Checked = True
                End Select

                '財務システム基本情報取得
                Dim zaiSystemInfoLogic As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmMachineSettingBusinessLogicGW()
                m_ZaiSystemInfoDS = zaiSystemInfoLogic.GetZaiSystemInfoData(UserContext)

                ' The first row is the only one read and later written; an empty table throws
                ' here, and the Catch ends Load before the form-size option is set.
                Dim zaiSystemInfoRow As DataRow = m_ZaiSystemInfoDS.Tables("M_ZaiSystemInfo").Rows(0)

                '【財務】仕訳伝票「０円入力」「マイナス金額入力」設定機能　は、財務システムバージョン27.0以降利用可能
                Dim verLogic As New Framework.UI.ServiceGateway.FwkVersionControlLogicGW
                Dim dsVer As Framework.Data.ZaimuVerHistoryData = verLogic.GetSubSystemVersionHistory(UserContext, "Zai")

                ' Any result other than -1 counts as reaching 27.0.0; for example, a return of 0
                ' or 1 sets isZaiVer27Over and shows the groups below.
                If Framework.Library.Strings.CompareRevision(dsVer.MaxVersionData.Revision, "27.0.0") <> -1 Then
                    '財務システムバージョン27.0以降
                    isZaiVer27Over = True

                    '仕訳伝票「０円入力」設定項目の設定
                    If m_ZaiSystemInfoDS.Tables("M_ZaiSystemInfo").Columns.Contains("ShiwakeKingakuZeroInputKbn") Then

                        ' A group is shown only when its column exists in the returned table, so a
                        ' DataSet without that column leaves the group hidden and Closing does not
                        ' write it.
                        gpbShiwakeKingakuZeroInput.Visible = True

                        ' NBool turns the stored value into a Boolean, and the Kbn0 option takes
                        ' the opposite, so exactly one of the pair is checked.
                        optShiwakeKingakuZeroInputKbn1.Checked = Framework.Library.NullReplace.NBool(zaiSystemInfoRow("ShiwakeKingakuZeroInputKbn"))
                        optShiwakeKingakuZeroInputKbn0.Checked = Not optShiwakeKingakuZeroInputKbn1.Checked
                    Else
                        gpbShiwakeKingakuZeroInput.Visible = False
                    End If

                    '仕訳伝票「マイナス金額入力」設定項目の設定
                    If m_ZaiSystemInfoDS.Tables("M_ZaiSystemInfo").Columns.Contains("ShiwakeKingakuMinusInputKbn") Then

                        gpbShiwakeKingakuMinusInput.Visible = True

                        optShiwakeKingakuMinusInputKbn1.Checked = Framework.Library.NullReplace.NBool(zaiSystemInfoRow("ShiwakeKingakuMinusInputKbn"))
                        optShiwakeKingakuMinusInputKbn0.Checked = Not optShiwakeKingakuMinusInputKbn1.Checked
                    Else
                        gpbShiwakeKingakuMinusInput.Visible = False
                    End If
                Else
                    '財務システムバージョン27.0以降でないなら、設定項目は表示しない
                    gpbShiwakeKingakuZeroInput.Visible = False
                    ' Below 27.0.0 isZaiVer27Over stays False, so Closing sends nothing for these
                    ' two settings.
                    gpbShiwakeKingakuMinusInput.Visible = False
                End If
            End If

            'フォームサイズの保存設定
            If Framework.UI.LocalSettings.Instance.SetLastFormSize Then
                ' The same SetLastFormSize flag is written back from optLastClosedSize in Closing.
                optLastClosedSize.Checked = True
            Else
                optPreviousFormSize.Checked = True
            End If

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("環境設定画面を開くときの処理でエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region


    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
#Region "frmCmmMachineSetting_Closing フォームクロースイベント"

    ''' <summary>
    ''' Saves are done in a fixed order: registry beep, font size, FwkInputSetting, database flags,
    ''' then LocalSettings. An exception skips every later step, but Finally still disposes the
    ''' DataSet.
    ''' </summary>
    Private Sub frmCmmMachineSetting_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Try
            'ビープ音の使用有無の保存
            Dim strBeep As String = String.Empty

            ' The registry receives "1" or "0", and Load reads only "0" as off.
            If optUseBeep.Checked Then
                'ビープ音を使用する
                strBeep = "1"
            Else
                'ビープ音を使用しない
                strBeep = "0"
            End If

            Framework.Library.RegUtil.SaveSettingString("IsBeep", strBeep, "SystemInfo")

            'フォントサイズ変更の保存
            Dim newFontSize As Framework.UI.SizeChangeController.ExpansionType
            ' Select Case True takes the first checked option, and when none is checked it falls
            ' to Max.
            Select Case True
                Case optStandard.Checked
                    newFontSize = Framework.UI.SizeChangeController.ExpansionType.Standard
                Case optMiddle.Checked
                    newFontSize = Framework.UI.SizeChangeController.ExpansionType.Middle
                Case Else
                    newFontSize = Framework.UI.SizeChangeController.ExpansionType.Max
            End Select
            Framework.UI.SizeChangeController.SaveFontSize(newFontSize)


            ' FwkInputSetting is saved only when at least one of its groups was visible, which
            ' happens only outside the Zaimu branch.
            Dim isUpdate As Boolean = False 'ローカル設定更新フラグ

            '財務会計 科目コード欄の初期IMEモード（Windowsユーザ単位）の更新
            If gpbKamokuIMEMode.Visible Then
                With Framework.UI.FwkInputSetting.Instance
                    .KamokuInitIMEMode = optIMEKatakanaHalf.Checked
                    isUpdate = True
                End With
            End If

            '財務会計 仕訳伝票入力画面の色の設定（Windowsユーザ単位）の更新
            If gpbShiwakeColor.Visible Then

                ' If no colour option is checked, ShiwakeColor keeps its old value, but isUpdate
                ' is still set and Save still runs.
                With Framework.UI.FwkInputSetting.Instance
                    If optHyojun.Checked Then
                        .ShiwakeColor = "0"
                    ElseIf optShirokuro.Checked Then
                        .ShiwakeColor = "1"
                    ElseIf optMidorikuro.Checked Then
                        .ShiwakeColor = "2"
                    End If
                    isUpdate = True
                End With
            End If

            If isUpdate Then
                'ローカル設定の保存
                Framework.UI.FwkInputSetting.Instance.Save()
            End If

            ' The flag is True only if Load reached the revision check and it passed, which also
            ' guarantees that m_ZaiSystemInfoDS was loaded.
            If isZaiVer27Over Then
                '【財務】仕訳伝票入力画面の金額  設定を更新

                Dim isUpdated As Boolean = False    'データ更新フラグ
                Dim zaiSystemInfoRow As DataRow = m_ZaiSystemInfoDS.Tables("M_ZaiSystemInfo").Rows(0)

                '【財務】０円入力を許可
                If m_ZaiSystemInfoDS.Tables("M_ZaiSystemInfo").Columns.Contains("ShiwakeKingakuZeroInputKbn") Then
                    ' The column stores the Boolean of the Kbn1 option, matching how Load read it
                    ' with NBool.
                    zaiSystemInfoRow("ShiwakeKingakuZeroInputKbn") = optShiwakeKingakuZeroInputKbn1.Checked

                    isUpdated = True
                End If

                '【財務】マイナス金額入力を許可
                If m_ZaiSystemInfoDS.Tables("M_ZaiSystemInfo").Columns.Contains("ShiwakeKingakuMinusInputKbn") Then
                    zaiSystemInfoRow("ShiwakeKingakuMinusInputKbn") = optShiwakeKingakuMinusInputKbn1.Checked

                    isUpdated = True
                End If

                ' The DataSet goes back only when at least one of the two columns exists.
                If isUpdated Then
                    'データ更新
                    Dim zaiSystemInfoLogic As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmMachineSettingBusinessLogicGW()
                    Dim rtn As Integer = zaiSystemInfoLogic.UpdateShiwakeKingakuInputSetting(UserContext, m_ZaiSystemInfoDS)
                End If
            End If

            'フォームサイズの保存設定
            If optLastClosedSize.Checked = True Then
                ' LocalSettings.Save below persists this flag together with any position data held
                ' by that singleton.
                Framework.UI.LocalSettings.Instance.SetLastFormSize = True
            Else
                Framework.UI.LocalSettings.Instance.SetLastFormSize = False
            End If

            'LocalSettingの保存
            Framework.UI.LocalSettings.Instance.Save()

        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("環境設定の更新中にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Finally
            ' The dispose runs even after an error; m_ZaiSystemInfoDS is cleared so it is not
            ' reused after disposal.
            If m_ZaiSystemInfoDS IsNot Nothing Then
                m_ZaiSystemInfoDS.Dispose()
                m_ZaiSystemInfoDS = Nothing
            End If
        End Try

    End Sub

#End Region

#Region "uclFunctionControl_F12KeyDown F12キークリックイベント"

    ''' <summary>
    ''' Close raises the Closing event, so F12 saves all settings before the form goes away.
    ''' </summary>
    Private Sub uclFunctionControl_F12KeyDown() Handles uclFunctionControl.F12KeyDown
        Me.Close()
    End Sub

    Private Sub uclFunctionControl_SF12KeyDown() Handles uclFunctionControl.SF12KeyDown
        ' AllClose is asked to close every form tracked by FormController, not only this one.
        Framework.UI.FormController.Instance.AllClose()
    End Sub

#End Region

#Region "マウス設定ボタンクリックイベント"

    Private Sub MouseSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMouseSetting.Click
        Try
            ' Process.Start asks Windows to open the Control Panel mouse applet; a failure to
            ' start is shown as an error instead of escaping the handler.
            System.Diagnostics.Process.Start("control.exe", "main.cpl,,1")
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("マウス設定画面を開くことができません。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "画面設定ボタンクリックイベント"

    Private Sub ScreenSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScreenSetting.Click
        Try
            ' desk.cpl is the Windows display settings applet, started through the shell.
            System.Diagnostics.Process.Start("desk.cpl")
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("画面設定画面を開くことができません。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "ウィンドウ設定ボタンクリックイベント"

    Private Sub btnWindowSetting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWindowSetting.Click
        Try
            ' The Using block disposes the child after ShowDialog returns; Owner keeps it tied to
            ' this form while it is open.
            Using childForm As New frmCmmWindowBorderSizeChange
                childForm.Owner = Me
                Framework.UI.FormController.Instance.ShowDialog(childForm, Me, Nothing)
            End Using
        Catch ex As Exception
            Framework.UI.UIUtil.ShowErrorMessage("ウィンドウ設定画面を開くことができません。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

#Region "全画面初期化ボタンクリックイベント"

    Private Sub btnDefaultSize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDefaultSize.Click
        Try
            ' The message key selects a confirmation text, and only a Yes answer runs the reset.
            Dim rtn As DialogResult = Framework.UI.UIUtil.ShowMessage(UserContext, "Cmm_Con_AllDefaultSize", "", "", "", "", "", "")
            If rtn = DialogResult.Yes Then

                ' The side menu is closed before resizing and reopened afterwards, so its prior
                ' open state is remembered here.
                Dim isCloseSideMenu As Boolean = False
                'まず開かれてるサイドメニューを閉じる
                If Framework.UI.SideMenuController.IsShowSideMenu Then
                    isCloseSideMenu = True
                    Framework.UI.SideMenuController.CloseSideMenu()
                End If

                '全画面初期化
                Framework.UI.FormController.Instance.AllDefaultSize(Framework.UI.FormController.Instance.RootNode)

                '全画面初期化に伴って、フォームの初期位置もリセットする
                Framework.UI.LocalSettings.Instance.DefaultFormPosition()

                '初期化時にsidemenuのサイズ情報も更新する,もとに戻す。
                Dim businesslogic As New Jalnorex.Ixvorio.Common.UI.ServiceGateway.CmmSideMenuBusinessLogicGW()
                Dim _ds As Framework.Data.CmmSideMenuInfoData = businesslogic.GetSideMenuInfoData(Me.UserContext)
                ' The stored home size is cleared to DBNull only when exactly one
                ' M_CmmSideMenuInfo row exists; any other count skips the database update.
                If Not _ds Is Nothing AndAlso _ds.Tables("M_CmmSideMenuInfo").Rows.Count = 1 Then
                    _ds.Tables("M_CmmSideMenuInfo").Rows(0).Item("HomeSizeWidth") = DBNull.Value
                    _ds.Tables("M_CmmSideMenuInfo").Rows(0).Item("HomeSizeHeight") = DBNull.Value
                    businesslogic.UpdateSideMenuInfoData(Me.UserContext, _ds)
                End If

                If isCloseSideMenu Then
                    'サイドメニューを閉じてたならば再度開く
                    Framework.UI.SideMenuController.OpenSideMenu(UserContext, True)
                End If
                ' Activate returns focus to this form after the side menu reopens, before the
                ' completion message is shown.
                Me.Activate()

                Framework.UI.UIUtil.ShowMessage(UserContext, "Cmm_Inf_AllDefaultSizeEnd", "", "", "", "", "", "")
            End If
        Catch ex As Exception
            ' An error in any step leaves the earlier steps done, and the side menu closed if it
            ' had been open.
            Framework.UI.UIUtil.ShowErrorMessage("全画面初期化ボタン押下時にエラーが発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
    End Sub

#End Region

End Class
