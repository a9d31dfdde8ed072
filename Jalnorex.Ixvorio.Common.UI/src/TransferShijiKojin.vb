' A wizard page lets the user choose which subsystems (Zai, Kkt, Koj, Gsk, Shz, Szk) a transfer
' includes. On load, each box is checked and enabled only when the parent wizard reports the
' subsystem in use for the data holder's ShoriKbnCollectionList and the access controller grants
' permission. Szk is decided by the wizard's IsValidUseSubSystem instead. User toggles are
' forwarded through RaiseCheckChange with a subsystem code, and a flag mutes forwarding while load
' sets the boxes. The parent form must be a frmCmmTransferWizard whose DataHolder is a
' TransferShijiDataHolder.
Imports Jalnorex.Ixvorio.Framework

Imports Jalnorex.Ixvorio.Framework.Data

Imports Jalnorex.Ixvorio.Framework.Library

Imports Jalnorex.Ixvorio.Framework.UI


Public Class TransferShijiKojin

    Inherits CmmTransferShijiBase

    ''' <summary>
    ''' Availability per subsystem, used for both Checked and Enabled of the matching box.
    ''' </summary>
    Private ckZai As Boolean = False
    Private ckKkt As Boolean = False
    Private ckKoj As Boolean = False
    Private ckGsk As Boolean = False
    Private ckShz As Boolean = False
    ''' <summary>
    ''' True only while load sets the boxes, so the CheckedChanged handler does not report those
    ''' changes.
    ''' </summary>
    Private ischkControlFlg As Boolean = False


    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub
    Private Sub TransferShijiKojin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The cast throws if the page is hosted by any other form type.
        Dim userContext As UserContextData = CType(Me.ParentForm, frmCmmTransferWizard).UserContext

        ' One info object is reused: UserID and FormID stay, while SubSystemID and ControlID are
        ' overwritten before each permission check.
        Dim enableInfo As AccessControllerInfoData = New AccessControllerInfoData

        enableInfo.UserID = userContext.User.UserID
        enableInfo.FormID = Me.ParentForm.Name
        enableInfo.SubSystemID = "Zai"
        enableInfo.ControlID = chkZai.Name
        ' VB And does not short-circuit, so HasPermission runs even when the subsystem is not in
        ' use.
        ckZai = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(DirectCast(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Zai") And _
                AccessController.Instance.HasPermission(userContext, enableInfo).Valid

        enableInfo.SubSystemID = "Kkt"
        enableInfo.ControlID = chkKkt.Name
        ckKkt = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(DirectCast(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Kkt") And _
                AccessController.Instance.HasPermission(userContext, enableInfo).Valid

        enableInfo.SubSystemID = "Koj"
        enableInfo.ControlID = chkKoj.Name
        ckKoj = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(DirectCast(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Koj") And _
                AccessController.Instance.HasPermission(userContext, enableInfo).Valid

        ' Comparison binds tighter than And, so this reads ckZai And (ckKoj = False). With ckZai
        ' True and ckKoj False, Koj becomes True and its box ends up checked and enabled.
        If ckZai And ckKoj = False Then
            ckKoj = True
        End If

        enableInfo.SubSystemID = "Gsk"
        enableInfo.ControlID = chkGsk.Name
        ckGsk = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(DirectCast(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Gsk") And _
                AccessController.Instance.HasPermission(userContext, enableInfo).Valid

        enableInfo.SubSystemID = "Shz"
        enableInfo.ControlID = chkShz.Name
        ckShz = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons(CType(DirectCast(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, "Shz") And _
                AccessController.Instance.HasPermission(userContext, enableInfo).Valid

        ' Same rule as for Koj: an available Zai forces Shz on.
        If ckZai And ckShz = False Then
            ckShz = True
        End If

        ' Szk is evaluated through the wizard's own check, not the ShoriKbnCollectionList plus
        ' permission pair.
        Dim IsUseSzk As Boolean = CType(Me.ParentForm, frmCmmTransferWizard).IsValidUseSubSystem("Szk", chkSzk.Name)
        ' Set before any box changes so none of the changes below raise RaiseCheckChange.
        ischkControlFlg = True

        checkdCheckBox()
        enabledCheckBox()

        chkSzk.Checked = IsUseSzk
        chkSzk.Enabled = IsUseSzk

        ' Cleared so later clicks by the user are forwarded.
        ischkControlFlg = False

        ' A failure while setting up the help button is logged and does not stop the load.
        Try
            Framework.UI.HelpController.Instance.SetKinokyokaButton(Me.ParentForm, Me, userContext)
        Catch ex As Exception
            Library.Logger.Instance.WriteLine(LogLevel.Exception, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Available subsystems start checked, unavailable ones unchecked.
    ''' </summary>
    Private Sub checkdCheckBox()
        chkZai.Checked = ckZai
        chkKkt.Checked = ckKkt
        chkKoj.Checked = ckKoj
        chkGsk.Checked = ckGsk
        chkShz.Checked = ckShz

    End Sub

    ''' <summary>
    ''' Unavailable subsystems cannot be ticked by the user.
    ''' </summary>
    Private Sub enabledCheckBox()
        chkZai.Enabled = ckZai
        chkKkt.Enabled = ckKkt
        chkKoj.Enabled = ckKoj
        chkGsk.Enabled = ckGsk
        chkShz.Enabled = ckShz

    End Sub

    ''' <summary>
    ''' The code is picked from the focused control, while the checked value comes from sender; if
    ''' none of the six boxes has focus, kbn stays Nothing.
    ''' </summary>
    Private Sub JalnorexCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkZai.CheckedChanged, chkKoj.CheckedChanged, chkKkt.CheckedChanged, chkGsk.CheckedChanged, chkShz.CheckedChanged, chkSzk.CheckedChanged

        If ischkControlFlg = False Then
            Dim ctl As Framework.UI.JalnorexCheckEditor = DirectCast(sender, Framework.UI.JalnorexCheckEditor)
            Dim kbn As String

            If Me.ActiveControl Is chkZai Then
                kbn = "Zai"
            ElseIf Me.ActiveControl Is chkKkt Then
                kbn = "Kkt"
            ElseIf Me.ActiveControl Is chkKoj Then
                kbn = "Koj"
            ElseIf Me.ActiveControl Is chkGsk Then
                kbn = "Gsk"
            ElseIf Me.ActiveControl Is chkShz Then
                kbn = "Shz"
            ElseIf Me.ActiveControl Is chkSzk Then
                kbn = "Szk"
            End If

            RaiseCheckChange(kbn, ctl.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Routes the button to the wizard's F5 handler so the button and the key act alike.
    ''' </summary>
    Private Sub btnKktSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKktSettei.Click
        Dim frm As frmCmmTransferWizard = CType(Me.ParentForm, frmCmmTransferWizard)
        frm.JalnorexFunctionControl1_F5KeyDown()

    End Sub

    ''' <summary>
    ''' Routes the button to the wizard's F6 handler.
    ''' </summary>
    Private Sub btnSzkSettei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSzkSettei.Click
        Dim frm As frmCmmTransferWizard = CType(Me.ParentForm, frmCmmTransferWizard)
        frm.JalnorexFunctionControl1_F6KeyDown()

    End Sub


#Region "デバッグ用スタブメソッド"

    ''' <summary>
    ''' デバッグ用スタブメソッド
    ''' </summary>
    ''' <remarks>Windows標準のフォームデザイナはオーバーロードしている場合、正しく機能しない事が多い為、見せかけのオーバーロードでデザイナの動作を正常に行わせる。</remarks>
    Public Overloads Sub DummyMethod()
    End Sub

#End Region

End Class
