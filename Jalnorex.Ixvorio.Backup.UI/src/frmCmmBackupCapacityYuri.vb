' Shows a confirmation dialog about backup capacity before a backup proceeds. On load it fetches
' the backup settings through the gateway logic. It closes itself at once with Success when no
' destination flag or capacity check applies. Otherwise it shows the chosen destination labels and
' the capacity scaled to B, KB, MB or GB. The outcome goes back to the caller through the status
' on the shared data holder: Success from OK, Cancel from End, and Fail when loading throws.
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

<Attribute.ClassVersion("10.0.4")> Public Class frmCmmBackupCapacityYuri
    Inherits FormBase

    '画面データ格納場所
    Public CmmBackupInfoData As CmmBackupInfoData
    ''' <summary>
    ''' Holds the dataset taken from CmmBackupInfoData on load; only the first row of its
    ''' CmmBackupInfo table is read.
    ''' </summary>
    Private CmmBackupInfoDS As New DataSet

    Private CmmBackupCapacityYuriLogic As New CmmBackupCapacityYuriLogicGW

    Dim PrvObjCommon As New CmmCommon

    Private Sub frmCmmBackupCapacityYuri_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strfukugou As String
        Dim frag As Double
        Dim intCount As Integer = 0

        Try

            CmmBackupInfoData = CmmBackupCapacityYuriLogic.GetCmmBackupCapacityYuriLogic(UserContext)

            CmmBackupInfoDS = CmmBackupInfoData.CmmBackupInfoDataDs

            ' An empty table makes drs(0) throw, and the Catch turns that into a Fail status.
            Dim drs As DataRow() = CmmBackupInfoDS.Tables("CmmBackupInfo").Select
            ' This null check comes before the conversions below; the capacity flag goes through
            ' CBool, which cannot convert DBNull.
            If Not (IsDBNull(drs(0)("BackupSakiHirobaChk")) AndAlso IsDBNull(drs(0)("BackupSakiYuriChk"))) AndAlso Not IsDBNull(drs(0)("BackupCapacityChk")) Then
            Else
                CType(DataHolder, DorveraBackupDataHolder).Status = FormStatus.Success
                Me.Close()
                Exit Sub
            End If

            ' Continues only when at least one destination flag reads true through NBool and the
            ' capacity check flag is true; in every other case the dialog is skipped with Success.
            If Not (Not Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(drs(0)("BackupSakiHirobaChk")) AndAlso Not Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(drs(0)("BackupSakiYuriChk"))) AndAlso CBool(drs(0)("BackupCapacityChk")) Then
            Else
                CType(DataHolder, DorveraBackupDataHolder).Status = FormStatus.Success
                Me.Close()
                Exit Sub
            End If

            lblYuri2.Visible = False
            lblHiroba.Visible = False

            If Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(drs(0)("BackupSakiYuriChk")) Then
                lblYuri2.Visible = True
            End If
            If Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(drs(0)("BackupSakiHirobaChk")) Then
                lblHiroba.Visible = True
            End If

            frag = CLng(drs(0)("YurBackupCapacity"))
            intCount = 0


            ' Divides by 1000 at most three times, so 2,400,000 becomes 2.4 after two passes and
            ' shows as 2MB, while values of 1000 GB or more stay in GB.
            While intCount < 3

                ' 小数点をつくってしまった場合、ループを抜ける。
                If frag < 1000 Then
                    Exit While
                End If

                frag /= 1000
                intCount += 1
            End While

            Select Case intCount
                Case 0
                    strfukugou = "B"
                Case 1
                    strfukugou = "KB"
                Case 2
                    strfukugou = "MB"
                Case 3
                    strfukugou = "GB"
            End Select

            ' The "0" format rounds to a whole number, dropping the fraction left by the
            ' divisions.
            lblCapacity.Text = frag.ToString("0")
            lblCapacity.Text &= strfukugou

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "") '例外発生時、ログ書き込み
            ' Fail tells the caller that loading broke, which it can tell apart from the user's
            ' Cancel.
            CType(DataHolder, DorveraBackupDataHolder).Status = FormStatus.Fail
            Me.Close()
        End Try

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CType(DataHolder, DorveraBackupDataHolder).Status = FormStatus.Success
        Me.Close()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        CType(DataHolder, DorveraBackupDataHolder).Status = FormStatus.Cancel
        Me.Close()
    End Sub

End Class
