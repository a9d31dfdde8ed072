' Shows the backup drive recorded in the backup settings and lets the user choose a backup
' destination. The choice is saved back through the service gateway. The load handler must run
' first: it binds the shared data holder, fetches the settings dataset and keeps its first row.
' The Start and End handlers then edit that row or report the outcome. The outcome reaches the
' caller through the holder's result code: 0 means saved, 1 means cancelled or still open, and 2
' means a system error.
Imports System.Management

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.UI

<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.4")> _
Public Class frmCmmAllShoriSelect : Inherits FormBase

    ''' <summary>
    ''' Win32 call that classifies a drive path; load maps its codes 0–6 to the label text.
    ''' </summary>
    Private Declare Auto Function GetDriveType Lib "KERNEL32.DLL" ( _
    ByVal nDrive As String) As Integer

    ' instance of layer GW
    Private cmmAllShoriSelectLogic As New ServiceGateway.CmmAllShoriSelectLogicGW

    ' variables to hold data
    Private cmmBackupInfoData As Backup.Data.CmmBackupInfoData
    ''' <summary>
    ''' First row of the CmmBackupInfo table; load fills it, and Start edits it in place before
    ''' saving the whole dataset.
    ''' </summary>
    Private cmmBackupInfoDR As DataRow

    Private PrvObjCommon As New CmmCommon              'common class of menu
    Private PrvObjDataHolder As CommonBackupDataHolder 'data holder

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Try
            '外部記憶デバイス選択
            If optBackupSelect.CheckedIndex = 0 Then 'ゆりかご
                ' For option 0 with the BackupSakiHirobaChk flag set, the destination is stored as
                ' 2 rather than the index. Load maps 2 back to index 0, so the radio group only
                ' ever shows 0 for this case.
                If NBool(cmmBackupInfoDR.Item("BackupSakiHirobaChk")) = True Then
                    'あればお預かり登録
                    cmmBackupInfoDR.Item("BackupSakiKbn") = 2
                Else
                    cmmBackupInfoDR.Item("BackupSakiKbn") = optBackupSelect.CheckedIndex
                End If
            Else
                cmmBackupInfoDR.Item("BackupSakiKbn") = optBackupSelect.CheckedIndex
            End If

            'セーブ処理の呼び出し
            cmmAllShoriSelectLogic.SetCmmAllShoriSelectLogic(UserContext, cmmBackupInfoData)

            ' Result 0 marks a successful save; the caller reads it from the shared holder.
            PrvObjDataHolder.PrtIntResult = 0
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            '例外が発生した時の処理
            Call UIUtil.ShowErrorMessage( _
                "処理中にエラーが発生しました。", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error, False)

            'エラーログ出力
            Call PrvObjCommon.PubSubWriteLog(ex, String.Empty)

            'システムエラーをセット 
            PrvObjDataHolder.PrtIntResult = 2

            ' Closing here leaves DialogResult unset, so the caller must check the result code of
            ' 2 rather than the dialog result.
            Me.Close()
        End Try
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            ' Result 1 marks a cancel.
            PrvObjDataHolder.PrtIntResult = 1
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Call UIUtil.ShowErrorMessage(
                "処理中にエラーが発生しました。",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error, False)

            ' エラーログ出力
            Call PrvObjCommon.PubSubWriteLog(ex, String.Empty)

            ' システムエラーをセット 
            PrvObjDataHolder.PrtIntResult = 2
            Me.Close()
        End Try
    End Sub

    Private Sub frmCmmAllShoriSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        Dim StrDrive As String
        Dim StrTypeName As String = Nothing

        Try
            '共通項目を設定
            PrvObjDataHolder = DataHolder
            PrvObjDataHolder.PrtIntResult = 1

            'SELECT処理の呼び出し
            cmmBackupInfoData = cmmAllShoriSelectLogic.GetCmmAllShoriSelectLogic(UserContext)
            ' Assumes the gateway returns at least one row; an empty table throws, and the Catch
            ' block handles it.
            cmmBackupInfoDR = cmmBackupInfoData.CmmBackupInfoDataDs.Tables("CmmBackupInfo").Rows(0)

            'ドライブ情報を取得
            StrDrive = NStr(cmmBackupInfoDR.Item("BackupDrive"))

            ' Any return outside 0–6 leaves StrTypeName as Nothing, so the label shows only the
            ' drive in parentheses.
            Select Case GetDriveType(StrDrive)
                Case 0
                    StrTypeName = "不明なドライブ"
                Case 1
                    StrTypeName = "ルートディレクトリが存在しません"
                Case 2
                    StrTypeName = "リムーバブルディスク"
                Case 3
                    StrTypeName = "ハードディスク"
                Case 4
                    StrTypeName = "ネットワークドライブ"
                Case 5
                    StrTypeName = "CD-ROMドライブ"
                Case 6
                    StrTypeName = "RAMドライブ"
            End Select

            lblDeviceName.Text = StrTypeName & "(" & StrDrive & ")"

            'ゆりかごお預かり所の項目を設定
            If NInt(cmmBackupInfoDR.Item("BackupSakiKbn")) = 2 Then
                optBackupSelect.CheckedIndex = 0
            Else
                optBackupSelect.CheckedIndex = NInt(cmmBackupInfoDR.Item("BackupSakiKbn"))
            End If

            optBackupSelect.FocusedIndex = optBackupSelect.CheckedIndex

            ' The flag's text is converted to Boolean for this test. It chooses which of the two
            ' labels option 0 shows.
            If NStr(cmmBackupInfoDR.Item("BackupSakiYuriChk")) Then
                optBackupSelect.Items(0).DisplayText = "ゆりかごデータお預かり所"
            Else
                optBackupSelect.Items(0).DisplayText = "データお預かり所"
            End If

        Catch ex As Exception
            Call UIUtil.ShowErrorMessage(
                "処理中にエラーが発生しました。",
                MessageBoxButtons.OK,
                MessageBoxIcon.Error, False)
            'エラーログ出力
            Call PrvObjCommon.PubSubWriteLog(ex, String.Empty)
            'システムエラーをセット 
            PrvObjDataHolder.PrtIntResult = 2
            Me.Close()
        Finally
            ' Runs after both success and error, so the held result is left at 1 once loading
            ' ends unless a system error (2) was set, until Start or Close sets it again.
            If PrvObjDataHolder.PrtIntResult <> 2 Then
                PrvObjDataHolder.PrtIntResult = 1
            End If
        End Try
    End Sub

    Private Sub frmCmmAllShoriSelect_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Drops the gateway reference once the form has closed.
        cmmAllShoriSelectLogic = Nothing
    End Sub
End Class
