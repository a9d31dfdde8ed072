' Shows a dialog that collects a document name, a registrant and a comment for a backup and
' returns them through the shared DorveraBackupDataHolder. On load, the first row of the backup
' info dataset is read, and its two destination flags decide which fields are shown and enabled.
' The host name is pre-filled as the registrant. OK checks the name, writes RetData1 to RetData3
' and sets Status 0, and Cancel sets Status 1. Any exception sets Status 2 and closes the form, so
' the caller must set DataHolder to a DorveraBackupDataHolder whose table has a row.
Imports System.Net
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute


<ClassVersionAttribute("1.5.7")> Public Class frmCmmDorveraBackupFileInfoSettei
    Inherits FormBase

#Region "メンバー変数"
    ''' <summary>
    ''' Default text placed in txtDocument on load; the user may overwrite it before pressing OK.
    ''' </summary>
    Dim Document As String = "e－PAPバックアップデータ"
    '汎用処理
    Private commonAction As New CommonAction()
    Private PrvObjCommon As New CmmCommon()
#End Region

#Region "メソッド"

#Region "Form_Load"
    ''' <summary>
    ''' Form_Loadイベント処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmCmmDorveraBackupFileInfoSettei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vCmmBackupInfoData As CmmBackupInfoData
        Dim mDataRow As DataRow()
        Try
            'ホスト名取得
            Dim vEsyoan As String = Dns.GetHostName()

            '参照して代入
            '文書名
            Me.txtDocument.Text = Document
            '登録者
            Me.txtEnter.Text = vEsyoan

            ' DataHolder must be a DorveraBackupDataHolder, or the cast throws here.
            vCmmBackupInfoData = CType(DataHolder, DorveraBackupDataHolder).BackupInfoData
            ' Select() with no filter returns every row, but only row 0 is used; an empty table
            ' makes mDataRow(0) throw, which the Catch turns into Status 2.
            mDataRow = vCmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select()

            ' Defaults are reset first, then both flags are tested independently; if both are set,
            ' the Hiroba block runs last and its LengthAsByte = True wins.
            Me.lblCommentName.Visible = False
            Me.txtCommentName.Visible = False
            Me.lblEnter.Enabled = True
            Me.txtEnter.Enabled = True
            Me.txtDocument.MaxLength = 100
            '移行先がゆりかごバックアップの場合
            If NullReplace.NBool(mDataRow(0)("BackupSakiYuriChk")) = True Then
                Me.lblCommentName.Visible = True
                Me.txtDocument.LengthAsByte = False
            End If
            '移行先がひろばバックアップの場合
            If NullReplace.NBool(mDataRow(0)("BackupSakiHirobaChk")) = True Then
                Me.txtDocument.LengthAsByte = True
                Me.txtCommentName.Visible = True
                '処理区分が自動バックアップであった場合
                If (Not vCmmBackupInfoData.ShoriKbn Is Nothing AndAlso vCmmBackupInfoData.ShoriKbn.Trim.ToUpper.Equals("AUTOBACKUP")) Then
                    Me.txtCommentName.Text = "自動バックアップ"
                Else
                    Me.txtCommentName.Text = "一括バックアップ"
                End If
                ' For Hiroba the registrant is blanked and disabled, so OK returns an empty
                ' RetData2.
                Me.lblEnter.Enabled = False
                Me.txtEnter.Text = ""
                Me.txtEnter.Enabled = False
            End If

            ' Column index 3 of the first row, with nulls converted by NullChangestr, becomes the
            ' label text that OK returns when the Hiroba flag is off.
            Me.lblCommentName.Text = commonAction.NullChangestr(mDataRow(0)(3))

            ' Status 1 is preset here, so closing the window without pressing OK reports the same
            ' result as Cancel.
            CType(DataHolder, DorveraBackupDataHolder).Status = 1
            Me.Activate()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            '例外が発生した際のログ書く
            Call PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing
            ' Status 2 tells the caller the dialog failed rather than being cancelled.
            CType(DataHolder, DorveraBackupDataHolder).Status = 2
            Me.Close()

        Finally
            vCmmBackupInfoData = Nothing
            mDataRow = Nothing
        End Try
    End Sub
#End Region

#Region "btnOK_Click"
    ''' <summary>
    ''' btnOK_Click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim vCmmBackupInfoData As CmmBackupInfoData
        Dim CBIL As New CmmBackupInfoLogicGW
        Dim mDataRow As DataRow()

        '照会用変数宣言
        Dim messageInfo As MessageInfoData
        Dim MessageInfoLogicGW As New FwkMessageInfoLogicGW()
        messageInfo = New MessageInfoData()
        Try
            ' Both tests reject only an empty string; a name of spaces passes.
            If Me.txtDocument.Text.Length = 0 Or Me.txtDocument.Text = "" Then
                '文字入力チェック“文書名（YBFI_ERR_001)”
                messageInfo = MessageInfoLogicGW.GetMessageInfo(UserContext, "YBFI_ERR_001", "", "", "", "", "", "")
                UIUtil.ShowErrorMessage(messageInfo.MessageContents, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Me.txtDocument.Focus()
                Exit Sub
            End If
            vCmmBackupInfoData = CType(DataHolder, DorveraBackupDataHolder).BackupInfoData
            mDataRow = vCmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Select()

            CType(DataHolder, DorveraBackupDataHolder).RetData1 = Me.txtDocument.Text
            CType(DataHolder, DorveraBackupDataHolder).RetData2 = Me.txtEnter.Text
            ' The flag is read again from the dataset instead of from control visibility, choosing
            ' the editable text box for Hiroba and the label otherwise.
            If NullReplace.NBool(mDataRow(0)("BackupSakiHirobaChk")) = True Then
                CType(DataHolder, DorveraBackupDataHolder).RetData3 = Me.txtCommentName.Text
            Else
                CType(DataHolder, DorveraBackupDataHolder).RetData3 = Me.lblCommentName.Text
            End If
            ' Status 0 is set only after all three RetData values are written, so the caller sees
            ' a complete result.
            CType(DataHolder, DorveraBackupDataHolder).Status = 0
            Me.Close()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            '例外が発生した際のログ書く
            Call PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing
            CType(DataHolder, DorveraBackupDataHolder).Status = 2
            Me.Close()

        Finally
            CBIL = Nothing
            MessageInfoLogicGW = Nothing
            messageInfo = Nothing
            vCmmBackupInfoData = Nothing
            mDataRow = Nothing
        End Try
    End Sub
#End Region

#Region "btnCancel_Click"
    ''' <summary>
    ''' btnCancel_Click
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Same status as the load default, marking the dialog as cancelled.
        CType(DataHolder, DorveraBackupDataHolder).Status = 1
        Me.Close()

    End Sub
#End Region

#End Region
End Class
