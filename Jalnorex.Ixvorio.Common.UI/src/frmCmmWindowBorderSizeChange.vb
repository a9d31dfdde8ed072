' Lets the user choose a thin or a default window border for the current Windows user by reading
' and writing the PaddedBorderWidth value under the WindowMetrics key. On load, the stored value
' picks which option button starts checked. The setting button writes "0" for thin or "-60" for
' default, then tells the user to log off or restart. The form then closes whether the write
' worked or not.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Microsoft.Win32
Imports Jalnorex.Ixvorio.Framework.UI

Public Class frmCmmWindowBorderSizeChange
    Inherits Ixvorio.Framework.UI.FormBase

    ''' <summary>
    ''' Key path under HKEY_CURRENT_USER, shared by load and save so both touch the same value.
    ''' </summary>
    Private Const m_TargetPath As String = "Control Panel\DeskTop\WindowMetrics"

    '***************************************************************************************************
    '画面ロード時の処理
    '***************************************************************************************************
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strStatus As String = ""

        Dim regtest As RegistryKey = Nothing

        Try
            ' Created when missing (Windows always has it; Mono's registry starts without it).
            regtest = Registry.CurrentUser.CreateSubKey(m_TargetPath)
            ' If the value is absent, the fallback "-60" converts to -60 and selects the default
            ' option, so only an exact zero selects thin. A non-numeric stored value makes CInt
            ' throw, which lands in the Catch.
            If CInt(regtest.GetValue("PaddedBorderWidth", "-60")) = 0 Then
                optThin.Checked = True
            Else
                optDefault.Checked = True
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("画面を開く処理でエラーが発生しました。" & vbNewLine & ex.ToString(), ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            If Not regtest Is Nothing Then
                regtest.Close()
            End If
        End Try

    End Sub

    '***************************************************************************************************
    '設定ボタン押下時の処理
    '***************************************************************************************************
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        Dim localType As FwkConst.LocalType
        Dim mesage As String

        Dim regTest As RegistryKey = Nothing
        Try
            'e-PAP用レジスタを読込み、リタイア起動・サーバー密結合・ローカル起動の判定用のLocalTypeとする
            localType = RegUtil.GetSettingInteger("LocalType", "SystemInfo")

            ' In VB, comparing an enum with Nothing compares it with zero. The logoff message
            ' therefore needs a remote flag of "1" and a nonzero LocalType; any other case gets
            ' the restart message.
            If AccessController.Instance.GetRemoteKbn(UserContext) = "1" AndAlso localType <> Nothing Then
                mesage = "変更を反映させるにはWindowsのログオフが必要です。" & vbNewLine
                mesage &= "現在使用しているアプリを全て終了させ、"

                If AccessController.Instance.isRemote() Then
                    mesage &= "e-PAPトップメニューで「F11:ログオフ」をおこなってください。"
                Else
                    mesage &= "Windowsのログオフをおこなってください。"
                End If
            Else
                mesage = "変更を反映させるにはWindowsの再起動が必要です。" & vbNewLine
                mesage &= "現在使用しているアプリを全て終了させ、Windowsの再起動をおこなってください。"
            End If

            ' Both branches open or create the key and write a string value; only the written
            ' value differs.
            If optThin.Checked Then
                regTest = Registry.CurrentUser.CreateSubKey(m_TargetPath)
                regTest.SetValue("PaddedBorderWidth", "0")
            Else
                regTest = Registry.CurrentUser.CreateSubKey(m_TargetPath)
                regTest.SetValue("PaddedBorderWidth", "-60")
            End If

            ' The message is shown only after the write succeeds; any failure goes to the Catch
            ' instead.
            UIUtil.ShowInfomationMessage(mesage, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False)

        Catch ex As Exception
            UIUtil.ShowErrorMessage("設定ボタン押下でエラーが発生しました。" & vbNewLine & ex.ToString(), ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        Finally
            If Not regTest Is Nothing Then
                regTest.Close()
            End If
            ' Closing in Finally means the form closes after success and after an error alike.
            Me.Close()
        End Try

    End Sub

    '***************************************************************************************************
    '終了ボタン押下時の処理
    '***************************************************************************************************
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
