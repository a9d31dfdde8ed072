' Shows the wizard step that offers the Nky and Nen subsystems as checkboxes, for a host form that
' must be a frmCmmTransferWizard. On Load, each subsystem counts as available only if the wizard's
' IsUseSubSystemKomons finds it in the data holder's ShoriKbnCollectionList and the
' AccessController grants permission. Nen is checked only when IsKyuyoDenSet is true; otherwise
' its box is hidden. Both boxes are then checked and enabled to match availability, with
' ischkControlFlg set so those changes are not reported. Later user changes go to the base class
' through RaiseCheckChange.
Imports Jalnorex.Ixvorio.Framework.UI

Public Class TransferShijiKyuyo
    Inherits CmmTransferShijiBase

    ''' <summary>
    ''' 給与計算を使用するか
    ''' </summary>
    ''' <remarks></remarks>
    Private ckNky As Boolean = False

    ''' <summary>
    ''' 年末調整を使用するか
    ''' </summary>
    ''' <remarks></remarks>
    Private ckNen As Boolean = False

    ''' <summary>
    ''' チェックコントロール変更フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private ischkControlFlg As Boolean = False

    ''' <summary>
    ''' 画面初期表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TransferShijiKyuyo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' ParentForm must be a frmCmmTransferWizard whose DataHolder is a TransferShijiDataHolder,
        ' or the casts in this method throw on load.
        Dim userContextData As Framework.Data.UserContextData = CType(Me.ParentForm, frmCmmTransferWizard).UserContext

        '使用サブシステムコンポーネント
        Dim aciData As New Framework.Data.AccessControllerInfoData
        aciData.UserID = userContextData.User.UserID
        aciData.FormID = Me.ParentForm.Name
        aciData.SubSystemID = "Nky"
        ' VB's And does not short-circuit, so HasPermission runs even when IsUseSubSystemKomons
        ' returns False.
        aciData.ControlID = chkNky.Name
        'チェックボックス活性非活性
        ckNky = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons( _
        CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, _
        "Nky") _
         And AccessController.Instance.HasPermission(userContextData, aciData).Valid

        '給与伝票の使用環境設定がある場合
        If CType(Me.ParentForm, frmCmmTransferWizard).IsKyuyoDenSet Then
            '年末調整
            aciData.SubSystemID = "Nen"
            ' The same aciData is reused, so UserID and FormID carry over and only the subsystem
            ' and control change.
            aciData.ControlID = chkNen.Name
            ckNen = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons( _
            CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, _
            "Nen") _
             And AccessController.Instance.HasPermission(userContextData, aciData).Valid
        Else
            '給与伝票の使用環境設定がない場合
            Me.chkNen.Visible = False
            ' A hidden Nen box stays unchecked and disabled, because both helper methods copy this
            ' False value.
            ckNen = False
        End If
        ' With the flag raised, the CheckedChanged events fired by the next two calls are ignored
        ' and nothing reaches RaiseCheckChange. Clearing it afterwards lets user clicks through.
        ischkControlFlg = True
        checkdCheckBox()
        enabledCheckBox()
        ischkControlFlg = False

        'KINOKYOKAボタンの表示
        Try
            ' A failure here is only logged at INFO, so the step still loads without the button.
            HelpController.Instance.SetKinokyokaButton(Me.ParentForm, Me, userContextData)
        Catch ex As Exception
            'ログ出力対象とする
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.INFO, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' チェックボックス状態設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub checkdCheckBox()
        ' Availability becomes the initial state: True gives a ticked box, False an unticked one.
        Me.chkNky.Checked = ckNky
        Me.chkNen.Checked = ckNen
    End Sub

    ''' <summary>
    ''' チェックボックス活性非活性
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub enabledCheckBox()
        ' Unavailable boxes are disabled as well as unticked, so the user cannot select them.
        Me.chkNky.Enabled = ckNky
        Me.chkNen.Enabled = ckNen
    End Sub

    ''' <summary>
    ''' チェックボックスチェック状態変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub JalnorexCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNky.CheckedChanged _
    , chkNen.CheckedChanged
        ' Changes made while ischkControlFlg is True, as during Load, are ignored.
        If Not ischkControlFlg Then
            Dim cmmCheckBox As JalnorexCheckEditor = CType(sender, JalnorexCheckEditor)
            Dim subSystemId As String
            ' The subsystem id comes from the focused control, not from sender; sender only
            ' supplies the new Checked value.
            If Me.ActiveControl Is Me.chkNky Then
                subSystemId = "Nky"
            ElseIf Me.ActiveControl Is Me.chkNen Then
                subSystemId = "Nen"
            End If
            Me.RaiseCheckChange(subSystemId, cmmCheckBox.Checked)
        End If
    End Sub

End Class
