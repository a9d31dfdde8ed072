Option Explicit On

Imports System.Text.RegularExpressions

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

<ClassVersionAttribute("1.5.2")> _
Partial Public Class frmCmmDorveraIDPasswordInput
    Inherits FormBase

    ''' <summary>
    ''' Holder shared with the caller. Load casts the form's DataHolder into it, and each handler
    ''' reads row 0 of its backup-info table and writes Status and the returned values back into it.
    ''' </summary>
    Private YuriBakDH As DorveraBackupDataHolder    'データホルダー
    Private commonAction As New CommonAction
    ''' <summary>
    ''' Used here only to log caught exceptions.
    ''' </summary>
    Private PrvObjCommon As New CmmCommon

    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region "イベントプロシージャ"
    ''' <summary>
    ''' Load fills the form from the stored row and then sets Status to 1, so a form closed any way
    ''' other than through OK still reports 1. Any failure here shows a generic error, logs the
    ''' exception, sets Status to 2 and closes the form.
    ''' </summary>
    Private Sub frmCmmDorveraIDPasswordInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim aryDr() As DataRow

        Try
            YuriBakDH = CType(Me.DataHolder, DorveraBackupDataHolder)
            aryDr = YuriBakDH.BackupInfoData.CmmBackupInfoDataDs.Tables(0).Select
            SetForm()
            txtPassword.Format = "H"
            YuriBakDH.Status = 1

            ' フォーカスの設定
            Activate()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing

            ' Status 2 marks a failure, distinct from the 1 set during Load and the 0 set by a
            ' successful OK.
            YuriBakDH.Status = 2
            Close()
        Finally
            aryDr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' OK validates the ID and password for the destination the row selects, optionally stores
    ''' them, and then hands them back through the holder.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strMsg As String = ""
        Dim commonLogic As New CmmBackupInfoLogicGW
        Dim dr As DataRow
        Dim work_folder As String
        Dim work_pass As String
        Dim msgInfo As New MessageInfoData
        Dim messageLogic As New FwkMessageInfoLogicGW

        Try
            ' Only the first row is used; an empty table throws here and ends in the catch with
            ' Status 2.
            dr = YuriBakDH.BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0)

            'Add Start 2023/03/08 広場用ロジック対応 EX:0029
            If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                ' When BackupSakiKbn is 2 the Hiroba boxes supply the pair; any other value uses
                ' the folder ID and password boxes.
                work_folder = txtHirobaID.Text
                work_pass = txtHirobaPassword.Text
            Else
                work_folder = txtFolderID.Text
                work_pass = txtPassword.Text
            End If
            'Add End   2023/03/08
            strMsg = ""
            ' Trim makes an all-space ID count as empty; the message key differs per destination.
            If work_folder.Trim.Length <= 0 Then
                If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                    msgInfo = messageLogic.GetMessageInfo(UserContext, "YIDPI_ERR_003", "", "", "", "", "", "")
                Else
                    msgInfo = messageLogic.GetMessageInfo(UserContext, "YIDPI_ERR_001", "", "", "", "", "", "")
                End If
                strMsg = msgInfo.MessageContents
            Else
                If NullReplace.NInt(dr("BackupSakiKbn")) <> 2 Then
                    ' Folder IDs must be one to six digits, matched without trimming: "012345"
                    ' passes, while "1234567", "12a" and " 123" fail. Hiroba IDs get no format
                    ' check.
                    Dim pattern As String = "^[0-9]{1,6}$"
                    Dim regex As New Regex(pattern)

                    If Not regex.IsMatch(work_folder) Then
                        strMsg = "フォルダIDには数字のみを入力してください。"
                    End If
                End If
            End If

            ' Either ID failure shows one message, moves focus to the active ID box and leaves the
            ' form open with Status unchanged.
            If strMsg.Trim.Length > 0 Then
                UIUtil.ShowErrorMessage(strMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, False)
                If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                    txtHirobaID.Focus()
                Else
                    txtFolderID.Focus()
                End If
                Exit Sub
            End If

            ' The password is compared to "" without trimming, so only a truly empty password is
            ' rejected.
            If work_pass = "" Then
                msgInfo = messageLogic.GetMessageInfo(UserContext, "YIDPI_ERR_002", "", "", "", "", "", "")
                UIUtil.ShowErrorMessage(msgInfo.MessageContents, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, False)
                If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                    txtHirobaPassword.Focus()
                Else
                    txtPassword.Focus()
                End If
                Exit Sub
            End If

            ' Storing is opt-in. When the box is unchecked, the pair is returned for this run only
            ' and the row keeps its old values.
            If chkPasswordEntry.Checked Then

                'Update Start 2023/03/06 広場用ロジック対応 EX:0029
                If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
                    ' The flag "1" is what SetForm checks to prefill these boxes next time.
                    ' DataRow name lookup ignores case when unambiguous, so "idpasswordkbn" below
                    ' matches the "IDPasswordKbn" read in SetForm.
                    dr("HirobaIDPasswordKbn") = "1"
                    dr("HirobaUserID") = work_folder
                    dr("HirobaPassword") = work_pass
                Else
                    dr("idpasswordkbn") = "1"
                    dr("folderid") = work_folder
                    dr("password") = work_pass
                End If
                'Update End   2023/03/06

                YuriBakDH.BackupInfoData.CmmBackupInfoDataDs = dr.Table.DataSet
                ' The edited row's dataset is put back on the holder and the whole backup-info
                ' object is sent through the gateway. An exception here skips the return values
                ' and ends with Status 2.
                commonLogic.SetCmmBackupInfoLogic(UserContext, YuriBakDH.BackupInfoData)
            End If

            ' Status 0 tells the caller that RetData1 and RetData2 hold a validated ID and
            ' password.
            YuriBakDH.RetData1 = work_folder
            YuriBakDH.RetData2 = work_pass
            YuriBakDH.Status = 0
            Me.Close()


        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            ex = Nothing

            YuriBakDH.Status = 2
            Me.Close()
        Finally
            commonLogic = Nothing
            messageLogic = Nothing
            msgInfo = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Cancel sets Status 1, the same value Load set, and leaves RetData1 and RetData2 untouched.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        YuriBakDH.Status = 1
        Me.Close()
    End Sub
#End Region

#Region "プライベート"

    ''' <summary>
    ''' Shows one of two input sets according to BackupSakiKbn. lblPassword is shared by both
    ''' layouts and is moved to sit before whichever password box is visible.
    ''' </summary>
    Private Sub SetForm()
        Dim dr As DataRow = YuriBakDH.BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0)

        'Add Start 2023/03/06 広場用ロジック対応 EX:0029
        If NullReplace.NInt(dr("BackupSakiKbn")) = 2 Then
            lblFolderID.Visible = False
            txtFolderID.Visible = False
            txtPassword.Visible = False

            lblHirobaID.Visible = True
            txtHirobaID.Visible = True
            txtHirobaPassword.Visible = True

            lblPassword.Location = New System.Drawing.Point(40, 56)
            txtHirobaPassword.Location = New System.Drawing.Point(120, 56)

            ' Stored values are copied in only when the matching flag is 1; otherwise the boxes
            ' keep their designer contents.
            If NullReplace.NInt(dr("HirobaIDPasswordKbn")) = 1 Then
                txtHirobaID.Text = NullReplace.NStr(dr("HirobaUserID"))
                txtHirobaPassword.Text = NullReplace.NStr(dr("HirobaPassword"))
            End If
        Else
            lblFolderID.Visible = True
            txtFolderID.Visible = True
            txtPassword.Visible = True

            lblHirobaID.Visible = False
            txtHirobaID.Visible = False
            txtHirobaPassword.Visible = False

            lblPassword.Location = New System.Drawing.Point(80, 56)
            txtPassword.Location = New System.Drawing.Point(184, 56)

            If NullReplace.NInt(dr("IDPasswordKbn")) = 1 Then
                txtFolderID.Text = NullReplace.NStr(dr("FolderID"))
                txtPassword.Text = NullReplace.NStr(dr("Password"))
            End If
        End If
        'Add End   2023/03/06
    End Sub
#End Region

End Class
