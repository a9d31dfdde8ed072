Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI

''' <summary>
''' The members of the top menu that its other files call, and the handlers of its controls'
''' events, that no file of the first commit holds.
''' </summary>
Partial Public Class frmCmmTopMenu

#Region "Members called by the other files"
    ''' <summary>
    ''' Redraws the header for the top menu before each button's job: no client chosen, the
    ''' common subsystem.
    ''' </summary>
    Private Sub InitUserContext()
        Me.UserContext.SubSystemID = "Cmm"
        Me.UserContext.SubSystemVersion = 0
        Me.UserContext.Komonsaki = New KomonsakiSelectData()
        Me.uclBaseHeader.RedrawByContextData()
    End Sub

    ''' <summary>Shows the payment-records / year-end menu only where one of its subsystems is installed.</summary>
    Private Sub btnSupplyDisplay()
        Dim ids As New List(Of String) From {"Nen", "Hcs", "Nky"}
        Me.btnNenmatsuchosei.Visible = AccessController.Instance.IsSubSystemInstallMulti(Me.UserContext, ids)
    End Sub

    ''' <summary>Closes the conversion progress dialog.</summary>
    Private Sub CloseProgress()
        If PrgFrm IsNot Nothing Then
            PrgFrm.Close()
            PrgFrm = Nothing
        End If
    End Sub

    ''' <summary>The My Number management menu is usable with the My Number licence and function.</summary>
    Private Function ChkbtnMyNumKanri() As Boolean
        Return AccessController.Instance.HasMyNumberLicenceFuncPermission(Me.UserContext, Me.UserContext.User.UserID) = FwkConst.LicenceFuncPermissionKbn.Permitted
    End Function

    ''' <summary>
    ''' The My Number vault download. The vault is a service of the suite that this code has no
    ''' client for, so the request is only logged.
    ''' </summary>
    Private Sub MyNumberHokankoDownloadRequest()
        Logger.Instance.WriteTrace(LogLevel.INFO, "マイナンバー保管庫のダウンロード: 保管庫のサービスがありません。")
    End Sub

    ''' <summary>The program's database instance is set up: its connection setting is there.</summary>
    Private Function PAP05InstanceCheck() As Boolean
        Try
            Using conn As SqlConnection = Connection.Create("Pap05DB")
                Return Not String.IsNullOrEmpty(conn.ConnectionString)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>The database service is running: a connection opens.</summary>
    Private Function ServiceCheck() As Boolean
        Try
            Using conn As SqlConnection = Connection.Create("Pap05DB")
                conn.Open()
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Events no other file handles"
    ''' <summary>Another screen may change the form-replace setting, so it is read again.</summary>
    Private Sub frmCmmTopMenu_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Me.chkAlwaysReplaceForm2.Checked = Not LocalSettings.Instance.AlwaysReplaceForm
    End Sub

    ''' <summary>
    ''' A closed top menu leaves the shared ShowTopMenu event that its Load joined (the start
    ''' signs the user off when the program ends).
    ''' </summary>
    Private Sub frmCmmTopMenu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        RemoveHandler Pap05Main.ShowTopMenu, AddressOf CheckPermission
    End Sub

    ''' <summary>The top menu's online manual (a portal page), as the cloud edition's top (frmCmmCloudKigyoMenu) shows its own.</summary>
    Private Sub uclBaseFunction_F2KeyDown() Handles uclBaseFunction.F2KeyDown
        Try
            Call New DorveraUtil().onLineManual2(Me.UserContext, "CmmTop")
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページを表示できません。", ex)
        End Try
    End Sub

    ''' <summary>ログオフ: the user's sign-in ends and every screen closes, the top menu too (the program ends).</summary>
    Private Sub uclBaseFunction_F11KeyDown() Handles uclBaseFunction.F11KeyDown
        AccessController.Instance.SetLogOffInfo(Me.UserContext)
        FormController.Instance.AllLogOff()
    End Sub

    ''' <summary>閉じる: the top menu closes as by its close box (the program ends and the start signs the user off).</summary>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Me.Close()
    End Sub

    ''' <summary>Saves the "always open the wizard screen" choice (the setting holds its opposite).</summary>
    Private Sub chkAlwaysReplaceForm2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAlwaysReplaceForm2.CheckedChanged
        If LocalSettings.Instance.AlwaysReplaceForm = Not Me.chkAlwaysReplaceForm2.Checked Then Return
        LocalSettings.Instance.AlwaysReplaceForm = Not Me.chkAlwaysReplaceForm2.Checked
        LocalSettings.Instance.Save()
    End Sub

    Private Sub btnCmmDataTsushin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCmmDataTsushin.Click
        OpenCommonMenu(btnCmmDataTsushin.FormID, "データ通信画面を開けません。")
    End Sub

    Private Sub btnCmmMyNumberKanri_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCmmMyNumberKanri.Click
        OpenCommonMenu(btnCmmMyNumberKanri.FormID, "個人番号管理画面を開けません。")
    End Sub

    Private Sub btnCmmSpecialShori_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCmmSpecialShori.Click
        OpenCommonMenu(btnCmmSpecialShori.FormID, "特殊な処理画面を開けません。")
    End Sub

    Private Sub btnDssEtaxMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDssEtaxMenu.Click
        OpenCommonMenu(btnDssEtaxMenu.FormID, "電子申告画面を開けません。")
    End Sub

    ''' <summary>Opens a common menu as the other common buttons do (business category "C2").</summary>
    Private Sub OpenCommonMenu(ByVal formID As String, ByVal errorMessage As String)
        InitUserContext()
        Me.UserContext.Komonsaki.BusinessKbn = "C2"
        Try
            If NextFormOpen(formID) = False Then
                UIUtil.ShowErrorMessage(errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Pap05InvalidOperationException
            UIUtil.ShowErrorMessage(errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As System.IO.FileNotFoundException
            UIUtil.ShowErrorMessage(errorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw New Pap05CommonUIException(errorMessage, ex)
        End Try
    End Sub

    ''' <summary>The help of the top menu's items.</summary>
    Private Sub btnKoumokuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKoumokuHelp.Click
        Try
            Call New DorveraUtil().ShowFormHelp(Me.UserContext, Me.UserContext.User.UserID, Me.Name)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページを表示できません。", ex)
        End Try
    End Sub

    ''' <summary>Postcode, address and corporate number search (a portal page).</summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        ShowPortalPage(DorveraUtil.siteShuruiEnum.Link, "Search")
    End Sub

    ''' <summary>Payment and supply orders (a portal page).</summary>
    Private Sub btnSupplyOrder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSupplyOrder.Click
        ShowPortalPage(DorveraUtil.siteShuruiEnum.Link, "SupplyOrder")
    End Sub

    Private Sub picKaikeiHirobaPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picKaikeiHirobaPage.Click
        ShowPortalPage(DorveraUtil.siteShuruiEnum.Hiroba, "EntryPage")
    End Sub

    Private Sub picKaikeiHirobaLoungePage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picKaikeiHirobaLoungePage.Click
        ShowPortalPage(DorveraUtil.siteShuruiEnum.LOUNGE, "EntryPage")
    End Sub

    Private Sub ShowPortalPage(ByVal site As DorveraUtil.siteShuruiEnum, ByVal item As String)
        Try
            Dim util As New DorveraUtil()
            util.ShowWeb(util.GetWebMenuContext(Me.UserContext, site, "TopMenu", item), site)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("ページを表示できません。", ex)
        End Try
    End Sub
#End Region

End Class
