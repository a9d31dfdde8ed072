' Keyboard settings screen backed by the shared FwkEPapInputControlData instance. On load, SetData
' copies its NumLock mode, fixed state, notice type, replacement flags and ten-key period
' replacement into radio buttons and check boxes. On closing, GetData copies the controls back,
' sets the licence expiry and saves. m_IsSettingData stays True while SetData fills the controls
' so the NumLock radio handler ignores those programmatic changes, and SetData calls
' SetEnableNumLockKeySettei itself before clearing the flag. When ePapInputControl.tmp is missing
' from the setting folder, only the Windows-default NumLock mode can be chosen.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports Jalnorex.Ixvorio.Framework.UI
Imports System.IO

Partial Public Class frmCmmKeyboardSettei
    Inherits FormBase

    ''' <summary>e-PAP入力制御・キーボード設定用ファイル名</summary>
    Private Const INSTALLED_FILE_NAME As String = "ePapInputControl.tmp"

#Region "変数"
    ''' <summary>データ設定中かを表します。</summary>
    Private m_IsSettingData As Boolean = True
#End Region

#Region "初期化処理"

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region "フォームロード"
    ''' <summary>
    ''' フォームロードを行います。
    ''' </summary>
    ''' <param name="sender">処理が呼び出された起因のオブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub frmCmmKeyboardSettei_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any exception is shown rather than rethrown, so the form still opens with whatever
        ' controls SetData had filled before failing, and m_IsSettingData may remain True.
        Try
            '画面の初期化を行う。
            SetData()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("画面起動時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' フォームを閉じる時の処理です。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmCmmKeyboardSettei_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saving happens on every close that raises FormClosing, including F12. The catch does
            ' not set e.Cancel, so the form closes even when saving fails.
            GetData()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("画面終了時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
#End Region

#End Region

#Region "オブジェクトイベント"
    ''' <summary>
    ''' NumLockキーの押下設定を設定します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub optNumLockSettei_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNumLockSettei0.CheckedChanged, optNumLockSettei2.CheckedChanged, optNumLockSettei1.CheckedChanged

        Try
            'データ設定中以外の場合
            If Not m_IsSettingData Then
                ' CheckedChanged fires both for the button losing its check and the one gaining
                ' it. Acting only when rdb.Checked is True runs the enable logic once per switch.
                Dim rdb As JalnorexRadioButton = DirectCast(sender, JalnorexRadioButton)
                'Checked
                If rdb.Checked Then
                    'NumLockキーの設定の有効・無効を切り替える
                    Me.SetEnableNumLockKeySettei()
                End If
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("NumLockの動作設定の選択状態切替時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' F12：終了時に押下が押下された時の処理
    ''' </summary>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Try
            ' Close raises FormClosing, which is where GetData saves the settings.
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("F12:終了が押下された時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    ''' <summary>
    ''' SF12：全終了時に押下が押下された時の処理
    ''' </summary>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        Try
            ' Exceptions from closing every form are reported the same way as F12.
            FormController.Instance.AllClose()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("SF12:全終了が押下された時に例外が発生しました。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub
#End Region

#Region "汎用処理"
    ''' <summary>
    ''' データを取得します。
    ''' </summary>
    Private Sub SetData()
        ' Each three-way setting falls back to its first option when the stored value matches no
        ' known case. For example, an unrecognised NumLockFixType checks optOnOffDisable0, so
        ' saving writes AlwaysON.
        Dim eaicd As FwkEPapInputControlData = FwkEPapInputControlData.Instance
        '0:Windows標準の動作にする
        If eaicd.NumLockSettingState = FwkEPapInputControlData.NumLockSettingStates.WindowsDefault Then
            optNumLockSettei0.Checked = True
            '１:オン／オフ状態の変更を無効にする
        ElseIf eaicd.NumLockSettingState = FwkEPapInputControlData.NumLockSettingStates.DisableOnOffChange Then
            optNumLockSettei1.Checked = True
            '2:オン／オフ状態の変更時に通知する
        ElseIf eaicd.NumLockSettingState = FwkEPapInputControlData.NumLockSettingStates.OnOffChangeNotice Then
            optNumLockSettei2.Checked = True
        Else
            optNumLockSettei0.Checked = True
        End If
        '常時オンの場合
        If eaicd.NumLockFixType = FwkEPapInputControlData.NumLockFixTypes.AlwaysON Then
            optOnOffDisable0.Checked = True
            '常時オフの場合
        ElseIf eaicd.NumLockFixType = FwkEPapInputControlData.NumLockFixTypes.AlwaysOFF Then
            optOnOffDisable1.Checked = True
        Else
            '既定は常時オン
            optOnOffDisable0.Checked = True
        End If
        'オンになったら通知する場合
        If eaicd.NumLockNoticeEventType = FwkEPapInputControlData.NumLockNoticeEventTypes.ON Then
            optOnOffTsuchi0.Checked = True
            'オフになったら通知する場合
        ElseIf eaicd.NumLockNoticeEventType = FwkEPapInputControlData.NumLockNoticeEventTypes.OFF Then
            optOnOffTsuchi1.Checked = True
            'オン／オフ両方通知する場合
        ElseIf eaicd.NumLockNoticeEventType = FwkEPapInputControlData.NumLockNoticeEventTypes.ONandOFF Then
            optOnOffTsuchi2.Checked = True
        Else
            '既定はオンになったら通知する
            optOnOffTsuchi0.Checked = True
        End If
        'NumLockキーの置き換えを利用する場合
        chkNumLockOkikaeSettei0.Checked = eaicd.IsUseNumLockReplace
        '右側コントロールキーの[F10]への置き換えを利用する場合
        chkAllSettei0.Checked = eaicd.IsUseRightControlKeyReplace
        'Windows標準の動作にする場合
        If eaicd.TenKeyPadPeriodKeyReplaceType = FwkEPapInputControlData.TenKeyPadPeriodKeyReplaceTypes.None Then
            ' This chain has no Else. If the stored value matches none of the three cases, no
            ' ten-key button is set here, and GetData then leaves the stored value as it was.
            optZaiShiwakeInputTenKeySettei0.Checked = True
            '[.]を[00]に置き換える場合
        ElseIf eaicd.TenKeyPadPeriodKeyReplaceType = FwkEPapInputControlData.TenKeyPadPeriodKeyReplaceTypes.Double0 Then
            optZaiShiwakeInputTenKeySettei1.Checked = True
            '[.]を[000]に置き換える場合
        ElseIf eaicd.TenKeyPadPeriodKeyReplaceType = FwkEPapInputControlData.TenKeyPadPeriodKeyReplaceTypes.Triple0 Then
            optZaiShiwakeInputTenKeySettei2.Checked = True
        End If
        ' This clears only the local reference; FwkEPapInputControlData.Instance is still read
        ' again in GetData.
        eaicd = Nothing

        Dim strINSTALLED_FILE_FULLPATH As String
        ' In a remote session the client machine's C drive is reached through the \\tsclient
        ' redirected share, so the file is looked for on the user's own PC rather than the server.
        If AccessController.Instance.isRemote = True Then
            strINSTALLED_FILE_FULLPATH = "\\tsclient\C\JalnorexSoftware\Setting\" & Common.UI.frmCmmKeyboardSettei.INSTALLED_FILE_NAME
        Else
            strINSTALLED_FILE_FULLPATH = "C:\JalnorexSoftware\Setting\" & Common.UI.frmCmmKeyboardSettei.INSTALLED_FILE_NAME
        End If

        ' With the file missing, mode 0 is forced even if another mode was loaded, and modes 1 and
        ' 2 cannot be chosen. So a stored DisableOnOffChange is shown as Windows default and is
        ' saved as WindowsDefault on close. The SetEnableNumLockKeySettei call that follows then
        ' disables both dependent group boxes too.
        If Not File.Exists(strINSTALLED_FILE_FULLPATH) Then
            optNumLockSettei0.Checked = True '0:Windows標準の動作にする
            optNumLockSettei1.Enabled = False
            optNumLockSettei2.Enabled = False
            chkNumLockOkikaeSettei0.Enabled = False
        End If

        '2:オン／オフ状態の変更時に通知するが選択されている場合
        '他のオブジェクトの有効・無効を切り替える
        Me.SetEnableNumLockKeySettei()
        'データ設定中フラグを下げる
        m_IsSettingData = False
    End Sub

    ''' <summary>
    ''' データを取得します。
    ''' </summary>
    Private Sub GetData()
        ' Copies control state back into the shared instance. In a group where no button is
        ' checked, the matching property keeps its previous value.
        Dim eaicd As FwkEPapInputControlData = FwkEPapInputControlData.Instance
        '0:Windows標準の動作にする
        If optNumLockSettei0.Checked Then
            eaicd.NumLockSettingState = FwkEPapInputControlData.NumLockSettingStates.WindowsDefault
            '1:オン／オフ状態の時にを無効にする
        ElseIf optNumLockSettei1.Checked Then
            eaicd.NumLockSettingState = FwkEPapInputControlData.NumLockSettingStates.DisableOnOffChange
            '2:オン／オフ状態の時に通知する
        ElseIf optNumLockSettei2.Checked Then
            eaicd.NumLockSettingState = FwkEPapInputControlData.NumLockSettingStates.OnOffChangeNotice
        End If
        'Disable?
        '常時オンの場合
        If optOnOffDisable0.Checked Then
            eaicd.NumLockFixType = FwkEPapInputControlData.NumLockFixTypes.AlwaysON
            '常時オフの場合
        ElseIf optOnOffDisable1.Checked Then
            eaicd.NumLockFixType = FwkEPapInputControlData.NumLockFixTypes.AlwaysOFF
        End If
        'タスクバーの通知
        'オンになったら通知する場合
        If optOnOffTsuchi0.Checked Then
            eaicd.NumLockNoticeEventType = FwkEPapInputControlData.NumLockNoticeEventTypes.ON
            'オフになったら通知する場合
        ElseIf optOnOffTsuchi1.Checked Then
            eaicd.NumLockNoticeEventType = FwkEPapInputControlData.NumLockNoticeEventTypes.OFF
            '両方通知する場合
        ElseIf optOnOffTsuchi2.Checked Then
            eaicd.NumLockNoticeEventType = FwkEPapInputControlData.NumLockNoticeEventTypes.ONandOFF
        End If
        'NumLockキーの置き換えを利用する場合
        eaicd.IsUseNumLockReplace = chkNumLockOkikaeSettei0.Checked
        '右側コントロールキーの[F10]への置き換えを利用する場合
        eaicd.IsUseRightControlKeyReplace = chkAllSettei0.Checked
        'Windows標準の動作にする場合
        If optZaiShiwakeInputTenKeySettei0.Checked Then
            eaicd.TenKeyPadPeriodKeyReplaceType = FwkEPapInputControlData.TenKeyPadPeriodKeyReplaceTypes.None
            '[.]を[00]に置き換える場合
        ElseIf optZaiShiwakeInputTenKeySettei1.Checked Then
            eaicd.TenKeyPadPeriodKeyReplaceType = FwkEPapInputControlData.TenKeyPadPeriodKeyReplaceTypes.Double0
            '[.]を[000]に置き換える場合
        ElseIf optZaiShiwakeInputTenKeySettei2.Checked Then
            eaicd.TenKeyPadPeriodKeyReplaceType = FwkEPapInputControlData.TenKeyPadPeriodKeyReplaceTypes.Triple0
        End If

        'ＮｕｍＬｏｃｋ動作設定のみライセンスチェック追加
        FwkEPapInputControlData.Instance.LicenceExpirationDate = AccessController.Instance.HasOptionLicence(UserContext, "Zai", "Ver27").ToKigen

        'パラメータファイルを保存
        eaicd.Save()
        ' Dispose is called only after Save has written the parameter file; the local reference is
        ' then cleared.
        eaicd.Dispose()
        eaicd = Nothing
    End Sub

    ''' <summary>
    ''' NumLockキーの押下設定を有効・無効にする
    ''' </summary>
    Private Sub SetEnableNumLockKeySettei()
        '1:オン／オフ状態の変更を無効にするかどうか
        Dim nukb As Boolean = False
        '2:オン／オフ状態の時に通知するかどうか
        Dim ramb As Boolean = False
        'オン／オフ状態の変更を無効にする場合
        If optNumLockSettei1.Checked Then
            ' Mode 1 enables the fixed-state group, the replace check box and both note labels.
            ' Mode 2 enables only the notice group. Mode 0 leaves every one of them disabled. For
            ' example, switching from mode 1 to mode 2 disables gpbOnOffDisable and enables
            ' gpbOnOffTsuchi without changing their checked buttons, so the hidden choices are
            ' still saved.
            nukb = True
            'オン／オフ状態の変更時に通知する場合
        ElseIf optNumLockSettei2.Checked Then
            ramb = True
        End If

        'オン／オフ状態の変更を無効にする項目を有効にする
        gpbOnOffDisable.Enabled = nukb
        'ＮｕｍＬｏｃｋキーの置き換えを利用する項目を有効にする
        chkNumLockOkikaeSettei0.Enabled = nukb
        'ＮｕｍＬｏｃｋキーの※が書かれている行を有効にする
        UIUtil.SetEnable(lblNumLockOkikaeSettei1, nukb, UIUtil.TextState.Normal)
        'ＮｕｍＬｏｃｋキーの※以降の文字列が書かれている行を有効にする
        UIUtil.SetEnable(lblNumLockOkikaeSettei2, nukb, UIUtil.TextState.Normal)
        'オン／オフ状態の変更時に通知する項目を有効にする
        gpbOnOffTsuchi.Enabled = ramb
    End Sub
#End Region

End Class
