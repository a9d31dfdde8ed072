' Menu form for special operations that opens other screens and runs the data migration for
' electronic filing. On load it reads the local type from the registry. It then shows, hides or
' disables the PC accounting controls by system kind, keeps a copy of the user context and
' disables the migration button where it cannot run. Each handler opens its target form and
' reports a failure to open with an error box. The PC accounting handlers run under the load-time
' context copy and restore the current context afterward.
Imports Infragistics.Win
Imports System.Collections.Generic
Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.Util
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Util
Imports ServiceGateway = Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Common = Jalnorex.Ixvorio.Common
''' <summary>
'''特別処理メニュー画面
''' </summary>
''' <remarks></remarks>
Public Class frmCmmSpecialShoriMenu
    Inherits MenuBase
#Region " 独自プロパティ "
    ''' <summary>
    ''' Copy of the user context taken once at load. The PC accounting handlers make it the active
    ''' context while their form opens.
    ''' </summary>
    Dim InitialUserContext As New UserContextData
    ''' <summary>ローカルタイプ</summary>
    Private myLocalType As FwkConst.LocalType
#End Region

#Region " 初期処理 "
    ''' <summary>
    '''　初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmSpecialShoriMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the "LocalType" value from the "SystemInfo" registry setting and converts it to
        ' the enum with CType.
        myLocalType = CType(RegUtil.GetSettingString("LocalType", "SystemInfo"), FwkConst.LocalType)
        ' Three outcomes. A client system hides the PC accounting group. The four office variants
        ' show it. Any other kind leaves the group as designed but disables its four buttons.
        Select Case (AccessController.Instance.isZaimu(Me.UserContext))
            Case FwkConst.ZaiSystemKbn.ClientZaimu
                Me.gpbPCkaikei.Visible = False
            Case FwkConst.ZaiSystemKbn.Zaimu, FwkConst.ZaiSystemKbn.ZaimuDss, FwkConst.ZaiSystemKbn.ZaimuDssCPack, FwkConst.ZaiSystemKbn.ZaimuDssORG
                Me.gpbPCkaikei.Visible = True
            Case Else
                '一般クライアントにPC会計データ取込機能を使えない
                Me.btnPckaikeiEditPackage.Enabled = False
                Me.btnPckaikeiSelectMasterPackage.Enabled = False
                Me.btnfrmPckaikeiShiwakeMapping.Enabled = False
                Me.btnPckaikeiGenponInputOutput.Enabled = False
        End Select
        ' Taken after the visibility checks and before any handler runs, so it holds the context
        ' the menu was opened with.
        Me.InitialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        ' OrElse stops at the first true test, so CheckDssDBConvert is only called when the menu
        ' is not in the cloud and the local type is neither ClientGeneral nor None.
        If AccessController.Instance.isCloud = True OrElse myLocalType = FwkConst.LocalType.ClientGeneral OrElse myLocalType = FwkConst.LocalType.None _
            OrElse CommonUIUtil.CheckDssDBConvert(Me.UserContext) Then
            Me.btnDssDataIko.Enabled = False
        End If
    End Sub
#End Region
#Region " イベント処理 "
    ''' <summary>
    ''' データ移行ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDateIko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDateIko.Click
        Try

            ' Opens the form whose ID is set on the button, passing no data holder. False means
            ' the form was not opened.
            Dim ret As Boolean = NextFormOpen(Me.btnDateIko.FormID, Nothing)
            If ret = False Then
                UIUtil.ShowErrorMessage("データ移行メニュー画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                Return
            End If
        Catch p5ex As Framework.Library.Pap05InvalidOperationException
            UIUtil.ShowErrorMessage("データ移行メニュー画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage("データ移行メニュー画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        Catch ex As Exception
            Throw New Pap05CommonUIException("データ移行メニュー画面を開くことができません。", ex)
        End Try
    End Sub
    ''' <summary>
    ''' SF12キー押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uclBaseFunction_SF12KeyDown() Handles uclBaseFunction.SF12KeyDown
        '終了処理
        FormController.Instance.AllClose()
    End Sub
    ''' <summary>
    ''' F12キー押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Me.Close()
    End Sub
    ''' <summary>
    ''' 顧問先CSVデータ出力・取込ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnKomonsakiDataInOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiDataInOut.Click
        ' First step picks one client with the fiscal year locked. The business kind comes from
        ' the client in the current context.
        Dim frm As New frmCmmKomonsakiSelect(Me)
        ''BusinessKbn
        frm.BusinessKbn = UserContext.Komonsaki.BusinessKbn

        ''MultiSelect
        frm.MultiSelect = False

        ''NendoEnabled
        frm.NendoEnabled = False

        ''HeaderGyomuName
        frm.HeaderGyomuName = "顧問先情報"

        ' Nothing for a DialogResult is its zero value, None, and it is overwritten at once.
        Dim ret As DialogResult = Nothing
        ret = FormController.Instance.ShowDialog(frm, Me)
        ''顧問先選択画面返りがキャンセルの場合処理を終了とする。
        If ret = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        ' The copy-select form and its data holder are built by name from Common2.UI.dll. A
        ' Nothing result throws Pap05InvalidOperationException, which this handler does not catch.
        Dim ccAsmName As String = "Common2.UI.dll"
        Dim cformName As String = "frmCmmKomonsakiCopySelect"
        Dim cfrm As FormBase
        cfrm = DirectCast(Framework.Library.InstanceUtil.CreateInstance2(ccAsmName, cformName), FormBase)

        If cfrm Is Nothing Then
            Throw New Pap05InvalidOperationException("クラス名 : " & cformName & " が見つかりませんでした。")
        End If
        Dim cholderName As String = "KomonsakiCopyDataHolder"
        Dim cholder As DataHolder = DirectCast(Framework.Library.InstanceUtil.CreateInstance2(ccAsmName, cholderName), DataHolder)
        If cholder Is Nothing Then
            Throw New Pap05InvalidOperationException("クラス名 : " & cholderName & " が見つかりませんでした。")
        End If
        ' The same holder goes to the copy-select dialog here and to NextFormOpen below. Whatever
        ' that dialog writes into it reaches the CSV screen.
        ret = FormController.Instance.ShowDialog(cfrm, Me, cholder)
        ''顧問先選択画面返りがキャンセルの場合処理を終了とする。
        If ret = Windows.Forms.DialogResult.Cancel Then
            Return
        End If
        Dim ret1 As Boolean = NextFormOpen(Me.btnKomonsakiDataInOut.FormID, cholder)
        If ret1 = False Then
            UIUtil.ShowErrorMessage("顧問先CSVデータ出力・取込画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            Return
        End If
    End Sub
    ''' <summary>
    ''' 会計パッケージ仕訳情報原本作成ボタンを押下した時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPckaikeiEditPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPckaikeiEditPackage.Click
        ' Saves a copy of the current context, then makes the load-time snapshot active with
        ' SubSystemID "Cmm". Because the snapshot object itself becomes UserContext, the "Cmm"
        ' value is written onto it and stays for later uses.
        Dim newUserContext As Framework.Data.UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Me.UserContext = Me.InitialUserContext
        Me.UserContext.SubSystemID = "Cmm"
        Try
            Dim genericDataHolder = New GeneralDataHolder()
            FormController.Instance.Open("frmPckaikeiEditPackage", Me, genericDataHolder)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("会計パッケージ仕訳情報原本作成画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
        ' Runs after the Try block whether the form opened or the error was shown, so the menu
        ' returns to the context it had before the click.
        Me.UserContext = newUserContext
    End Sub
    ''' <summary>
    ''' マスタ取込情報原本ボタンを押下した時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPckaikeiSelectMasterPackage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPckaikeiSelectMasterPackage.Click
        ' Same context swap as the package button: copy, switch to the snapshot with "Cmm", open,
        ' then restore at the end.
        Dim newUserContext As Framework.Data.UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Me.UserContext = Me.InitialUserContext
        Me.UserContext.SubSystemID = "Cmm"
        Try
            Dim genericDataHolder = New GeneralDataHolder()
            FormController.Instance.Open("frmPckaikeiMasterParamMapping", Me, genericDataHolder)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("マスタ取込情報原本作成画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
        Me.UserContext = newUserContext
    End Sub
    ''' <summary>
    ''' 仕訳データマッピング設定ボタンを押下した時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnfrmPckaikeiShiwakeMapping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfrmPckaikeiShiwakeMapping.Click
        ' Same swap and restore as the other PC accounting buttons, for the mapping setup form.
        Dim newUserContext As Framework.Data.UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Me.UserContext = Me.InitialUserContext
        Me.UserContext.SubSystemID = "Cmm"
        Try
            Dim genericDataHolder = New GeneralDataHolder()
            FormController.Instance.Open("frmPckaikeiShiwakeMapping", Me, genericDataHolder)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("仕訳データマッピング設定画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
        Me.UserContext = newUserContext
    End Sub
    ''' <summary>
    ''' PC会計データ取込情報原本出力・取込ボタンを押下した時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPckaikeiGenponInputOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPckaikeiGenponInputOutput.Click
        ' In the cloud without BCP the handler only informs the user. It returns before the
        ' context is touched.
        If (AccessController.Instance.isCloud = True AndAlso AccessController.Instance.BCPExists = False) Then
            UIUtil.ShowInfomationMessage("選択した機能は現在利用できません。" & vbCrLf & "利用するにはe-PAPクラウドの再セットアップをおこなってください。", MessageBoxButtons.OK, MessageBoxIcon.Information, False)
            Return
        End If

        ' Same swap to the snapshot with "Cmm" and restore afterward as the other PC accounting
        ' buttons.
        Dim newUserContext As Framework.Data.UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
        Me.UserContext = Me.InitialUserContext
        Me.UserContext.SubSystemID = "Cmm"
        Try
            Dim genericDataHolder = New GeneralDataHolder()
            FormController.Instance.Open("frmPckaikeiGenponInputOutput", Me, genericDataHolder)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("PC会計データ取込情報原本出力・取込画面を開くことができません。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
        End Try
        Me.UserContext = newUserContext
    End Sub
    Private Sub btnDssDataIko_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDssDataIko.Click
        '排他するシステムの確認
        Dim listData As List(Of Framework.Data.UserInfoResultData) = CommonUIUtil.CheckDssExclusion(Me.UserContext)

        If Not listData Is Nothing Then
            '排他するシステムが起動している場合

            '案内メッセージを生成するためのユーザーの文字列を作成する
            Dim strUser As String = ""
            ' Builds one line per user as "UserID：UserName", joined by CrLf. For example, users
            ' U1/N1 and U2/N2 give "U1：N1" CrLf "U2：N2".
            For Each userInfoData As Framework.Data.UserInfoResultData In listData

                If strUser <> "" Then
                    strUser += ControlChars.CrLf
                End If

                strUser = strUser & userInfoData.UserID & "：" & userInfoData.UserName

            Next

            '起動中の中間コア・電子申告を起動している旨のメッセージを表示
            UIUtil.ShowMessage(Me.UserContext, "Dss_DBConvertCheck2_Err", "1", strUser)
            Return
        Else
            ' Result codes: 0 means no conversion was needed, so nothing is shown. 1 means
            ' success, so a message is shown and the button is disabled. Any negative value shows
            ' the error box. Other positive values show nothing.
            Dim retValue As Integer = CommonUIUtil.ExecDssDBConvert(Me.UserContext)

            Select Case retValue
                Case 0
                    'DB変換不要
                Case 1
                    '正常終了
                    UIUtil.ShowMessage(Me.UserContext, "Dss_DBConvert_Inf")
                    ' Keeps the migration from being started again from this menu after it has
                    ' succeeded.
                    Me.btnDssDataIko.Enabled = False
                Case Is < 0
                    'エラー
                    UIUtil.ShowErrorMessage("電子申告関連データの移行処理に失敗しました。" + ControlChars.CrLf + ControlChars.CrLf + "左下のボタンより環境一覧を作成し、会計事務所の場合はテクニカルセンターに、顧問先の場合は会計事務所にお問い合わせください。", MessageBoxButtons.OK, MessageBoxIcon.Error, True)
            End Select
        End If


    End Sub

#End Region
End Class
