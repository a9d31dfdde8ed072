' Holds the transfer wizard's version-update step and three small helpers. ExecuteTransferUpdate
' handles each chosen subsystem in a fixed order: corporate/local tax check, then 科目内訳書, 概況書,
' 減価償却, 配当等支払調書, 年末調整 and 支払調書. For each one it loads that subsystem's menu form by reflection and
' builds a fresh UserContextData for every targeted client. It then calls a named method on the
' form, so failures are found by name only at run time. The helpers set the F5/F6 labels from the
' business category, check whether a subsystem may be used, and test whether a category radio
' button is checked. They read state kept elsewhere in the partial class: DataHolder, m_Kbn and
' JalnorexFunctionControl1.
Option Explicit On

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library

Imports Jalnorex.Ixvorio.Framework.Data

Partial Public Class frmCmmTransferWizard
    Inherits Framework.UI.FormBase

#Region "Enum and Struct:private"
    ''' <summary>
    ''' Values follow declaration order from zero, so inserting a member shifts the value of every
    ''' later one.
    ''' </summary>
    Private Enum TransferSubSystemPoint
        HojinZai
        HojinHts        '法人税・地方税
        HojinKus        '科目内訳書
        HojinJgs        '概況書
        HojinGsk        '減価償却
        HojinShz        '消費税
        HojinHtt        '配当等支払調書
        KojinZai        '財務連動
        KojinKkt        '確定申告
        KojinKoj        '控除所得
        KojinGsk        '減価償却
        KojinShz        '消費税
        Nen             '年末調整
        Hcs             '支払調書
        Nky             '入力関連(納税者入力/計算シート設定)
        NkyDenSetNen    '電子申告設定
        Szk
    End Enum

    ''' <summary>
    ''' エラーとなるときに表示する顧問先情報
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure ErrKomonsakiData
        Dim KomonsakiID As String
        Dim KomonsakiName As String
        ''' <summary>
        ''' An untyped ArrayList, so readers must cast each entry to the type that was stored.
        ''' </summary>
        Dim SubSystemName As ArrayList
    End Structure
#End Region

#Region "Fields"
#End Region

#Region "Method:private"
    ''' <summary>
    ''' Returns False in three cases: the Hts version pre-check is acknowledged with OK, the
    ''' confirmation is not answered Yes, or the Hts client check finds errors and the user presses
    ''' OK. targetList holds KomonsakiIDs, and clients in shijiData.KomonsakiList are processed only
    ''' when their ID is in it. The Hts section only checks and updates nothing; the other sections
    ''' call an update method on each client.
    ''' </summary>
    Private Function ExecuteTransferUpdate(
                shijiData As TransferShijiDataHolder,
                msgID As String,
                msgText As String,
                isHtsUpdate As Boolean,
                htsDataVersion As Integer,
                isKusUpdate As Boolean,
                isJgsUpdate As Boolean,
                isGskUpdate As Boolean,
                isHttUpdate As Boolean,
                targetList As ArrayList,
                isNenUpdate As Boolean,
                nenDataVersion As Integer,
                isHcsUpdate As Boolean,
                hcsDataVersion As Integer
        ) As Boolean

        ' Reused by every section; the Nen and Hcs sections pass their form names directly and
        ' leave it unchanged.
        Dim frmMenuTypeName As String = Nothing

        '法人税・地方税は2014年度時点でバージョンアップがない。表示上２５年度のデータバージョンは存在しないため
        '更新処理前にチェックする。
        If isHtsUpdate AndAlso htsDataVersion < 2015 AndAlso
            UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", "サブシステム：法人税・地方税", , , ,) = Windows.Forms.DialogResult.OK Then
            ' Example: isHtsUpdate True with htsDataVersion 2014 shows the check message, and an
            ' OK result aborts before any confirmation. Because of AndAlso, the message appears
            ' only when both earlier conditions hold, and any other dialog result falls through.
            Return False
        End If

        '確認メッセージ表示
        If UIUtil.ShowMessage(Me.UserContext, msgID, "ID_NAME", msgText, , , ,) = Windows.Forms.DialogResult.Yes Then
            ' Replaced for each client, so no settings carry over from one client or subsystem to
            ' the next.
            Dim targetContext As UserContextData

            ' UserContextのドメインを取得する
            Dim objComFW As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW()

            ' Holds the menu form instance created by reflection for the current section, and is
            ' overwritten by the next section.
            Dim A As Object
            ' Collects one line per client whose Hts version check reports an error, in the form
            ' "顧問先：ID Name".
            Dim strErrKomon As String

            '法人税・地方税
            If isHtsUpdate = True Then

#Region "法人税・地方税"
                    ' An exception from loading the assembly or from any client ends this section
                    ' only: the rest of its clients are skipped, the error message names the
                    ' subsystem, and the next section still runs.
                    Try
                        frmMenuTypeName = "frmHtsMenu"
                        ' The assembly name carries the data version, so htsDataVersion 2016 loads
                        ' "Hts.UI2016.dll".
                        A = InstanceUtil.CreateInstance("Hts.UI" & htsDataVersion & ".dll", frmMenuTypeName)

                    ' Starts empty so that the later non-empty test reflects only this run's
                    ' errors.
                    strErrKomon = String.Empty

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList
                            ' 対象となる顧問先を選択した場合のみ処理を行う
                        If (targetList.Contains(komonsaki.KomonsakiID)) Then

                            ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                            targetContext = New UserContextData()
                            ' JimushoID and SubSystemID are set before
                            ' GetValidNaibuIDUsingTransfer2, because the partly built context is
                            ' passed to that call.
                            targetContext.JimushoID = MyBase.UserContext.JimushoID
                            targetContext.SubSystemID = "Hts"
                            targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                            ' GetUserContextData returns the context that is used from here on,
                            ' replacing the one built above.
                            targetContext = objComFW.GetUserContextData(targetContext)
                            ' Set after the replacement above so that the version lands on the
                            ' object actually passed to the check.
                            targetContext.SubSystemVersion = htsDataVersion

                            ' NBool turns the reflected result into a Boolean; True means the
                            ' client has a version-update error and is added to the list.
                            If (NullReplace.NBool(InstanceUtil.ExcuteInstanceMethod(A, "IsHtsVersionUpdateError", targetContext, True))) Then
                                strErrKomon = strErrKomon + "顧問先：" & komonsaki.KomonsakiID & " " & komonsaki.Name & Environment.NewLine
                            End If
                        End If
                    Next

                        ' When the list is non-empty it is shown to the user; only an OK result
                        ' stops the whole update with False.
                        If (strErrKomon <> String.Empty) Then
                            If UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdateCheckHojin", "ID_NAME", strErrKomon, , , ,) = Windows.Forms.DialogResult.OK Then
                                Return False
                            End If
                        End If
                    Catch ex As Exception
                        ' Shown for any exception in this section. The method still goes on and
                        ' can return True.
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "法人税・地方税", , , ,)
                    End Try
#End Region

            End If

                '科目内訳書
                If isKusUpdate = True Then

#Region "科目内訳書"
                    Try

                        ' The assembly name has no version number, unlike Hts, Nen and Hcs.
                        frmMenuTypeName = "frmKusMenu"
                        A = InstanceUtil.CreateInstance("Kus.UI.dll", frmMenuTypeName)

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList
                            ' 対象となる顧問先を選択した場合のみ処理を行う
                            If (targetList.Contains(komonsaki.KomonsakiID)) Then

                                ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                                targetContext = New UserContextData()
                                targetContext.JimushoID = MyBase.UserContext.JimushoID
                                targetContext.SubSystemID = "Kus"
                                targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                                targetContext = objComFW.GetUserContextData(targetContext)

                                ' The extra True argument is passed through to the reflected
                                ' method; its meaning is defined by the loaded form.
                                InstanceUtil.ExcuteInstanceMethod(A, "KusVersionUpdate", targetContext, True)
                            End If

                        Next
                    Catch ex As Exception
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "科目内訳書", , , ,)
                    End Try
#End Region

                End If

                '概況書
                If isJgsUpdate = True Then

#Region "概況書"
                    Try

                        frmMenuTypeName = "frmJgsMenu"
                        A = InstanceUtil.CreateInstance("Jgs.UI.dll", frmMenuTypeName)

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList
                            ' 対象となる顧問先を選択した場合のみ処理を行う
                            If (targetList.Contains(komonsaki.KomonsakiID)) Then

                                ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                                targetContext = New UserContextData()
                                targetContext.JimushoID = MyBase.UserContext.JimushoID
                                targetContext.SubSystemID = "Jgs"
                                targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                                targetContext = objComFW.GetUserContextData(targetContext)

                                InstanceUtil.ExcuteInstanceMethod(A, "JgsVersionUpdate", targetContext, True)
                            End If

                        Next
                    Catch ex As Exception
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "概況書", , , ,)
                    End Try
#End Region

                End If

                '減価償却が指定されている場合
                If isGskUpdate = True Then

#Region "減価償却"
                    Try

                        ' Checked in order: "H" in either shijiData.BusinessKbn or m_Kbn selects
                        ' the corporate form before "K" is tested. If neither is "H" or "K",
                        ' frmMenuTypeName keeps whatever an earlier section set, or Nothing. A
                        ' Nothing BusinessKbn throws on Equals and is handled by the Catch below.
                        If ((shijiData.BusinessKbn.Equals("H") OrElse m_Kbn.Equals("H"))) Then
                            frmMenuTypeName = "frmGskMenu"
                        ElseIf ((shijiData.BusinessKbn.Equals("K") OrElse m_Kbn.Equals("K"))) Then
                            frmMenuTypeName = "frmGskMenuKojin"
                        End If

                        A = InstanceUtil.CreateInstance("Gsk.UI.dll", frmMenuTypeName)

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList
                            ' 対象となる顧問先を選択した場合のみ処理を行う
                            If (targetList.Contains(komonsaki.KomonsakiID)) Then

                                ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                                targetContext = New UserContextData()
                                targetContext.JimushoID = MyBase.UserContext.JimushoID
                                targetContext.SubSystemID = "Gsk"
                                targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                                targetContext = objComFW.GetUserContextData(targetContext)

                                ' Called with the context only and no trailing Boolean, unlike
                                ' Kus, Jgs, Nen and Hcs.
                                InstanceUtil.ExcuteInstanceMethod(A, "GskBasicInfoUpdate", targetContext)
                            End If

                        Next
                    Catch ex As Exception
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "減価償却", , , ,)
                    End Try
#End Region

                End If

                '配当等支払調書が指定されている場合
                If isHttUpdate = True Then

#Region "法定調書MK"
                    Try
                        frmMenuTypeName = "frmHttMenu"
                        A = InstanceUtil.CreateInstance("Htt.UI.dll", frmMenuTypeName)

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList

                            '対象となる顧問先を選択した場合のみ処理を行う
                            If (targetList.Contains(komonsaki.KomonsakiID)) Then

                                ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                                targetContext = New UserContextData()
                                targetContext.JimushoID = MyBase.UserContext.JimushoID
                                targetContext.SubSystemID = "Htt"
                                targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                                targetContext = objComFW.GetUserContextData(targetContext)

                                ' Called with the context only, the same as the 減価償却 call.
                                InstanceUtil.ExcuteInstanceMethod(A, "HttVersionUpdate", targetContext)

                            End If
                        Next
                    Catch ex As Exception
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "配当等支払調書", , , ,)
                    End Try
#End Region

                End If

                If isNenUpdate Then

#Region "法定調書NEN"
                    Try
                        ' The assembly name comes from String.Format; for example, nenDataVersion
                        ' 2020 gives "Nen.UI2020.dll".
                        A = InstanceUtil.CreateInstance(String.Format("Nen.UI{0}.dll", nenDataVersion), "frmNenMenu")

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList

                            '対象となる顧問先を選択した場合のみ処理を行う
                            If (targetList.Contains(komonsaki.KomonsakiID)) Then

                                ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                                targetContext = New UserContextData()
                                targetContext.JimushoID = MyBase.UserContext.JimushoID
                                targetContext.SubSystemID = "Nen"
                                targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                                targetContext = objComFW.GetUserContextData(targetContext)

                                InstanceUtil.ExcuteInstanceMethod(A, "NenVersionUpdate", targetContext, True)
                            End If
                        Next
                    Catch ex As Exception
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "年末調整", , , ,)
                    End Try
#End Region

                End If

                If isHcsUpdate Then

#Region "法定調書Hcs"
                    Try
                        ' Follows the Nen pattern; hcsDataVersion 2020 gives "Hcs.UI2020.dll".
                        A = InstanceUtil.CreateInstance(String.Format("Hcs.UI{0}.dll", hcsDataVersion), "frmHcsMenu")

                        '選択された顧問先一覧をループ
                        For Each komonsaki As KomonsakiSelectData In shijiData.KomonsakiList

                            '対象となる顧問先を選択した場合のみ処理を行う
                            If (targetList.Contains(komonsaki.KomonsakiID)) Then

                                ' ユーザーコンテキスト生成(ついでに顧問先のドメインもセットする)
                                targetContext = New UserContextData()
                                targetContext.JimushoID = MyBase.UserContext.JimushoID
                                targetContext.SubSystemID = "Hcs"
                                targetContext.Komonsaki.NaibuID = New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(targetContext, komonsaki.NaibuID, Nothing, Nothing)
                                targetContext = objComFW.GetUserContextData(targetContext)
                                InstanceUtil.ExcuteInstanceMethod(A, "HcsVersionUpdate", targetContext, True)

                            End If
                        Next
                    Catch ex As Exception
                        UIUtil.ShowMessage(Me.UserContext, "Cmm_Err_TransferUpdate", "ID_NAME", "支払調書", , , ,)
                    End Try
#End Region

                End If

            ' Reached after a Yes confirmation even if every subsystem section failed, because
            ' each failure is only reported in its own Catch.
            Return True
        Else
            ' The confirmation was answered with something other than Yes, so no subsystem was
            ' touched.
            Return False
        End If
    End Function

    ''' <summary>
    ''' 業務区分に基づきコントロールの活性状態を設定します。
    ''' </summary>
    ''' <param name="gyomuKubun"></param>
    ''' <remarks></remarks>
    Private Sub SetTransferSettingFunction(ByVal gyomuKubun As String)
        ' An empty text later disables the key. Any category not listed below leaves both texts
        ' empty and therefore both F5 and F6 disabled.
        Dim f5KeyText As String = String.Empty
        Dim f6KeyText As String = String.Empty

        ' "K" enables F5 and F6; "S" enables only F6; "H" and "N" enable only F5 with a plain "設定"
        ' label.
        Select Case gyomuKubun
            Case "K"
                f5KeyText = "確定申告" + Environment.NewLine + "設定"
                f6KeyText = "相続贈与" + Environment.NewLine + "設定"

            Case "S"
                f6KeyText = "相続贈与" + Environment.NewLine + "設定"

            Case "H", "N"
                f5KeyText = "設定"
        End Select

        JalnorexFunctionControl1.F5KeyText = f5KeyText
        ' The enabled state follows the text, so a key is active exactly when it has a label.
        JalnorexFunctionControl1.F5Enabled = Not String.IsNullOrEmpty(f5KeyText)
        JalnorexFunctionControl1.F6KeyText = f6KeyText
        JalnorexFunctionControl1.F6Enabled = Not String.IsNullOrEmpty(f6KeyText)
    End Sub

    ''' <summary>
    ''' 指定されたサブシステムIDは参照可能かをチェックします。
    ''' </summary>
    ''' <param name="subSystemID">サブシステムID</param>
    ''' <param name="controlID">コントロールID</param>
    ''' <remarks></remarks>
    Friend Function IsValidUseSubSystem(subSystemID As String, Optional controlID As String = "") As Boolean

        ' The result is True only when the clients may use the subsystem and the permission check
        ' also passes.
        Dim isValid As Boolean = False
        Dim aco As New AccessControllerInfoData
        aco.UserID = Me.UserContext.User.UserID
        ' The form name is used as FormID, so permissions are looked up for this wizard form.
        aco.FormID = Me.Name
        aco.SubSystemID = subSystemID
        aco.ControlID = controlID

        '顧問先のサブシステム使用可否と権限を確認
        If IsUseSubSystemKomons(DirectCast(Me.DataHolder, TransferShijiDataHolder).ShoriKbnCollectionList, aco.SubSystemID) AndAlso
            AccessController.Instance.HasPermission(Me.UserContext, aco).Valid Then
            isValid = True
        End If

        aco = Nothing
        Return isValid
    End Function

    ''' <summary>連携処理画面の対象区分の選択状況を取得し、1つ以上選択されていればTrueを返す</summary>
    ''' <param name="transferShijiBusinessKubunControl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsExistCheckedBusinessKubunRadioButton(transferShijiBusinessKubunControl As Windows.Forms.Control) As Boolean
        ' Throws InvalidCastException if the control is not a TransferShijiBusinessKbn. Only the
        ' direct children of grpBusinessKbn are inspected, and Any returns False when the group
        ' holds no radio buttons.
        Dim isExistCheckedRadioButton As Boolean = DirectCast(DirectCast(transferShijiBusinessKubunControl, TransferShijiBusinessKbn).grpBusinessKbn, Windows.Forms.Control).Controls.OfType(Of Windows.Forms.RadioButton)().Any(Function(childControl) childControl.Checked)

        Return isExistCheckedRadioButton
    End Function

#End Region

End Class
