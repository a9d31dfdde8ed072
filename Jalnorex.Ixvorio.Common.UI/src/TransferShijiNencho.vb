' Shows the wizard step that offers the Nen and Hcs subsystems as checkboxes, for a host form that
' must be a frmCmmTransferWizard. On Load, each subsystem counts as available only if
' IsUseSubSystemKomons finds it in the data holder's ShoriKbnCollectionList and the
' AccessController grants permission. Unlike a gated check, both are evaluated every time. Each
' box is then checked and enabled to match, with ischkControlFlg suppressing change reports. Later
' user changes go through RaiseCheckChange. A settings button hands control to the wizard's F5
' handler.
Imports Jalnorex.Ixvorio.Framework.UI

Public Class TransferShijiNencho
    Inherits CmmTransferShijiBase

    ''' <summary>
    ''' 年末調整を使用するか
    ''' </summary>
    ''' <remarks></remarks>
    Private ckNen As Boolean = False

    ''' <summary>
    ''' 支払調書を使用するか
    ''' </summary>
    ''' <remarks></remarks>
    Private ckHcs As Boolean = False

    ''' <summary>
    ''' チェックコントロール変更フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private ischkControlFlg As Boolean = False

    Public Sub DummyMethod()
        '処理なし
    End Sub

    ''' <summary>
    ''' 画面初期表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TransferShijiNencho_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The casts here and below assume the host is a frmCmmTransferWizard with a
        ' TransferShijiDataHolder; any other host throws.
        Dim userContextData As Framework.Data.UserContextData = CType(Me.ParentForm, frmCmmTransferWizard).UserContext

        '使用サブシステムコンポーネント
        Dim aciData As New Framework.Data.AccessControllerInfoData
        aciData.UserID = userContextData.User.UserID
        aciData.FormID = Me.ParentForm.Name

        ' Both permission checks share one aciData; only SubSystemID and ControlID are overwritten
        ' between them.
        aciData.SubSystemID = "Nen"
        aciData.ControlID = chkNen.Name
        'チェックボックス活性非活性
        ckNen = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons( _
        CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, _
        "Nen") _
         And AccessController.Instance.HasPermission(userContextData, aciData).Valid

        ' As with Nen, VB's And evaluates both sides, so permission is checked even when the
        ' subsystem is absent.
        aciData.SubSystemID = "Hcs"
        aciData.ControlID = chkHcs.Name
        'チェックボックス活性非活性
        ckHcs = CType(Me.ParentForm, frmCmmTransferWizard).IsUseSubSystemKomons( _
        CType(CType(Me.ParentForm, FormBase).DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, _
        "Hcs") _
         And AccessController.Instance.HasPermission(userContextData, aciData).Valid
        ' Setting Checked and Enabled under this flag keeps the CheckedChanged handler from
        ' forwarding these changes. The flag is cleared right after.
        ischkControlFlg = True
        checkdCheckBox()
        enabledCheckBox()
        ischkControlFlg = False

        'KINOKYOKAボタンの表示
        Try
            ' Errors from the help button setup are logged at INFO and swallowed, so loading
            ' continues.
            HelpController.Instance.SetKinokyokaButton(Me.ParentForm, Me, userContextData)
        Catch ex As Exception
            'ログ出力対象とする
            Framework.Library.Logger.Instance.WriteLine(Framework.Library.LogLevel.INFO, ex.ToString)
        End Try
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
    ''' チェックボックス状態設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub checkdCheckBox()
        ' A subsystem that is available starts ticked; one that is not starts unticked.
        Me.chkNen.Checked = ckNen
        Me.chkHcs.Checked = ckHcs

    End Sub

    ''' <summary>
    ''' チェックボックス活性非活性
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub enabledCheckBox()
        ' The same flags drive Enabled, so an unavailable subsystem stays unticked and cannot be
        ' changed.
        Me.chkNen.Enabled = ckNen
        Me.chkHcs.Enabled = ckHcs


    End Sub

    ''' <summary>
    ''' チェックボックスチェック状態変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub JalnorexCheckEditor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNen.CheckedChanged _
    , chkHcs.CheckedChanged
        ' Events raised during Load, while the flag is True, are skipped.
        If Not ischkControlFlg Then
            Dim cmmCheckBox As JalnorexCheckEditor = CType(sender, JalnorexCheckEditor)
            Dim subSystemId As String
            ' The id is picked by which box has focus; the Checked value is read from sender.
            If Me.ActiveControl Is Me.chkNen Then
                subSystemId = "Nen"
            ElseIf Me.ActiveControl Is Me.chkHcs Then
                subSystemId = "Hcs"
            End If
            Me.RaiseCheckChange(subSystemId, cmmCheckBox.Checked)
        End If
    End Sub

    ''' <summary>
    ''' The button defers entirely to the wizard, calling the same routine as the F5 child key
    ''' handling.
    ''' </summary>
    Private Sub BtnSettei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNenSettei.Click
        Dim pForm As frmCmmTransferWizard = CType(Me.ParentForm, frmCmmTransferWizard)
        pForm.JalnorexFunctionControl1_F5KeyDownChild()
    End Sub

End Class
