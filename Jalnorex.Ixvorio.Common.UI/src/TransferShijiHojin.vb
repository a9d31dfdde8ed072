' A wizard page decides, on load, whether each of seven subsystem IDs can be carried over for a
' corporate client. A subsystem qualifies only when the parent wizard finds it in the held
' processing-category list and the access controller grants permission for its check box. Seven
' flags then set both the Checked and Enabled state of the boxes, with ischkControlFlg muting
' change events while that happens. Later user clicks are mapped to a subsystem ID and passed to
' RaiseCheckChange. ParentForm must be a frmCmmTransferWizard whose DataHolder is a
' TransferShijiDataHolder.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' 引き継ぎタイプである法人を担当
''' </summary>
''' <remarks></remarks>
Public Class TransferShijiHojin
    Inherits CmmTransferShijiBase
    
    ''' <summary>
    ''' Each flag is filled once in Load and copied to both Checked and Enabled, so at load a box is
    ''' either checked and editable or unchecked and locked.
    ''' </summary>
    Private ckZai As Boolean = False
    Private ckHts As Boolean = False
    Private ckKus As Boolean = False
    Private ckJgs As Boolean = False
    Private ckGsk As Boolean = False
    Private ckShz As Boolean = False
    Private ckHtt As Boolean = False

    ' コントロールのチェック状態を変更している（ユーザーの入力ではない）か否か
    Private ischkControlFlg As Boolean = False

    ''' <summary>
    ''' 得意先タイプ(個人or法人)の設定
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' <pre version="15.1" date="2011/06/29">
    ''' 新規作成  148918
    ''' </pre>
    ''' </history>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' ダミーメソッド
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' <pre version="16.1" date="2013/02/21">
    ''' 新規作成  157089  OWNER.vbのnamespaceがCommon.UIで存在しないため、警告が出る。なので、Common.UIでコンパイルを通すためにダミーメンバーを定義しておく
    ''' </pre>
    ''' </history>
    Public Sub DummyMethod()

    End Sub

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' <pre version="16.1.1" date="2013/06/12">
    ''' バグ対応    160112    前回作成種類について直近の履歴を表示していた不具合を修正
    ''' </pre>
    ''' </history>
    Private Sub TransferShijiHojin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '-------------------------------------------------------------------
        '引き継ぐ処理区分が選択できるか判断する

        'ユーザ情報
        Dim cntuserinfo As UserContextData = CType(ParentForm, frmCmmTransferWizard).UserContext

        'アクセス権確認情報
        Dim chk As New AccessControllerInfoData

        '選択している科目間の処理区分がすべて含まれているか否か。
        'かつ、ユーザーがアクセス権を持っているか否か

        chk.UserID = cntuserinfo.User.UserID
        ' One AccessControllerInfoData is reused for every subsystem: UserID and FormID stay
        ' fixed, and only SubSystemID and ControlID are overwritten before each check.
        chk.FormID = Me.ParentForm.Name
        chk.SubSystemID = "Zai"
        chk.ControlID = chkZai.Name
        ' VB's And does not short-circuit, so HasPermission is always evaluated. For example, a
        ' listed subsystem without permission gives False And True = False, leaving chkZai
        ' unchecked and disabled.
        ckZai = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Zai") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        chk.SubSystemID = "Hts"
        chk.ControlID = chkHts.Name
        ckHts = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Hts") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        chk.SubSystemID = "Kus"
        chk.ControlID = chkKus.Name
        ckKus = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Kus") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        chk.SubSystemID = "Jgs"
        chk.ControlID = chkJgs.Name
        ckJgs = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Jgs") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        chk.SubSystemID = "Gsk"
        chk.ControlID = chkGsk.Name
        ckGsk = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Gsk") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        chk.SubSystemID = "Shz"
        chk.ControlID = chkShz.Name
        ckShz = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Shz") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        ' This must run after ckShz is computed and before the boxes are set. ckZai = True with
        ' ckShz = False turns chkShz checked and enabled even when its own permission check
        ' failed.
        If ckZai = True And ckShz = False Then
            '財務モジュールを使用する場合、消費税は引き継ぐ。
            ckShz = True
        End If

        chk.SubSystemID = "Htt"
        chk.ControlID = chkHtt.Name
        ckHtt = CType(ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Htt") And AccessController.Instance.HasPermission(cntuserinfo, chk).Valid

        '処理区分の有無及びアクセス権を確認し、
        'チェックの有無及び操作可否を設定する
        Me.ischkControlFlg = True
        ' The flag is raised before these calls because each Checked change fires CheckedChanged.
        ' Without it, every box the code sets would call RaiseCheckChange as if the user had
        ' clicked it.
        Call Me.checkdCheckBox()
        Call Me.enabledCheckBox()
        Me.ischkControlFlg = False


        'ヘルプボタン制御---------------------------------------------------------
        Try
            Framework.UI.HelpController.Instance.SetKinokyokaButton(Me.ParentForm, Me, cntuserinfo)
        Catch ex As Exception
            '機能拡張ボタンのパーツが実装されていないとエラーが発生するが、
            'エラーの場合も処理を継続するため、エラーを握りつぶす。
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString())
        End Try
        '-------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Returns the negation of bln: True gives False, and False gives True.
    ''' </summary>
    Private Function GetReciprocal(ByVal bln As Boolean) As Boolean
        If bln Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Pushes the stored flags into the boxes. Only boxes whose value actually changes raise
    ''' CheckedChanged.
    ''' </summary>
    Private Sub checkdCheckBox()

        chkZai.Checked = ckZai
        chkHts.Checked = ckHts
        chkKus.Checked = ckKus
        chkJgs.Checked = ckJgs
        chkGsk.Checked = ckGsk
        chkShz.Checked = ckShz
        chkHtt.Checked = ckHtt

    End Sub

    ''' <summary>
    ''' Uses the same flags as checkdCheckBox, so a subsystem that failed either test cannot be
    ''' ticked by the user afterwards.
    ''' </summary>
    Private Sub enabledCheckBox()

        chkZai.Enabled = ckZai
        chkHts.Enabled = ckHts
        chkKus.Enabled = ckKus
        chkJgs.Enabled = ckJgs
        chkGsk.Enabled = ckGsk
        chkShz.Enabled = ckShz
        chkHtt.Enabled = ckHtt

    End Sub

    ''' <summary>
    ''' One handler serves all seven boxes. The ID comes from the focused control (ActiveControl),
    ''' while the new state comes from sender. A click therefore reports the subsystem of the box
    ''' that has focus.
    ''' </summary>
    Private Sub JalnorexCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkZai.CheckedChanged, chkHts.CheckedChanged, chkKus.CheckedChanged, chkJgs.CheckedChanged, chkGsk.CheckedChanged, chkShz.CheckedChanged, chkHtt.CheckedChanged
        If Not Me.ischkControlFlg Then

            ' The cast assumes every wired sender is a check editor, which holds for the seven
            ' Handles entries.
            Dim chk As JalnorexCheckEditor = CType(sender, JalnorexCheckEditor)
            Dim ID As String
            If Me.ActiveControl Is chkZai Then
                ID = "Zai"
            ElseIf Me.ActiveControl Is chkHts Then
                ID = "Hts"
            ElseIf Me.ActiveControl Is chkKus Then
                ID = "Kus"
            ElseIf Me.ActiveControl Is chkJgs Then
                ID = "Jgs"
            ElseIf Me.ActiveControl Is chkGsk Then
                ID = "Gsk"
            ElseIf Me.ActiveControl Is chkShz Then
                ID = "Shz"
            ElseIf Me.ActiveControl Is chkHtt Then
                ID = "Htt"
            End If

            ' 処理区分変更
            Call RaiseCheckChange(ID, chk.Checked)

        End If

    End Sub

    '2011/09/16 データ保留中 Start
    '今後の新機能追加時に別様に処理するように分岐を追加する場所を明確にするため、ここに記述して残しておく。
    Private Sub BtnSettei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKusSettei.Click, btnHtsSettei.Click

        ' The Kus and Hts settings buttons take the same path: both call the wizard's F5 handler
        ' with no arguments, so nothing tells it which button was pressed.
        Dim wizard = CType(Me.ParentForm, frmCmmTransferWizard)
        Call wizard.JalnorexFunctionControl1_F5KeyDownChild()

    End Sub
    '2011/09/16 データ保留中 End

End Class
