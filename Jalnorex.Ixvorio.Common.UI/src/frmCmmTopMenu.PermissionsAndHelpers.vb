' Adds helper routines to the top menu form: a permission check for cloud installations, a
' launcher for the connection checker tool, the splash dialog, a data conversion wrapper and a
' per-subsystem permission query. The permission check opens frmCmmUserSettei only when four
' things hold: the installation is cloud, the user has management permission, the gateway reports
' insufficient permission and the check dialog returns OK. While the settings form is open,
' UserContext is switched to a dummy subsystem, and a saved copy is restored afterwards so the
' menu keeps its own context.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Library.CSV

Partial Public Class frmCmmTopMenu
    Inherits Jalnorex.Ixvorio.Framework.UI.MenuBase

#Region "権限をチェック「フレームワークパッケージで実装」"
    ''' <summary>
    ''' Each nested condition must hold before the settings screen opens; when any fails, control
    ''' falls through to detaching this handler from ShowTopMenu.
    ''' </summary>
    Private Sub CheckPermission()
        If AccessController.Instance.isCloud Then
            If AccessController.Instance.HasManagementPermission(Me.UserContext, Me.UserContext.User.UserID) Then
                Dim fwkgw As New FwkAccessControllerLogicGW
                If fwkgw.CheckPermissionNotEnough(Me.UserContext) Then
                    Dim dr As DialogResult = FormController.Instance.ShowDialog(New frmCmmUserPermissionCheck(), Me, Nothing)
                    If dr = DialogResult.OK Then

                        ' The context is reinitialized before the copy below is taken, so the
                        ' saved copy reflects the refreshed state rather than the pre-dialog one.
                        InitUserContext()

                        '新しいユーザーコンテキスト情報
                        Dim uc As UserContextData = FormController.Instance.Copy2NewUserContext(UserContext)

                        '子画面表示のためのダミー処理(ユーザコンテキストを書き換える)
                        UserContext.SubSystemID = "Cmm"
                        UserContext.SubSystemVersion = 0

                        ' The Finally restores the saved copy on every exit from this block,
                        ' including Exit Try and the rethrow below, so the dummy Cmm/0 values
                        ' never outlive the child form.
                        Try

                            ' A False result is handled like the two caught exception types below:
                            ' a message and no rethrow.
                            Dim ret As Boolean = Me.NextFormOpen("frmCmmUserSettei", Nothing)
                            If Not ret Then
                                UIUtil.ShowErrorMessage("ユーザID / パスワード設定画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                                Exit Try
                            End If

                        Catch ioe As Pap05InvalidOperationException
                            UIUtil.ShowErrorMessage("ユーザID / パスワード設定画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        Catch fne As IO.FileNotFoundException
                            UIUtil.ShowErrorMessage("ユーザID / パスワード設定画面を開けません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        Catch ex As Exception
                            ' Any other failure is wrapped and propagated; the Finally still
                            ' restores the context, but the RemoveHandler at the end of the method
                            ' is not reached.
                            Throw New Pap05CommonUIException("ユーザID / パスワード設定画面を開けません。", ex)
                        Finally
                            '新しいユーザーコンテキスト情報
                            UserContext = FormController.Instance.Copy2NewUserContext(uc)
                        End Try
                    End If
                End If
            End If
        End If
        ' Detaching here makes the check run at most once per subscription, on every path except
        ' the rethrow above.
        RemoveHandler Pap05Main.ShowTopMenu, AddressOf CheckPermission
    End Sub
#End Region

    Private Sub picSpeedChkTool_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSpeedChkTool.Click
        Dim exePath As String
        Dim toolDir As String = ""
        exePath = ""
        ' The tool location is the registered install folder plus a fixed relative folder and
        ' executable name.
        toolDir = RegUtil.GetSettingString("InstallPosition", "InstallInfo")
        Try
            toolDir = IO.Path.Combine(toolDir, "ePAPCloud\Tools\ePAPCloudConnectChecker")
            exePath = IO.Path.Combine(toolDir, "ePAPCloudConnectChecker.exe")
            Process.Start(exePath)
        Catch ex As Exception
            ' Any launch failure, such as a missing executable, is reported with the exception
            ' detail instead of propagating.
            UIUtil.ShowErrorMessage("e-PAPクラウド接続チェックツールを開くことができません。", ex, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try
    End Sub

    Private Sub ShowSplash()
        Using splash As New frmKaiseiSplash()
            ' Both names are the help path followed directly by spr, the subsystem ID and the
            ' version; for example, Cmm and 0 give sprCmm0.txt and sprCmm0.pdf.
            Dim helpFile2 As String = String.Format("{0}spr{1}{2}.txt", PathInfo.GetHelpChmPath(False), _
                                                           Me.UserContext.SubSystemID, Me.UserContext.SubSystemVersion)
            Dim helpFile3 As String = String.Format("{0}spr{1}{2}.pdf", PathInfo.GetHelpChmPath(False), _
                                                           Me.UserContext.SubSystemID, Me.UserContext.SubSystemVersion)
            ' ShowDialog blocks until the splash closes, after which Using disposes the form.
            splash.ShowDialog(Me.UserContext.SubSystemVersion, helpFile2, helpFile3, Me)
        End Using
    End Sub

#Region "データの変換処理"
    ''' <summary>
    ''' データの変換処理
    ''' </summary>
    ''' <remarks>Fwk_Komonsakiプログラムとの連携処理</remarks>
    Private Function ExecuteConvert() As Boolean

        ' Starts True, so only an exception from the conversion turns the result False.
        Dim success As Boolean = True

        Try

            'Fwk_Komonsakiプログラムのテーブルのデータに対して変換を行う。
            FwkKomonsakiUtil.ConvertTable3(Me.UserContext, Me)

        Catch ex As Exception
            success = False
            UIUtil.ShowErrorMessage("データの変換処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            ' The full exception text goes to the trace at CRITICAL while the user sees a generic
            ' message; the exception is not rethrown.
            Logger.Instance.WriteTrace(LogLevel.CRITICAL, ex.ToString())
        End Try

        Return success

    End Function
#End Region

#Region "サブシステムの権限があるかどうかを判定"
    Private Function HasSubSystemPermission(ByVal subSystemID As String) As Boolean
        Dim blnRet As Boolean = False
        Dim Caid As AccessControllerInfoData = New AccessControllerInfoData
        Caid.SubSystemID = subSystemID
        Caid.UserID = Me.UserContext.User.UserID
        ' The query carries the subsystem and the current user's ID, and its Valid flag becomes
        ' the return value.
        Dim permissionResult As AccessControllerInfoData = AccessController.Instance.HasPermission(Me.UserContext, Caid)
        blnRet = permissionResult.Valid
        ' InvalidReason is traced at INFO on every call, whether or not permission was granted.
        Logger.Instance.WriteTrace(LogLevel.INFO, permissionResult.InvalidReason)
        permissionResult = Nothing
        Return blnRet
    End Function
#End Region


End Class
