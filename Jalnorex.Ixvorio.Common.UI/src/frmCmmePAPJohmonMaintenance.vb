' Maintains the signed-in user's finger-vein registrations in ten numbered slots, each holding a
' stored vein value and an editable comment. On load the user's row is read into JohData,
' FingerinfoSet copies its comments into the text boxes and marks filled slots with 済, and
' FingerInfoUpdate writes the row's ten vein values plus the ten text-box comments back through
' FwkJomonLogicGW. Registration (Start) and verification (Test) write an XML parameter file,
' launch an external tool, wait for it to exit, then read its result code back from the same file.
' A radio button picks the slot and stays in step with the focused text box in both directions.
' Start, Test, the delete key and FingerInfoUpdate return early while JohData is Nothing.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports System.Xml.Serialization

''' <summary>
''' Slot n of the form maps to the n-th column pair of the first row in JohData:
''' Informationfingerveins and Comments for slot 1, Informationfingerveins2 and Comments2 for slot
''' 2, up to 10. FingerData is filled and read only inside Start.
''' </summary>
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("10.0.0")>
Public Class frmCmmePAPJohmonMaintenance

    ''' <summary>
    ''' 利用者基本
    ''' </summary>
    Private JohData As DataSet

    ''' <summary>
    ''' 指情報
    ''' </summary>
    Private FingerData As DataSet

#Region "フォーム イベント"

    ''' <summary>
    ''' Load order: read user settings, show ID and name, fetch the vein row, fill the slots, apply
    ''' the slot 1 comment rule, then select slot 1.
    ''' </summary>
    Private Sub frmCmmePAPJohmonMaintenance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Dim userSetteiLogic As New CmmUserSetteiBusinessLogicGW
        'ユーザ設定をDBから取得
        Dim uSData As UserSetteiData = userSetteiLogic.GetUserPasswordChange(Me.UserContext)
        ' Without user settings the load stops here, and JohData is never loaded; the handlers
        ' below then leave it alone.
        If uSData Is Nothing Then
            Exit Sub
        End If
        ' The ID comes from the user context, while the display name comes from the user settings
        ' just fetched.
        lblUserIDHyoji.Text = UserContext.User.UserID
        lblUserNameHyoji.Text = uSData.UserName


        Dim FingerLogic As New FwkJomonLogicGW

        ' The row is fetched by office ID and user ID. Everything after this reads Rows(0)
        ' directly, so the result is expected to hold at least one row.
        JohData = FingerLogic.SelectJomonInfo(UserContext, UserContext.JimushoID, UserContext.User.UserID)

        ' This must run before the check below, because it overwrites txtFingerInfo1 with the
        ' stored comment for slot 1.
        FingerinfoSet()

        ' Example: slot 1 holds vein data but its comment column is empty, so the comment box gets
        ' the user name, the slot is marked 済 and the row is saved at once. FingerInfoUpdate reads
        ' comments from the text boxes, so the name becomes slot 1's stored comment. If a comment
        ' already exists, nothing is saved here.
        If NullReplace.NStr(JohData.Tables(0).Rows(0).Item("Informationfingerveins")) > "" And JohData.Tables(0).Rows(0).Item("Comments").ToString = "" Then
            txtFingerInfo1.Text = uSData.UserName
            lblSumi1.Text = "済"
            FingerInfoUpdate()
        End If

        ' Slot 1 is the default selection. Focusing its text box also triggers the GotFocus
        ' handler, which re-checks the same radio button.
        optSelect1.Enabled = True
        optSelect1.Checked = True
        txtFingerInfo1.Focus()

    End Sub
    ''' <summary>
    ''' FingerInfoテーブルの更新
    ''' </summary>
    Private Sub FingerInfoUpdate()
        If JohData Is Nothing Then Exit Sub
        Dim userLogic As New FwkJomonLogicGW

        ' The vein values come from the row, but the comments come from the text boxes, not from
        ' the row's Comments columns. Each call therefore persists whatever text is in all ten
        ' boxes. The argument order is vein 1 to 10, then comment 1 to 10.
        userLogic.SetJomonInfo(UserContext, UserContext.JimushoID, UserContext.User.UserID, JohData.Tables(0).Rows(0).Item("Informationfingerveins").ToString, _
                               JohData.Tables(0).Rows(0).Item("Informationfingerveins2").ToString, JohData.Tables(0).Rows(0).Item("Informationfingerveins3").ToString, _
                               JohData.Tables(0).Rows(0).Item("Informationfingerveins4").ToString, JohData.Tables(0).Rows(0).Item("Informationfingerveins5").ToString, _
                               JohData.Tables(0).Rows(0).Item("Informationfingerveins6").ToString, JohData.Tables(0).Rows(0).Item("Informationfingerveins7").ToString, _
                               JohData.Tables(0).Rows(0).Item("Informationfingerveins8").ToString, JohData.Tables(0).Rows(0).Item("Informationfingerveins9").ToString, _
                               JohData.Tables(0).Rows(0).Item("Informationfingerveins10").ToString, Me.txtFingerInfo1.Text, Me.txtFingerInfo2.Text, _
                               Me.txtFingerInfo3.Text, Me.txtFingerInfo4.Text, Me.txtFingerInfo5.Text, Me.txtFingerInfo6.Text, _
                               Me.txtFingerInfo7.Text, Me.txtFingerInfo8.Text, Me.txtFingerInfo9.Text, Me.txtFingerInfo10.Text)
    End Sub
    Private Sub FingerinfoSet()
        ' DBNull.ToString returns an empty string, so a null comment column shows as an empty box.
        txtFingerInfo1.Text = JohData.Tables(0).Rows(0).Item("Comments").ToString
        txtFingerInfo2.Text = JohData.Tables(0).Rows(0).Item("Comments2").ToString
        txtFingerInfo3.Text = JohData.Tables(0).Rows(0).Item("Comments3").ToString
        txtFingerInfo4.Text = JohData.Tables(0).Rows(0).Item("Comments4").ToString
        txtFingerInfo5.Text = JohData.Tables(0).Rows(0).Item("Comments5").ToString
        txtFingerInfo6.Text = JohData.Tables(0).Rows(0).Item("Comments6").ToString
        txtFingerInfo7.Text = JohData.Tables(0).Rows(0).Item("Comments7").ToString
        txtFingerInfo8.Text = JohData.Tables(0).Rows(0).Item("Comments8").ToString
        txtFingerInfo9.Text = JohData.Tables(0).Rows(0).Item("Comments9").ToString
        txtFingerInfo10.Text = JohData.Tables(0).Rows(0).Item("Comments10").ToString

        ' A comparison with > "" is true for any non-empty string. A slot is therefore marked 済
        ' exactly when its vein column has content. For example, "abc" shows 済, while "" or DBNull
        ' shows a blank.
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins").ToString > "" Then
            lblSumi1.Text = "済"
        Else
            lblSumi1.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins2").ToString > "" Then
            lblSumi2.Text = "済"
        Else
            lblSumi2.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins3").ToString > "" Then
            lblSumi3.Text = "済"
        Else
            lblSumi3.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins4").ToString > "" Then
            lblSumi4.Text = "済"
        Else
            lblSumi4.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins5").ToString > "" Then
            lblSumi5.Text = "済"
        Else
            lblSumi5.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins6").ToString > "" Then
            lblSumi6.Text = "済"
        Else
            lblSumi6.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins7").ToString > "" Then
            lblSumi7.Text = "済"
        Else
            lblSumi7.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins8").ToString > "" Then
            lblSumi8.Text = "済"
        Else
            lblSumi8.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins9").ToString > "" Then
            lblSumi9.Text = "済"
        Else
            lblSumi9.Text = ""
        End If
        If JohData.Tables(0).Rows(0).Item("Informationfingerveins10").ToString > "" Then
            lblSumi10.Text = "済"
        Else
            lblSumi10.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' 認証テスト
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        ' After the test and its message boxes, focus is put back into the selected slot's text
        ' box.
        Call Test()
        Call TextBoxSelect()
    End Sub
    ''' <summary>
    ''' Verifies a live scan against the selected slot's stored vein value by running the external
    ''' tool in mode "3".
    ''' </summary>
    Private Sub Test()
        If JohData Is Nothing Then Exit Sub

        Dim Informationfingerveins As String = ""
        ' The checks run from 1 to 10 with no Else. If several were checked, the highest-numbered
        ' one would win. If none is checked, the value stays "" and is treated as unregistered
        ' below.
        If optSelect1.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins").ToString
        End If
        If optSelect2.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins2").ToString
        End If
        If optSelect3.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins3").ToString
        End If
        If optSelect4.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins4").ToString
        End If
        If optSelect5.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins5").ToString
        End If
        If optSelect6.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins6").ToString
        End If
        If optSelect7.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins7").ToString
        End If
        If optSelect8.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins8").ToString
        End If
        If optSelect9.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins9").ToString
        End If
        If optSelect10.Checked = True Then
            Informationfingerveins = JohData.Tables(0).Rows(0).Item("Informationfingerveins10").ToString
        End If

        ' An empty slot stops here with a message, before any file is written or the tool is
        ' launched.
        If Informationfingerveins = "" Then
            UIUtil.ShowInfomationMessage("指情報が登録されていません。", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False)
            Exit Sub
        End If

        Try
            ' The tool path is built from the InstallPosition setting read through RegUtil. A bad
            ' path only fails at p.Start, and that failure is handled by the Catch below.
            Dim exePath As String = System.IO.Path.Combine(RegUtil.GetSettingString("InstallPosition", "InstallInfo"), "ePAP\Tools\Johmon\ePAPJohmon.exe")
            ' プロセス引数用のXMLファイル
            Dim jsonParamsPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\JalnorexSoftware\ePAP\Temp\JohmonParams.xml"
            Dim params As New JohmonParams
            params.Mode = "3"
            params = Johmon_Settings(params)
            ' Dim data(0) creates a one-element array, so exactly one vein record, the selected
            ' slot's, is sent for verification.
            Dim data(0) As FingerveinsData
            Dim Value As New FingerveinsData()
            Value.Informationfingerveins = Informationfingerveins
            data(0) = Value
            params.FingerveinsData = data
            '指情報の登録処理に飛ばす
            Dim f As New System.IO.FileInfo(jsonParamsPath)
            ' The folder is created first so the StreamWriter does not fail when the
            ' application-data path does not exist yet.
            If Not System.IO.Directory.Exists(f.DirectoryName) Then
                System.IO.Directory.CreateDirectory(f.DirectoryName)
            End If
            'パラメータファイルが存在する場合は読み書き可能にしておく
            If System.IO.File.Exists(jsonParamsPath) Then
                ' Resetting the attributes to Normal clears flags such as read-only, so the
                ' StreamWriter below can overwrite the existing file.
                System.IO.File.SetAttributes(jsonParamsPath, System.IO.FileAttributes.Normal)
            End If
            Dim sw As System.IO.StreamWriter = Nothing
            ' The writer is closed in Finally before the tool starts, so the file is complete and
            ' its handle is released even if serialization throws.
            Try
                sw = New System.IO.StreamWriter(jsonParamsPath)
                Dim serializer As New XmlSerializer(GetType(JohmonParams))
                serializer.Serialize(sw, params)
            Finally
                If Not sw Is Nothing Then
                    sw.Close()
                End If
            End Try

            Dim p As New System.Diagnostics.Process
            p.StartInfo.FileName = exePath
            p.StartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(exePath)
            ' WaitForExit blocks the UI thread until the tool ends, and the form does not respond
            ' in the meantime.
            p.Start()
            p.WaitForExit()


            ''結果の返却
            ''プロセス終了後、戻り値を格納したjsonParamsPathのファイルから戻り値を取得する
            Dim sr As System.IO.StreamReader = Nothing
            Try
                ' The same file is read back. The result fields are taken from whatever the tool
                ' left in it after exiting.
                sr = New System.IO.StreamReader(jsonParamsPath)
                Dim serializer As New XmlSerializer(GetType(JohmonParams))
                params = DirectCast(serializer.Deserialize(sr), JohmonParams)
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try

            ' Code "99" shows the tool's own message text in an error box. Any code not listed
            ' here shows nothing.
            Select Case params.ReturnCD
                Case "00"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_VerifyResultOK", "", "", "", "", "", "")
                Case "10"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_VerifyFileSignature", "", "", "", "", "", "")
                Case "11" '開局NG
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_QueryUnits", "", "", "", "", "", "")
                Case "12" '照合終了した場合
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_VerifyResultNG", "", "", "", "", "", "")
                Case "13"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_CannotVerify", "", "", "", "", "", "")
                Case "99"
                    UIUtil.ShowErrorMessage(params.ReturnMsg, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Case Else

            End Select

        Catch ex As Exception
            ' This single handler covers failures in path lookup, file I/O, process start and
            ' deserialization, and shows the full exception text.
            UIUtil.ShowErrorMessage("認証装置を識別できません。" + vbCrLf + ex.ToString, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try

    End Sub
    ''' <summary>
    ''' 指情報設定
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Call Start()
        ' F3 calls Start directly without this refocus step.
        Call TextBoxSelect()
    End Sub
    ''' <summary>
    ''' Registers a new vein for the selected slot by running the tool in mode "2". Every registered
    ''' vein value returned by GetJomonList is passed to it as well.
    ''' </summary>
    Private Sub Start()
        If JohData Is Nothing Then Exit Sub
        Dim FingerLogic As New FwkJomonLogicGW

        ' The list is fetched again on every call, so it reflects saves made earlier in this
        ' session.
        FingerData = FingerLogic.GetJomonList(UserContext)

        Try
            Dim exePath As String = System.IO.Path.Combine(RegUtil.GetSettingString("InstallPosition", "InstallInfo"), "ePAP\Tools\Johmon\ePAPJohmon.exe")
            ' プロセス引数用のXMLファイル
            Dim jsonParamsPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\JalnorexSoftware\ePAP\Temp\JohmonParams.xml"
            Dim params As New JohmonParams
            params.Mode = "2"
            params = Johmon_Settings(params)
            Dim data As FingerveinsData() = Nothing
            '利用者基本.指情報を登録している利用者数分ループ
            For Each Value As DataRow In FingerData.Tables(0).Rows
                Dim oneData As New FingerveinsData()
                oneData.Informationfingerveins = NullReplace.NStr(Value("Informationfingerveins"))
                'パラメータに設定

                If data Is Nothing Then
                    ReDim Preserve data(0)
                Else
                    ReDim Preserve data(data.Length)
                End If
                data(data.Length - 1) = oneData
            Next
            ' If the list has no rows, the loop never runs and FingerveinsData is sent as Nothing.
            params.FingerveinsData = data

            '指情報の登録処理に飛ばす
            Dim f As New System.IO.FileInfo(jsonParamsPath)
            If Not System.IO.Directory.Exists(f.DirectoryName) Then
                System.IO.Directory.CreateDirectory(f.DirectoryName)
            End If
            'パラメータファイルが存在する場合は読み書き可能にしておく
            If System.IO.File.Exists(jsonParamsPath) Then
                System.IO.File.SetAttributes(jsonParamsPath, System.IO.FileAttributes.Normal)
            End If
            Dim sw As System.IO.StreamWriter = Nothing
            Try
                sw = New System.IO.StreamWriter(jsonParamsPath)
                Dim serializer As New XmlSerializer(GetType(JohmonParams))
                serializer.Serialize(sw, params)
            Finally
                If Not sw Is Nothing Then
                    sw.Close()
                End If
            End Try

            Dim p As New System.Diagnostics.Process
            p.StartInfo.FileName = exePath
            p.StartInfo.WorkingDirectory = System.IO.Path.GetDirectoryName(exePath)
            p.Start()
            p.WaitForExit()


            ''結果の返却
            ''プロセス終了後、戻り値を格納したjsonParamsPathのファイルから戻り値を取得する
            Dim sr As System.IO.StreamReader = Nothing
            Try
                sr = New System.IO.StreamReader(jsonParamsPath)
                Dim serializer As New XmlSerializer(GetType(JohmonParams))
                params = DirectCast(serializer.Deserialize(sr), JohmonParams)
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try

            ' Messages are shown here only for failure codes. "00" has no case, and its success
            ' message comes after the save below.
            Select Case params.ReturnCD
                Case "10"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_VerifyFileSignature", "", "", "", "", "", "")
                Case "11"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_QueryUnits", "", "", "", "", "", "")
                Case "14"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_FailureInfo", "", "", "", "", "", "")
                Case "15"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_FailureInfo2", "", "", "", "", "", "")
                Case "16"
                    UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_OverlapInfo", "", "", "", "", "", "")
                Case "99"
                    UIUtil.ShowErrorMessage(params.ReturnMsg, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Case Else
            End Select

            ' Any code other than "00", including unlisted codes, leaves the row, text boxes and
            ' labels unchanged.
            If params.ReturnCD <> "00" Then
                Exit Sub
            End If

            ' The returned vein value is stored in the selected slot's column, and the comment
            ' column is copied from that slot's text box.
            If optSelect1.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments") = txtFingerInfo1.Text
                lblSumi1.Text = "済"
            End If
            If optSelect2.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins2") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments2") = txtFingerInfo2.Text
                lblSumi2.Text = "済"
            End If
            If optSelect3.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins3") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments3") = txtFingerInfo3.Text
                lblSumi3.Text = "済"
            End If
            If optSelect4.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins4") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments4") = txtFingerInfo4.Text
                lblSumi4.Text = "済"
            End If
            If optSelect5.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins5") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments5") = txtFingerInfo5.Text
                lblSumi5.Text = "済"
            End If
            If optSelect6.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins6") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments6") = txtFingerInfo6.Text
                lblSumi6.Text = "済"
            End If
            If optSelect7.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins7") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments7") = txtFingerInfo7.Text
                lblSumi7.Text = "済"
            End If
            If optSelect8.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins8") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments8") = txtFingerInfo8.Text
                lblSumi8.Text = "済"
            End If
            If optSelect9.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins9") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments9") = txtFingerInfo9.Text
                lblSumi9.Text = "済"
            End If
            If optSelect10.Checked = True Then
                JohData.Tables(0).Rows(0).Item("Informationfingerveins10") = params.ReturnFingerveins
                JohData.Tables(0).Rows(0).Item("Comments10") = txtFingerInfo10.Text
                lblSumi10.Text = "済"
            End If
            ' The row is persisted before the success message, so the registration is saved even
            ' if the message is dismissed.
            FingerInfoUpdate()

            Dim result As DialogResult = UIUtil.ShowMessage(Me.UserContext, "Cmm_Johmon_SuccessInfo", "", "", "", "", "", "")

        Catch ex As Exception
            UIUtil.ShowErrorMessage("認証装置を識別できません。" + vbCrLf + ex.ToString, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
        End Try


    End Sub

    ''' <summary>
    ''' 生体認証機器への設定をプロセス引数に設定する
    ''' </summary>
    ''' <param name="params">プロセス引数用DTO</param>
    Private Function Johmon_Settings(ByVal params As JohmonParams) As JohmonParams

        ' SilentBeep is set explicitly in both branches, so it never keeps an earlier value.
        If RegUtil.GetSettingBool("JBeepOff", "LoginInfo") = True Then
            params.SilentBeep = True
        Else
            params.SilentBeep = False
        End If

        ' Timeout and security level come from the LoginInfo settings. Only the timeout is passed
        ' through NullReplace.NInt.
        params.CaptureTimeout = NullReplace.NInt(RegUtil.GetSettingInteger("JTimeOut", "LoginInfo"))

        params.SecurityLevel = RegUtil.GetSettingInteger("JSecurityLevel", "LoginInfo")

        ' Both callers assign the returned object back to their own params variable.
        Return params
    End Function
    ''' <summary>
    ''' ラジオボタンを操作した場合
    ''' </summary>
    Private Sub optSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelect1.Click, optSelect2.Click, optSelect3.Click, optSelect4.Click, optSelect5.Click, optSelect6.Click, optSelect7.Click, optSelect8.Click, optSelect9.Click, optSelect10.Click
        ' All ten radio buttons share this handler, so clicking any of them moves focus to the
        ' matching text box.
        Call TextBoxSelect()
    End Sub
    ''' <summary>
    ''' 指情報の選択されている番号のテキストボックスにFocusを設定
    ''' </summary>
    Private Sub TextBoxSelect()
        ' This is the reverse of txtFingerInfo_GotFocus: the checked radio button decides which
        ' text box gets focus.
        If optSelect1.Checked = True Then
            txtFingerInfo1.Focus()
        End If
        If optSelect2.Checked = True Then
            txtFingerInfo2.Focus()
        End If
        If optSelect3.Checked = True Then
            txtFingerInfo3.Focus()
        End If
        If optSelect4.Checked = True Then
            txtFingerInfo4.Focus()
        End If
        If optSelect5.Checked = True Then
            txtFingerInfo5.Focus()
        End If
        If optSelect6.Checked = True Then
            txtFingerInfo6.Focus()
        End If
        If optSelect7.Checked = True Then
            txtFingerInfo7.Focus()
        End If
        If optSelect8.Checked = True Then
            txtFingerInfo8.Focus()
        End If
        If optSelect9.Checked = True Then
            txtFingerInfo9.Focus()
        End If
        If optSelect10.Checked = True Then
            txtFingerInfo10.Focus()
        End If
    End Sub
    ''' <summary>
    ''' テキストボックスにFocusが入った場合ラジオボタンをセットする
    ''' </summary>
    Private Sub txtFingerInfo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFingerInfo1.GotFocus, txtFingerInfo2.GotFocus, txtFingerInfo3.GotFocus, txtFingerInfo4.GotFocus, txtFingerInfo5.GotFocus, txtFingerInfo6.GotFocus, txtFingerInfo7.GotFocus, txtFingerInfo8.GotFocus, txtFingerInfo9.GotFocus, txtFingerInfo10.GotFocus
        ' One handler serves all ten boxes. It tests each box's Focused state rather than using
        ' sender, and it enables the matching radio button before checking it.
        If txtFingerInfo1.Focused = True Then
            optSelect1.Enabled = True
            optSelect1.Checked = True
        End If
        If txtFingerInfo2.Focused = True Then
            optSelect2.Enabled = True
            optSelect2.Checked = True
        End If
        If txtFingerInfo3.Focused = True Then
            optSelect3.Enabled = True
            optSelect3.Checked = True
        End If
        If txtFingerInfo4.Focused = True Then
            optSelect4.Enabled = True
            optSelect4.Checked = True
        End If
        If txtFingerInfo5.Focused = True Then
            optSelect5.Enabled = True
            optSelect5.Checked = True
        End If
        If txtFingerInfo6.Focused = True Then
            optSelect6.Enabled = True
            optSelect6.Checked = True
        End If
        If txtFingerInfo7.Focused = True Then
            optSelect7.Enabled = True
            optSelect7.Checked = True
        End If
        If txtFingerInfo8.Focused = True Then
            optSelect8.Enabled = True
            optSelect8.Checked = True
        End If
        If txtFingerInfo9.Focused = True Then
            optSelect9.Enabled = True
            optSelect9.Checked = True
        End If
        If txtFingerInfo10.Focused = True Then
            optSelect10.Enabled = True
            optSelect10.Checked = True
        End If
    End Sub

    Private Sub JalnorexFunctionControl1_F3KeyDown() Handles JalnorexFunctionControl1.F3KeyDown
        ' Unlike the button handler, this does not refocus the selected text box afterwards.
        Call Start()
    End Sub

    Private Sub JalnorexFunctionControl1_F4KeyDown() Handles JalnorexFunctionControl1.F4KeyDown
        ' Like F3, this skips the TextBoxSelect call that the button handler makes.
        Call Test()
    End Sub

    Private Sub JalnorexFunctionControl1_F8KeyDown() Handles JalnorexFunctionControl1.F8KeyDown
        ' The row must be loaded and the user must confirm with OK before anything is cleared.
        If JohData Is Nothing Then Exit Sub
        Dim recodresult As DialogResult = UIUtil.ShowConfirmMessage("選択された指情報を削除します。よろしいですか？", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, False)
        If recodresult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The selected slot is cleared in both the row and the form, then saved. The save sends ""
        ' for that vein value and the emptied text box as its comment.
        If optSelect1.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins") = ""
            JohData.Tables(0).Rows(0).Item("Comments") = ""
            txtFingerInfo1.Text = ""
            lblSumi1.Text = ""
        End If
        If optSelect2.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins2") = ""
            JohData.Tables(0).Rows(0).Item("Comments2") = ""
            txtFingerInfo2.Text = ""
            lblSumi2.Text = ""
        End If
        If optSelect3.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins3") = ""
            JohData.Tables(0).Rows(0).Item("Comments3") = ""
            txtFingerInfo3.Text = ""
            lblSumi3.Text = ""
        End If
        If optSelect4.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins4") = ""
            JohData.Tables(0).Rows(0).Item("Comments4") = ""
            txtFingerInfo4.Text = ""
            lblSumi4.Text = ""
        End If
        If optSelect5.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins5") = ""
            JohData.Tables(0).Rows(0).Item("Comments5") = ""
            txtFingerInfo5.Text = ""
            lblSumi5.Text = ""
        End If
        If optSelect6.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins6") = ""
            JohData.Tables(0).Rows(0).Item("Comments6") = ""
            txtFingerInfo6.Text = ""
            lblSumi6.Text = ""
        End If
        If optSelect7.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins7") = ""
            JohData.Tables(0).Rows(0).Item("Comments7") = ""
            txtFingerInfo7.Text = ""
            lblSumi7.Text = ""
        End If
        If optSelect8.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins8") = ""
            JohData.Tables(0).Rows(0).Item("Comments8") = ""
            txtFingerInfo8.Text = ""
            lblSumi8.Text = ""
        End If
        If optSelect9.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins9") = ""
            JohData.Tables(0).Rows(0).Item("Comments9") = ""
            txtFingerInfo9.Text = ""
            lblSumi9.Text = ""
        End If
        If optSelect10.Checked = True Then
            JohData.Tables(0).Rows(0).Item("Informationfingerveins10") = ""
            JohData.Tables(0).Rows(0).Item("Comments10") = ""
            txtFingerInfo10.Text = ""
            lblSumi10.Text = ""
        End If
        FingerInfoUpdate()

    End Sub

    ''' <summary>
    ''' The row is saved, then Close raises Closing, which calls FingerInfoUpdate again.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        FingerInfoUpdate()
        Me.Close()
    End Sub

    Private Sub JalnorexFunctionControl1_SF12KeyDown() Handles JalnorexFunctionControl1.SF12KeyDown
        ' Closing all forms through FormController also raises this form's Closing event, which
        ' saves the row.
        FormController.Instance.AllClose()
    End Sub

    ''' <summary>
    ''' Every close path saves the row once it was loaded, which writes whatever comments are in the
    ''' text boxes at that moment.
    ''' </summary>
    Private Sub frmCmmePAPJohmonMaintenance_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        FingerInfoUpdate()

    End Sub

#End Region


End Class
