' Handles the menu's processing-year update button and a few helpers. The click handler checks the
' current client, registers completion classifications, then opens the transfer wizard on a copy
' of InitialUserContext with the subsystem cleared. If the wizard is confirmed, it restores the
' saved context and moves it to the client's newer fiscal-year row. It then sets the subsystem
' checkboxes from completion status. The helpers swap button images by resource-name pattern, and
' read or write the Kkt recalculation flag through a version-specific assembly loaded by name,
' using a per-subsystem copy of the context.
Imports Jalnorex.Ixvorio.Framework.UI.UIUtil
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.Library.DateUtil
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library.StringUtil
Imports Jalnorex.Ixvorio.Framework.Library.AssemblyVersion
Imports Jalnorex.Ixvorio.Framework.UI.FwkKomonsakiUtil
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.CommonUIUtil

Partial Public Class frmCmmKojinMenu
    Inherits MenuBase

    '完了表示ゲートウェイ（PAP013）

    Private Enum SubSys As Integer
        ''' <summary>
        ''' Values 0 to 7 index both SSID and the checkbox array built in btnTransfer_Click, so this
        ''' order must stay aligned with that array.
        ''' </summary>
        Zai  '財産税
        Gsk  '固定資産税
        Koj  '国保
        Kkt  '決定支援
        Shz  '標準徴収
        Nen  '年金
        Hcs  '後期
        Nky  '給与
    End Enum

#Region "処理区分完了チェック情報反映"

    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click

        Dim pd As JalnorexProgressDialog = Nothing

        Try

            ' The Then branch is empty on purpose: processing continues only when the client is
            ' neither deleted nor invalid, and any other case returns at once.
            If Not isKomonsakiDelete(Me.UserContext) AndAlso _
               Not isKomonsakiInvalid(Me.UserContext) Then
            Else
                Return
            End If

            If CheckMyNumberResetFlg(Me.UserContext) = False Then
                Return
            End If

            Dim gwTransfer As New ServiceGateway.CmmTransferControllLogicGW

            'Bug_No.9425 ADD START
            '委託元が選択されている場合、処理年度更新不可
            Dim dsKomonsaki As DataSet = gwTransfer.GetKomonsakiInfo(Me.UserContext, Me.UserContext.JimushoID, Me.UserContext.Komonsaki.NaibuID)

            ' Past-year contexts are refused outright; otherwise the first row of the first table
            ' must have ParentKbn true, so a subordinate client cannot run the update.
            If Me.UserContext.IsKanendo Then
                ShowMessage(Me.UserContext, "Cmm_Err_Menu001")
                Exit Sub
            Else
                If NBool(dsKomonsaki.Tables(0).Rows(0)("ParentKbn")) = False Then
                    ShowMessage(Me.UserContext, "Cmm_Err_Menu002")
                    Exit Sub
                End If
            End If
            'Bug_No.9425 ADD END

            Try

                Me.Cursor = Cursors.WaitCursor

                '処理区分登録を行う
                KanryoKbnToroku()

            Catch pe As Exception

                ' Deadlock and timeout show a retry message and leave before the wizard opens; any
                ' other exception is rethrown to the outer handlers, which log it and show the
                ' generic message.
                Select Case CommonUIUtil.GetExceptionBaseType(pe)
                    Case CommonUIUtil.ExceptionType.SqlExceptionDeadLock, _
                        CommonUIUtil.ExceptionType.SqlExceptionTimeOut
                        ShowErrorMessage("他で使用中です。しばらくしてから再度「処理年度更新」ボタンを押してください。")
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Case Else
                        Throw pe
                End Select

            End Try

            'ユーザコンテキスト内委託元の最新化
            UpdateUserContext(Me.UserContext, Me.uclBaseHeader)

            ' Snapshot taken before Me.UserContext is replaced, so both the cancel path and the
            ' post-wizard path can return to the client context as it was.
            Dim bakUserContData As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            UpdateUserContext(InitialUserContext, Me.uclBaseHeader)

            '処理年度更新パネル作成
            Dim frm As New frmCmmTransferWizard()
            ' The wizard runs on a fresh copy of the initial context, with no subsystem selected
            ' and the fiscal range reset to the basic range.
            Me.UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            'Bug_306の修正
            Me.UserContext.Komonsaki.BusinessKbn = "K"
            Me.UserContext.SubSystemID = ""
            Me.UserContext.SubSystemVersion = 0
            Me.UserContext.Komonsaki.FromJigyoNendo = Me.UserContext.Komonsaki.FromBasicJigyoNendo
            Me.UserContext.Komonsaki.ToJigyoNendo = Me.UserContext.Komonsaki.ToBasicJigyoNendo
            '処理年度更新パネルの業務日付更新
            uclBaseHeader.RedrawByContextData()
            'Bug_No.4362 ADD START
            frm.CallGyomuShoriMenu = 2
            'Bug_No.4362 ADD END
            '処理年度更新パネル呼び出し
            If FormController.Instance.ShowDialog(frm, Me, Nothing) = DialogResult.Cancel Then
                ' On cancel, Me.UserContext is restored from bakUserContData.
                Me.UserContext = FormController.Instance.Copy2NewUserContext(bakUserContData)
                ' After cancel the header is redrawn so it shows the restored context rather than
                ' the wizard's.
                uclBaseHeader.RedrawByContextData()
                Exit Sub
            End If

            Try

                'プログレスバーを表示
                pd = New JalnorexProgressDialog()
                pd.Title = "ロード"
                pd.UseTimer = True
                pd.TextVisible = False
                pd.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Default
                pd.Message = "起動中です･･･"
                pd.Show(Me)
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Work after the wizard starts again from the snapshot, not from whatever the
                ' wizard left in Me.UserContext.
                Me.UserContext = FormController.Instance.Copy2NewUserContext(bakUserContData)

                Dim dsAllKomonsaki As DataSet = gwTransfer.GetKomonsakiInfoByKomonsakiID(Me.UserContext, Me.UserContext.JimushoID, Me.UserContext.Komonsaki.KomonsakiID)

                '2016/3/10 標準徴収対応
                Dim ds As DataSet = Nothing

                ' Order matches SubSys, so chk(i) belongs to subsystem SSID(i) in the loop further
                ' down.
                Dim chk() As JalnorexCheckEditor = {chkZai, chkGsk, chkKoj, chkKkt, chkShz, chkNen, chkHcs, chkKyu}

                For i As Integer = 0 To dsAllKomonsaki.Tables(0).Rows.Count - 1
                    Dim drKomonsaki As DataRow = dsAllKomonsaki.Tables(0).Rows(i)

                    ' Takes the first row whose start date is later than the current basic start.
                    ' For example, basic start 2023-04-01 and a row starting 2024-04-01 are
                    ' adopted, and Exit For ignores later rows. If no row qualifies, the context
                    ' stays as the snapshot.
                    If (drKomonsaki("FromJigyoNendo") IsNot DBNull.Value AndAlso CDate(drKomonsaki("FromJigyoNendo")) > Me.UserContext.Komonsaki.FromBasicJigyoNendo) Then
                        Me.UserContext.Komonsaki.NaibuID = CInt(drKomonsaki("NaibuID"))
                        Me.UserContext.Komonsaki.FromBasicJigyoNendo = CDate(drKomonsaki("FromJigyoNendo"))
                        Me.UserContext.Komonsaki.ToBasicJigyoNendo = CDate(drKomonsaki("ToJigyoNendo"))
                        Me.UserContext.Komonsaki.FromJigyoNendo = CDate(drKomonsaki("FromJigyoNendo"))
                        Me.UserContext.Komonsaki.ToJigyoNendo = CDate(drKomonsaki("ToJigyoNendo"))
                        Me.UserContext.Komonsaki.ShimebiMonth = NInt(drKomonsaki("ShimebiMonth"))
                        Me.UserContext.Komonsaki.ShimebiDay = NInt(drKomonsaki("ShimebiDay"))
                        ' InitialUserContext is replaced too, so later resets to the initial
                        ' context use the new year.
                        InitialUserContext = FormController.Instance.Copy2NewUserContext(Me.UserContext)
                        uclBaseHeader.RedrawByContextData()
                        Exit For
                    End If

                    drKomonsaki = Nothing
                Next
                '2016/3/10 標準徴収対応=>End

                '2015/10/28A-PACK版
                If gwTransfer.CheckZennenNaibuID(Me.UserContext, Me.UserContext.Komonsaki.NaibuID) = False Then
                    ' Exit Sub here still runs the Finally block, which closes the progress dialog
                    ' and restores the cursor.
                    ShowTechnicalSupportMessage(Me.UserContext, Me, "警告", MessageBoxIcon.Exclamation, "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & System.Environment.NewLine _
                               & "お手数ですが、テクニカルセンターに連絡してください。")

                    Exit Sub
                End If

                ' The shared NaibuIDCollection field is refreshed for the updated context before
                ' completion flags are read from it.
                NaibuIDCollection = KanryoHyojiGW.GetValidNaibuIDCollection(Me.UserContext, NaibuIDCollection)
                ds = KanryoHyojiGW.GetKanryoKbn(Me.UserContext)

                Dim KanryoHyojiFlg As Boolean
                Try
                    ' Any failure here, such as no rows, a null value or a failed conversion, is
                    ' treated as False, and the checkboxes are then left unchanged.
                    KanryoHyojiFlg = CType(ds.Tables(0).Rows(0)("KanryoHyojiKbn"), Boolean)
                Catch ex As Exception
                    KanryoHyojiFlg = False
                End Try

                If KanryoHyojiFlg Then
                    For i As Integer = 0 To chk.Length - 1
                        ' Each checkbox takes the processing-status flag of the subsystem with the
                        ' same index.
                        chk(i).Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(i)).ShorijokyoKbn
                    Next

                    Me.Refresh()
                End If

            Catch pse As Exception
                Select Case CommonUIUtil.GetExceptionBaseType(pse)
                    Case CommonUIUtil.ExceptionType.SqlExceptionDeadLock, _
                        CommonUIUtil.ExceptionType.SqlExceptionTimeOut
                        ' Unlike the earlier handler, this one cannot offer a retry, because the
                        ' wizard has already run; it only tells the user to close the menu.
                        ShowErrorMessage("他で使用中のため、システムメニューを一度、終了してください。")
                    Case Else
                        Logger.Instance.WriteTrace(LogLevel.Error, pse.ToString())
                        ShowErrorMessage("処理年度更新画面処理でエラーが発生しました。" + Chr(13) + Chr(10) + pse.Message)
                End Select
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try


        Catch pe As Pap05InvalidOperationException
            ' All three handlers log the exception and show the same message; the specific types
            ' must stay ahead of the general Exception.
            Logger.Instance.WriteTrace(LogLevel.Error, pe.ToString())
            ShowErrorMessage("処理年度更新画面を開けません。")
        Catch pe As IO.FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.Error, pe.ToString())
            ShowErrorMessage("処理年度更新画面を開けません。")
        Catch pe As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, pe.ToString())
            ShowErrorMessage("処理年度更新画面を開けません。")
        Finally
            ' Runs on every exit, including the early Return and Exit Sub statements, so the
            ' dialog is closed whenever it was created.
            If Not pd Is Nothing Then

                pd.Close()
                pd = Nothing

            End If
            Me.Cursor = Cursors.Default

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Splits the resource name on underscores. A "gray" name uses one bitmap for normal, disabled
    ''' and hot-track states. A "kojin" name with two or three parts derives the other states by
    ''' inserting "gr" or "on" after the prefix: kojin_a gives kojin_gr_a and kojin_on_a. Any other
    ''' shape leaves the button unchanged.
    ''' </summary>
    Private Sub ChengeButtonImage(ByVal target As JalnorexButton, ByVal fileName As String)
        Dim fileNameSplic() As String = fileName.Split("_")

        If fileNameSplic(0) = "gray" Then
            Dim bmp As Bitmap = CType(Resources.ResourceManager.GetObject(fileName), Bitmap)
            target.Appearance.ImageBackground = bmp
            target.Appearance.ImageBackgroundDisabled = bmp
            target.HotTrackAppearance.ImageBackground = bmp
        ElseIf fileNameSplic(0) = "kojin" Then
            Select Case fileNameSplic.Length
                Case 2
                    Dim resourceManager As System.Resources.ResourceManager = Resources.ResourceManager
                    target.Appearance.ImageBackground = CType(resourceManager.GetObject(fileName), Bitmap)
                    target.Appearance.ImageBackgroundDisabled = CType(resourceManager.GetObject(String.Format("{0}_{1}_{2}", fileNameSplic(0), "gr", fileNameSplic(1))), Bitmap)
                    target.HotTrackAppearance.ImageBackground = CType(resourceManager.GetObject(String.Format("{0}_{1}_{2}", fileNameSplic(0), "on", fileNameSplic(1))), Bitmap)
                    resourceManager = Nothing
                Case 3
                    Dim resourceManager1 As System.Resources.ResourceManager = Resources.ResourceManager

                    target.Appearance.ImageBackground = CType(resourceManager1.GetObject(fileName), Bitmap)
                    target.Appearance.ImageBackgroundDisabled = CType(resourceManager1.GetObject(String.Format("{0}_{1}_{2}_{3}", fileNameSplic(0), "gr", fileNameSplic(1), fileNameSplic(2))), Bitmap)
                    target.HotTrackAppearance.ImageBackground = CType(resourceManager1.GetObject(String.Format("{0}_{1}_{2}_{3}", fileNameSplic(0), "on", fileNameSplic(1), fileNameSplic(2))), Bitmap)
                    resourceManager1 = Nothing
            End Select
        End If
    End Sub

    ''' <summary>
    ''' 数字設定テーブル.標準徴収用番号設定区分を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetNumberSetKbn() As Boolean
        ' Loads the business logic by assembly and class name and calls GetNumberSetKbn by name;
        ' the result is passed through NBool.
        Dim oInst As Object = InstanceUtil.CreateInstance2("Common2.BusinessLogic.dll", "CmmToMnbBusinessLogic")
        Return NBool(InstanceUtil.ExcuteInstanceMethod(oInst, "GetNumberSetKbn", Me.UserContext, Me.UserContext.Komonsaki.NaibuID))
    End Function

    ''' <summary>
    ''' Returns False without loading anything when the Kkt context has no client, the subsystem is
    ''' not in use, or its data version is below 2015. Otherwise the assembly name is built from
    ''' kktBlDLLName and that version.
    ''' </summary>
    Private Function GetKktMyNumberRecalcFlg() As Boolean
        'B8用

        Dim userContext As UserContextData = GetSubsystemUserContext(Me.UserContext, SubSys.Kkt)

        'Bug_No.9034 ADD START
        If userContext.Komonsaki.NaibuID = 0 Then
            Return False
        Else
            If New FwkKomonsakiUtilLogicGW().ShoriKbnInfo(userContext).GetShoriKbnData(Me.SSID(CInt(SubSys.Kkt))).SubSystemUseFlg = False Then
                Return False
            ElseIf userContext.SubSystemVersion < 2015 Then
                Return False
            End If
        End If
        'Bug_No.9034 ADD END

        Dim oInst As Object = InstanceUtil.CreateInstance(String.Format(kktBlDLLName, userContext.SubSystemVersion), kktMyNumberCheckClassName)
        Return CType(InstanceUtil.ExcuteInstanceMethod(oInst, "GetMyNumberRecalcFlg", userContext), Boolean)
    End Function

    ''' <summary>
    ''' Uses the same three guards as GetKktMyNumberRecalcFlg, so the flag is written only in the
    ''' cases where it can be read back.
    ''' </summary>
    Private Sub SetKktMyNumberRecalcFlg(ByVal flg As Boolean)
        'B8用

        Dim userContext As UserContextData = GetSubsystemUserContext(Me.UserContext, SubSys.Kkt)

        'Bug_No.9034 ADD START
        If userContext.Komonsaki.NaibuID = 0 Then
            Return
        Else
            If New FwkKomonsakiUtilLogicGW().ShoriKbnInfo(userContext).GetShoriKbnData(Me.SSID(CInt(SubSys.Kkt))).SubSystemUseFlg = False Then
                Return
            ElseIf userContext.SubSystemVersion < 2015 Then
                Return
            End If
        End If
        'Bug_No.9034 ADD END

        Dim oInst As Object = InstanceUtil.CreateInstance(String.Format(kktBlDLLName, userContext.SubSystemVersion), kktMyNumberCheckClassName)
        InstanceUtil.ExcuteInstanceMethod(oInst, "SetMyNumberRecalcFlg", userContext, flg)
    End Sub

    ''' <summary>
    ''' Works on a copy, so the caller's context is untouched. It sets the subsystem ID and takes
    ''' the data version from that subsystem's processing-classification data before
    ''' UpdateContextBySubSystem finishes the copy.
    ''' </summary>
    Private Function GetSubsystemUserContext(ByVal usercontextDt As UserContextData, ByVal subSystemID As SubSys) As UserContextData

        Dim afterCtxDt As UserContextData = FormController.Instance.Copy2NewUserContext(usercontextDt)
        ' [byRef] is only a local string holding the subsystem ID; the brackets let a keyword be
        ' used as a name.
        Dim [byRef] As String = SSID(CInt(subSystemID))

        'Bug_No.9034 ADD START
        afterCtxDt.SubSystemID = Me.SSID(CInt(subSystemID))

        Dim komonsakiUtilGW As New FwkKomonsakiUtilLogicGW()

        ' The version read here selects the assembly that the Kkt helpers load.
        afterCtxDt.SubSystemVersion = komonsakiUtilGW.ShoriKbnInfo(afterCtxDt).GetShoriKbnData([byRef]).DataVersion

        Return UpdateContextBySubSystem(afterCtxDt, [byRef])
        'Bug_No.9034 ADD END
    End Function

    '親委託元中断時の制御用
    Private Function IsCheckParentInterrupt(ByVal usercontxtDt As UserContextData, ByVal jimushoID As String, ByVal komonsakiNaibuID As Integer) As Boolean

        Dim gwTransfer As New ServiceGateway.CmmTransferControllLogicGW
        Dim dsKomonsaki As DataSet = gwTransfer.GetKomonsakiInfo(usercontxtDt, jimushoID, komonsakiNaibuID)


        ' Returns True only when the client is not a parent and the user answers Yes. For a parent
        ' client, control reaches End Function and the function returns the default False.
        If NBool(dsKomonsaki.Tables(0).Rows(0)("parentkbn")) = False Then
            If ShowMessage(Me.UserContext, "Kkt_Con_NoOutputMyNumber") = Windows.Forms.DialogResult.Yes Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

End Class
