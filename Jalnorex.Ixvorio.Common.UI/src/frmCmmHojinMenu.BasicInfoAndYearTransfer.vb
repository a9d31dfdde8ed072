' Drives two corporate-client menu buttons: one opens the client basic-information dialog, and the
' other runs the processing-year transfer wizard and then reloads the completion state. Both
' handlers keep two contexts apart. InitialUserContext is the baseline refreshed from the header,
' and UserContext is a working copy taken from it with Copy2NewUserContext, so changes to one do
' not reach the other. After any change to the context the header is redrawn with
' RedrawByContextData. CheckUpdate gathers the subsystems whose year data is missing and not yet
' updated. ChengeButtonImage picks a button's normal, disabled and hot-track bitmaps from a
' resource name.
Imports System.IO
Imports System.Resources
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Common.Data

Partial Public Class frmCmmHojinMenu
    Inherits MenuBase

    ''' <summary>
    ''' The order of these members is significant: SubSys values are passed to SSID, and
    ''' btnTransfer_Click passes each checkbox's array position to SSID, so the enum order and the
    ''' cbxs array order must match position by position.
    ''' </summary>
    Private Enum SubSys As Integer
        Zai
        Gsk
        Kus
        Jgs
        Htt
        Hts
        Shz
        Nen
        Hcs
        Nky
    End Enum

#Region " IButtonApplicable Member "


    ''' <summary>
    ''' 顧問先基本情報ボタンイベント
    ''' </summary>
    Private Sub btnKomonsakiBasicInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKomonsakiBasicInfo.Click
        Try
            ' A deleted or invalid client makes the button do nothing, with no message.
            If CommonUIUtil.isKomonsakiDelete(UserContext) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext) Then Exit Sub

            'サブシステムが変わった場合，該当サブシステムのバージョン情報を更新する為にそのまま処理を続行する
            CommonUIUtil.UpdateUserContext(InitialUserContext, uclBaseHeader)
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)
            'ここだけ法人に固定するので前処理を行う
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo

            uclBaseHeader.RedrawByContextData()

            ' The dialog is created by assembly and class name at runtime, so a missing DLL or
            ' class shows up as Nothing or as an exception, not as a build error.
            Dim asmblyname As String = "Common2.UI.dll"
            Dim klsname As String = "frmCmmKomonsakiInfo"

            Dim frm As FormBase = Nothing
            Try
                ' フォーム読込
                frm = CType(InstanceUtil.CreateInstance(asmblyname, klsname), FormBase)
                ' When no instance is created the handler returns with the basic-year context
                ' still applied from above, and no reload happens.
                If frm Is Nothing Then
                    UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[" & asmblyname & "][" & klsname & "]", MessageBoxButtons.OK, , False)
                    Exit Sub
                End If

                ' The client row is re-read after the modal dialog closes, whatever result it
                ' returned.
                FormController.Instance.ShowDialog(frm, Me)
            Catch ex As Exception
                Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
                UIUtil.ShowErrorMessage("顧問先情報画面が見つかりませんでした。[" & asmblyname & "][" & klsname & "]", MessageBoxButtons.OK, , False)
                Exit Sub
            End Try

            ' 内部ID更新
            Dim transferGW As New CmmTransferControllLogicGW()
            ' Rows(0) assumes the query returns at least one row; an empty table throws here and
            ' is reported by the general handler at the end.
            Dim ds As DataSet = transferGW.GetKomonsakiInfo(UserContext, UserContext.JimushoID, UserContext.Komonsaki.NaibuID)
            With ds.Tables(0).Rows(0)
                UserContext.Komonsaki.KomonsakiID = NStr(.Item("KomonsakiID"))
                UserContext.Komonsaki.Name = NStr(.Item("KomonsakiName"))
                ' The basic range and the processing range are both set from the same fetched
                ' dates, so the two ranges match afterwards.
                UserContext.Komonsaki.FromBasicJigyoNendo = CDate(.Item("FromJigyoNendo"))
                UserContext.Komonsaki.ToBasicJigyoNendo = CDate(.Item("ToJigyoNendo"))
                UserContext.Komonsaki.FromJigyoNendo = CDate(.Item("FromJigyoNendo"))
                UserContext.Komonsaki.ToJigyoNendo = CDate(.Item("ToJigyoNendo"))
                UserContext.Komonsaki.ShimebiMonth = NInt(.Item("ShimebiMonth"))
                UserContext.Komonsaki.ShimebiDay = NInt(.Item("ShimebiDay"))
            End With

            ' The refreshed working context becomes the new baseline, so later handlers start from
            ' the re-read values.
            InitialUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
            uclBaseHeader.RedrawByContextData()
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, , False)
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, , False)
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
            UIUtil.ShowErrorMessage("顧問先基本情報画面を開けません。", MessageBoxButtons.OK, , False)
        End Try
    End Sub

    ''' <summary>
    ''' 処理年度更新ボタンイベント
    ''' </summary>
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        '処理開始のメッセージ
        Dim progressForm As JalnorexProgressDialog = Nothing
        Try
            If CommonUIUtil.isKomonsakiDelete(UserContext) OrElse CommonUIUtil.isKomonsakiInvalid(UserContext) Then Exit Sub

            '顧問先の親子区分が「子」の場合、メニュー処理を終了する
            Dim transferGW As New CmmTransferControllLogicGW
            ' The client row is fetched before the IsKanendo branch, although only the Else path
            ' reads it.
            Dim ds As DataSet = transferGW.GetKomonsakiInfo( _
                                                            UserContext, _
                                                            UserContext.JimushoID, _
                                                            UserContext.Komonsaki.NaibuID _
                                                           )
            If UserContext.IsKanendo Then
                '顧問先が「管年度」の場合、メニューに処理年度更新はありませんので
                '処理を終了する旨のメッセージを表示し、メニュー処理を終了する
                UIUtil.ShowMessage(UserContext, "Cmm_Err_Menu001")
                Exit Sub
            Else
                '顧問先の親子区分が「子」の場合、メニュー処理を終了する
                If Not NBool(ds.Tables(0).Rows(0).Item("ParentKbn")) Then
                    UIUtil.ShowMessage(UserContext, "Cmm_Err_Menu002")
                    Exit Sub
                End If
            End If


            ' KanryoKbnToroku runs under a wait cursor. Only SQL timeouts and deadlocks are
            ' handled here, with a retry message; any other error is rethrown to the outer
            ' handlers.
            Try
                '処理開始のメッセージ
                Me.Cursor = Cursors.WaitCursor

                KanryoKbnToroku()
            Catch ex As Exception
                Select Case CommonUIUtil.GetExceptionBaseType(ex)
                    Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                        'ロックエラーメッセージを表示
                        UIUtil.ShowErrorMessage("他で使用中です。" & _
                                                "しばらくしてから再度「処理年度更新」ボタンを押してください。",
                        MessageBoxButtons.OK, , False)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    Case Else
                        Throw ex
                End Select
            End Try

            'ユーザーデータを更新する
            CommonUIUtil.UpdateUserContext(Me.UserContext, uclBaseHeader)
            ' This snapshot of the current working context is the restore point when the wizard is
            ' cancelled, and the starting point for the reload after it completes.
            Dim clsUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)

            ' The wizard's context is built from the refreshed baseline, not from the snapshot,
            ' and is then forced to business kind "H" with no subsystem, version 0 and the
            ' basic-year range.
            CommonUIUtil.UpdateUserContext(InitialUserContext, uclBaseHeader)

            ' 処理年度更新ウィザード起動
            Dim frm As New frmCmmTransferWizard
            UserContext = FormController.Instance.Copy2NewUserContext(InitialUserContext)

            UserContext.Komonsaki.BusinessKbn = "H"
            UserContext.SubSystemID = ""
            UserContext.SubSystemVersion = 0
            UserContext.Komonsaki.FromJigyoNendo = UserContext.Komonsaki.FromBasicJigyoNendo
            UserContext.Komonsaki.ToJigyoNendo = UserContext.Komonsaki.ToBasicJigyoNendo

            uclBaseHeader.RedrawByContextData()
            frm.CallGyomuShoriMenu = 1
            Dim rc As DialogResult = FormController.Instance.ShowDialog(frm, Me)
            ' On Cancel nothing is reloaded and the checkboxes keep their state. The context is
            ' restored from clsUserContext.
            If (rc = Windows.Forms.DialogResult.Cancel) Then
                UserContext = FormController.Instance.Copy2NewUserContext(clsUserContext)
                uclBaseHeader.RedrawByContextData()
                Exit Sub
            End If

            ' The progress dialog opened here is closed in the outer Finally, which also runs on
            ' every Exit Sub below.
            Try
                progressForm = New JalnorexProgressDialog
                progressForm.Title = "ロード"
                progressForm.UseTimer = True
                progressForm.TextVisible = False
                progressForm.Style = Infragistics.Win.UltraWinProgressBar.ProgressBarStyle.Default
                progressForm.Message = "起動中です･･･"
                progressForm.Show(Me)

                Me.Cursor = Cursors.WaitCursor
                ' The reload starts from the pre-wizard snapshot, so the wizard's overrides (kind
                ' "H", empty subsystem, version 0) are dropped.
                UserContext = FormController.Instance.Copy2NewUserContext(clsUserContext)

                'ユーザーデータの更新
                Dim dsKomonsaki As DataSet = transferGW.GetKomonsakiInfoByKomonsakiID(UserContext, UserContext.JimushoID, UserContext.Komonsaki.KomonsakiID)
                Dim dsGsk As DataSet = Nothing
                Dim dr As DataRow
                Dim cbxs() As JalnorexCheckEditor = New JalnorexCheckEditor() {Me.chkZai, Me.chkGsk, Me.chkKus, _
                                                                        Me.chkJgs, Me.chkHtt, Me.chkHts, _
                                                                        Me.chkShz, Me.chkNen, Me.chkHcs, _
                                                                        Me.chkKyu}
                ' The first row whose start date is later than the current basic start becomes the
                ' new target. For example, with a current start of 2023-04-01 and rows starting
                ' 2023-04-01 and 2024-04-01, the 2024 row is chosen, and its internal ID, both
                ' date ranges and closing day replace the context and the baseline. When no row is
                ' later, the context keeps the snapshot values and the baseline is not replaced.
                ' If several rows are later, the row order returned by the query decides.
                For i As Integer = 0 To dsKomonsaki.Tables(0).Rows.Count - 1
                    dr = dsKomonsaki.Tables(0).Rows(i)
                    If dr("FromJigyoNendo") IsNot DBNull.Value AndAlso CDate(dr("FromJigyoNendo")) > UserContext.Komonsaki.FromBasicJigyoNendo Then
                        '処理対象となる内部IDを特定
                        UserContext.Komonsaki.NaibuID = CInt(dr("NaibuID"))
                        '処理対象となる処理年度を特定
                        '当年度
                        UserContext.Komonsaki.FromBasicJigyoNendo = CDate(dr("FromJigyoNendo"))
                        UserContext.Komonsaki.ToBasicJigyoNendo = CDate(dr("ToJigyoNendo"))
                        '処理年度
                        UserContext.Komonsaki.FromJigyoNendo = CDate(dr("FromJigyoNendo"))
                        UserContext.Komonsaki.ToJigyoNendo = CDate(dr("ToJigyoNendo"))
                        UserContext.Komonsaki.ShimebiMonth = NInt(dr("ShimebiMonth"))
                        UserContext.Komonsaki.ShimebiDay = NInt(dr("ShimebiDay"))

                        InitialUserContext = FormController.Instance.Copy2NewUserContext(UserContext)
                        uclBaseHeader.RedrawByContextData()
                        Exit For
                    End If
                    dr = Nothing
                Next

                '前年内部IDの正常性チェック
                If Not transferGW.CheckZennenNaibuID(UserContext, UserContext.Komonsaki.NaibuID) Then
                    CommonUIUtil.ShowTechnicalSupportMessage(UserContext _
                                                             , Me _
                                                             , "警告" _
                                                             , MessageBoxIcon.Warning _
                                                             , "前年内部ＩＤが不正であるため、『完了チェック』が正しく設定できませんでした。" & Environment.NewLine & "お手数ですが、テクニカルセンターに連絡してください。" _
                                                            )
                    Exit Sub
                End If

                '顧問先WSの年度Rangeチェック
                NaibuIDCollection = KanryoHyojiGW.GetValidNaibuIDCollection(UserContext, NaibuIDCollection)

                dsGsk = KanryoHyojiGW.GetKanryoKbn(UserContext)

                '完了表示データチェック
                Dim canShowFlg As Boolean
                ' Any failure while reading the flag (no rows, a null value, a failed conversion)
                ' counts as False, and the checkboxes then keep their current state.
                Try
                    canShowFlg = CBool(dsGsk.Tables(0).Rows(0).Item("KanryoHyojiKbn"))
                Catch ex As Exception
                    canShowFlg = False
                End Try

                If canShowFlg Then
                    ' Checkbox at position inx is matched with SSID(inx), so a checkbox's position
                    ' in cbxs decides which subsystem's ShorijokyoKbn sets it.
                    For inx As Integer = 0 To cbxs.Length - 1
                        cbxs(inx).Checked = NaibuIDCollection.GetKomonsakiValidNaibuIDData(SSID(inx)).ShorijokyoKbn
                    Next
                    Me.Refresh()
                End If

                ' This Exit Sub still passes through the outer Finally, which closes the progress
                ' dialog and resets the cursor.
                Exit Sub
            Catch ex As Exception
                ' Timeouts and deadlocks here ask the user to close the system menu, not to retry.
                ' Other errors are logged, and the exception text is added to the message.
                Select Case CommonUIUtil.GetExceptionBaseType(ex)
                    Case CommonUIUtil.ExceptionType.SqlExceptionTimeOut, CommonUIUtil.ExceptionType.SqlExceptionDeadLock
                        'ロックエラーメッセージを表示
                        UIUtil.ShowErrorMessage("他で使用中のため、システムメニューを一度、終了してください。", MessageBoxButtons.OK, , False)
                    Case Else
                        Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
                        UIUtil.ShowErrorMessage("処理年度更新画面処理でエラーが発生しました。" & vbCrLf & ex.Message, MessageBoxButtons.OK, , False)
                End Select
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
        Catch ex As Pap05InvalidOperationException
            Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, , False)
            Exit Sub
        Catch ex As FileNotFoundException
            Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, , False)
            Exit Sub
        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.ERR, ex.ToString)
            UIUtil.ShowErrorMessage("処理年度更新画面を開けません。", MessageBoxButtons.OK, , False)
            Exit Sub
        Finally
            ' progressForm stays Nothing until it is created, so exits before the wizard skip the
            ' Close call, and the cursor is reset on every path.
            If progressForm IsNot Nothing Then
                progressForm.Close()
                progressForm = Nothing
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 更新日数チェック
    ''' </summary>
    Private Function CheckUpdate() As Boolean
        ' The same copied context is passed to every subsystem block. A NaibuID adjusted by
        ' GetValidSubSystemNaibuID in one block is the input to the next block's adjustment. The
        ' tax block is checked only when the data version is at least 2008. Every other block is
        ' checked whenever its subsystem is in use. Exceptions are logged and rethrown to the
        ' caller.
        Try
            Dim errorSys As New ArrayList()
            Dim DBVersion As Integer

            '処理年度更新用コンテキスト
            Dim clsUserContext As UserContextData = FormController.Instance.Copy2NewUserContext(Me.UserContext)
            '処理年度更新を行う前に、顧問先WSで処理年度の更新がされているかの
            '確認を行う。
            '処理年度更新がされていない場合、前法人税等からコピーを行っても表示されない。

            '法人税
            clsUserContext.SubSystemID = SSID(SubSys.Hts)
            With New FwkKomonsakiUtilLogicGW
                DBVersion = .GetSubSystemDataVersion(clsUserContext, SSID(SubSys.Hts))

                If DBVersion >= 2008 Then
                    If .ShoriKbnInfo(clsUserContext).GetShoriKbnData(SSID(SubSys.Hts)).SubSystemUseFlg Then
                        ' 2008/08/19 内部ID範囲チェック追加
                        clsUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(clsUserContext, clsUserContext.Komonsaki.NaibuID)

                        ' A subsystem is reported only when it both has no client data and
                        ' IsUpdate returns False; either condition being true lets it pass.
                        If Not .HasKomonsakiData2(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Hts), DBVersion) Then
                            If Not FwkKomonsakiUtil.IsUpdate(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Hts), DBVersion) Then
                                errorSys.Add("法人税・地方税")
                            End If
                        End If
                    End If
                End If
            End With

            '科目内訳書
            clsUserContext.SubSystemID = SSID(SubSys.Kus)
            With New FwkKomonsakiUtilLogicGW
                If .ShoriKbnInfo(clsUserContext).GetShoriKbnData(SSID(SubSys.Kus)).SubSystemUseFlg Then
                    ' 2008/08/19 内部ID範囲チェック追加
                    clsUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(clsUserContext, clsUserContext.Komonsaki.NaibuID)

                    If Not .HasKomonsakiData(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Kus)) Then
                        ' CInt(Nothing) passes 0 as the version argument, unlike the tax block,
                        ' which passes the version it read.
                        If Not FwkKomonsakiUtil.IsUpdate(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Kus), CInt(Nothing)) Then
                            errorSys.Add("科目内訳書")
                        End If
                    End If
                End If
            End With

            '概況書
            clsUserContext.SubSystemID = SSID(SubSys.Jgs)
            With New FwkKomonsakiUtilLogicGW
                If .ShoriKbnInfo(clsUserContext).GetShoriKbnData(SSID(SubSys.Jgs)).SubSystemUseFlg Then
                    ' 2008/08/19 内部ID範囲チェック追加
                    clsUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(clsUserContext, clsUserContext.Komonsaki.NaibuID)

                    If Not .HasKomonsakiData(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Jgs)) Then
                        If Not FwkKomonsakiUtil.IsUpdate(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Jgs), CInt(Nothing)) Then
                            errorSys.Add("概況書")
                        End If
                    End If
                End If
            End With

            '減価償却
            clsUserContext.SubSystemID = SSID(SubSys.Gsk)
            With New FwkKomonsakiUtilLogicGW
                If .ShoriKbnInfo(clsUserContext).GetShoriKbnData(SSID(SubSys.Gsk)).SubSystemUseFlg Then
                    ' 2008/08/19 内部ID範囲チェック追加
                    clsUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(clsUserContext, clsUserContext.Komonsaki.NaibuID)

                    If Not .HasKomonsakiData(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Gsk)) Then
                        If Not FwkKomonsakiUtil.IsUpdate(clsUserContext, clsUserContext.Komonsaki.NaibuID, SSID(SubSys.Gsk), CInt(Nothing)) Then
                            errorSys.Add("減価償却")
                        End If
                    End If
                End If
            End With

            '更新日数チェックにひっからない場合
            If errorSys.Count > 0 Then
                Dim IDName As String = ""
                For Each IDtemp As String In errorSys
                    If IDName = "" Then
                        IDName = IDtemp
                    Else
                        IDName = IDName & "," & IDtemp
                    End If
                Next
                UIUtil.ShowMessage(clsUserContext, "Cmm_Err_HojinMenuUpdateCheck", "ID_NAME", IDName)
                Return False
            End If

            Return True
        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.ERR, ex.ToString())
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' ボタンイメージ変更処理
    ''' </summary>
    ''' <param name="target">対象となるボタン</param>
    ''' <param name="fileName">イメージファイル名</param>
    ''' <remarks></remarks>
    Private Sub ChengeButtonImage(ByVal target As JalnorexButton, ByVal fileName As String)
        ' The name is split on underscores. A "gray" prefix uses the one bitmap for all three
        ' states. A "houjin" name inserts "gr" or "on" after the prefix for the disabled and
        ' hot-track images: "houjin_a" gives "houjin_gr_a" and "houjin_on_a", and "houjin_a_b"
        ' gives "houjin_gr_a_b" and "houjin_on_a_b". Any other prefix, or a "houjin" name with
        ' another part count, leaves the button unchanged.
        Dim splitFileNames() As String = fileName.Split(New Char() {"_"c})
        Select Case splitFileNames(0)
            Case "gray"
                Dim bmp As Bitmap
                ' ResourceManager.GetObject returns Nothing for a name it cannot find, so a
                ' missing resource leaves the button without a background image and raises no
                ' error.
                bmp = CType(Resources.ResourceManager.GetObject(fileName), Bitmap)
                target.Appearance.ImageBackground = bmp
                target.Appearance.ImageBackgroundDisabled = bmp
                target.HotTrackAppearance.ImageBackground = bmp
            Case "houjin"
                Select Case splitFileNames.Length
                    Case 2
                        With Resources.ResourceManager
                            target.Appearance.ImageBackground = CType(.GetObject(fileName), Bitmap)
                            target.Appearance.ImageBackgroundDisabled = CType(.GetObject(String.Format("{0}_{1}_{2}", splitFileNames(0), "gr", splitFileNames(1))), Bitmap)
                            target.HotTrackAppearance.ImageBackground = CType(.GetObject(String.Format("{0}_{1}_{2}", splitFileNames(0), "on", splitFileNames(1))), Bitmap)
                        End With
                    Case 3
                        With Resources.ResourceManager
                            target.Appearance.ImageBackground = CType(.GetObject(fileName), Bitmap)
                            target.Appearance.ImageBackgroundDisabled = CType(.GetObject(String.Format("{0}_{1}_{2}_{3}", splitFileNames(0), "gr", splitFileNames(1), splitFileNames(2))), Bitmap)
                            target.HotTrackAppearance.ImageBackground = CType(.GetObject(String.Format("{0}_{1}_{2}_{3}", splitFileNames(0), "on", splitFileNames(1), splitFileNames(2))), Bitmap)
                        End With
                End Select
        End Select
    End Sub


#End Region

End Class
