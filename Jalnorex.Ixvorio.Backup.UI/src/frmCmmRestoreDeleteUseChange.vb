' Shows one backup-info row in a dialog as two yes/no choices and saves any changes made to them.
' Load fetches the data through the logic gateway and keeps both the data object and its first row
' in fields. It then maps the row's restore and delete flags onto two option groups. OK writes the
' chosen options back into that same row and sends the whole data object to the gateway. Any
' exception is shown as a generic message, logged, and the form is closed.
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

<ClassVersionAttribute("1.0.0")> _
Public Class frmCmmRestoreDeleteUseChange
    Inherits FormBase

    ''' <summary>
    ''' The same gateway instance serves both the read in Load and the save in btnOK, and it is
    ''' released when the form is disposed.
    ''' </summary>
    Private cmmRestoreDeleteUseChangeLogic As New CmmRestoreDeleteUseChangeLogicGW
    Private cmmBackupInfoData As CmmBackupInfoData
    ''' <summary>
    ''' This row belongs to a table inside cmmBackupInfoData, so edits made to it travel with the
    ''' object passed to the save call.
    ''' </summary>
    Private cmmBackupInfoDR As DataRow
    Private PrvObjCommon As New CmmCommon

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try
            ' OK処理（DB更新）
            '【操作】
            Dim tmpRestorationKbn As Boolean
            Dim tmpDeleteKbn As Boolean
            ' Index 0 maps to False and any other index maps to True, which mirrors the mapping
            ' used in Load.
            If optRestoreSelect.CheckedIndex = 0 Then
                tmpRestorationKbn = False
            Else
                tmpRestorationKbn = True
            End If
            ' The row is edited in place, so no separate copy needs to be built before the save
            ' call.
            cmmBackupInfoDR("RestorationKbn") = tmpRestorationKbn

            If optDeleteSelect.CheckedIndex = 0 Then
                tmpDeleteKbn = False
            Else
                tmpDeleteKbn = True
            End If
            cmmBackupInfoDR("DeleteKbn") = tmpDeleteKbn

            '【ビジネスロジックの呼び出し】
            cmmRestoreDeleteUseChangeLogic.SetCmmRestoreDeleteUseChangeLogic(UserContext,
                                                                            cmmBackupInfoData)

            '【画面クローズ】
            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ' A failure in either the flag mapping or the save skips the OK result, so the caller
            ' does not receive OK.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    Private Sub frmCmmRestoreDeleteUseChange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '############################################################
            '【１】ビジネスロジック（業務処理）の呼び出し
            '############################################################
            cmmBackupInfoData = cmmRestoreDeleteUseChangeLogic.GetCmmRestoreDeleteUseChangeLogic(UserContext)
            ' Only the first row is used; if the table is empty, Rows(0) throws and the Catch
            ' below closes the form with Cancel.
            cmmBackupInfoDR = cmmBackupInfoData.CmmBackupInfoDataDs.Tables("CmmBackupInfo").Rows(0)

            '############################################################
            '【２】コントロールのデータセット
            '############################################################
            If Not (NullReplace.NBool(cmmBackupInfoDR("RestorationKbn"))) Then
                Me.optRestoreSelect.CheckedIndex = 0
            Else
                Me.optRestoreSelect.CheckedIndex = 1
            End If

            If Not (NullReplace.NBool(cmmBackupInfoDR("DeleteKbn"))) Then
                Me.optDeleteSelect.CheckedIndex = 0
            Else
                Me.optDeleteSelect.CheckedIndex = 1
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            ' Reports Cancel to the caller when the data could not be loaded or shown.
            DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    Private Sub frmCmmRestoreDeleteUseChange_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed ' not Closed: Mono closes the dialog on btnOK's DialogResult before its Click runs

        cmmRestoreDeleteUseChangeLogic = Nothing

    End Sub

End Class
