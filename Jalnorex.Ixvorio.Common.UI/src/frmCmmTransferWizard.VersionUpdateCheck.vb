' Checks every client in a transfer instruction for selected subsystems that IsUpdate reports as
' not updated, and decides from those failures whether the transfer may go on. Per client,
' CheckUpdate reads the position flags in the transfer data, resolves the client's internal ID for
' each selected subsystem and calls IsUpdate when that subsystem's usage flag is on. Failures are
' then regrouped per subsystem into message text and client-ID lists. A revision check per failing
' subsystem may show an error and stop, and ExecuteTransferUpdate is called once for a single
' client or once per failing subsystem. Any False along this path makes CheckUpdate return False.
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.Windows.Forms


Partial Public Class frmCmmTransferWizard
    Inherits FormBase

    '--------------------------------------------------------------------------------
    '   バージョンアップのチェック
    '--------------------------------------------------------------------------------
    '   Parameters:
    '       dtc                     転送データーセットクラス
    '       dth                     転送ヘッダークラス
    '   機能：
    '       バージョンアップのチェック
    '--------------------------------------------------------------------------------
    Private Function CheckUpdate(ByVal dth As TransferShijiDataHolder, _
                    ByVal dtc As TransferData) As Boolean

        ' Any exception from the gateways, the dialogs or ExecuteTransferUpdate is logged at Error
        ' level and rethrown, so callers receive the exception rather than a False result.
        Try
            '構造体の宣言
            Dim lNoVerUpFwkKomonsakis As New Collections.ArrayList
            ' One context object is reused for every client and subsystem. Each check block
            ' overwrites SubSystemID, Komonsaki.NaibuID and Komonsaki.Kubun before its
            ' ShoriKbnInfo and IsUpdate calls, so those calls see the current client and
            ' subsystem.
            Dim lFwkUserContext As New UserContextData
            ' Only the office ID is copied from the form's UserContext here. The later revision
            ' checks pass UserContext itself.
            lFwkUserContext.JimushoID = UserContext.JimushoID
            Dim lFwkLogicGW As New FwkKomonsakiUtilLogicGW

            ' lNenversion and lHcsversion are read from the data source only while still 0, which
            ' means on the first client whose matching flag is set. The value is then reused for
            ' later clients and handed on to ExecuteTransferUpdate. A read that returns 0 is
            ' repeated for the next client.
            Dim lNenversion As Integer = 0
            Dim lHcsversion As Integer = 0
            ' Assigned only in the Hts block, so this holds the version read for the latest client
            ' with flag 1 set, or the Integer default 0 if no client had it. It is passed to every
            ' ExecuteTransferUpdate call except the multi-client Nen and Hcs calls.
            Dim lEntorySubsystemVersion As Integer

            ' An empty client list skips this loop, leaves the failure list empty and leads
            ' straight to Return True.
            For i As Integer = 0 To dth.KomonsakiList.Length - 1
                Dim lErrData As ErrKomonsakiData

                ' The record is filled anew for each client and is kept only if at least one
                ' subsystem name is added to SubSystemName.
                lErrData.KomonsakiID = dth.KomonsakiList(i).KomonsakiID
                lErrData.KomonsakiName = dth.KomonsakiList(i).Name
                ' A new list for each client keeps names from the previous client from carrying
                ' over.
                lErrData.SubSystemName = New Collections.ArrayList

                ' The business category decides which subsystems are checked. "H" covers flags 1,
                ' 2, 3, 4 and 6 with Kubun 0, and "K" covers only flag 10 with Kubun 1. Either the
                ' header value or m_Kbn selects a branch, and the "H" test is made first. Flags 12
                ' and 13 are checked after this block whatever the category.
                If dth.BusinessKbn = "H" Or m_Kbn = "H" Then
                    lFwkUserContext.Komonsaki.Kubun = 0

                    ' TransferSubSystem is read by position, and the character "1" marks that
                    ' subsystem as selected for transfer.
                    If dtc.TransferSubSystem(1) = "1"c Then
                        lFwkUserContext.SubSystemID = "Hts"

                        '内部IDのチェック 
                        lFwkUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(lFwkUserContext, _
                                                                                            dth.KomonsakiList(i).NaibuID)
                        ' Hts is the only H-side subsystem whose data version is read. Its check
                        ' runs only with the usage flag on and a version of at least 2008, and it
                        ' passes that version to IsUpdate, while the other H-side checks pass 0.
                        ' For example, a version of 2007 skips the check, so the client is never
                        ' reported for Hts.
                        lEntorySubsystemVersion = lFwkLogicGW.GetSubSystemDataVersion(lFwkUserContext, "Hts")

                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Hts").SubSystemUseFlg = True _
                           And lEntorySubsystemVersion >= 2008 Then
                            ' A False from IsUpdate records the subsystem's display name. These
                            ' exact strings are matched again in the Select Case below, so both
                            ' places must stay identical.
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Hts", lEntorySubsystemVersion) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("法人税・地方税")
                            End If
                        End If
                    End If

                    ' Kus, Jgs and Htt follow one pattern: set the subsystem ID, resolve the
                    ' internal ID, then call IsUpdate with version 0 only if the subsystem's usage
                    ' flag is on.
                    If dtc.TransferSubSystem(2) = "1"c Then
                        lFwkUserContext.SubSystemID = "Kus"

                        '内部IDのチェック 
                        lFwkUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(lFwkUserContext, _
                                                                                            dth.KomonsakiList(i).NaibuID)


                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Kus").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Kus", 0) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("科目内訳書")
                            End If
                        End If
                    End If

                    If dtc.TransferSubSystem(3) = "1"c Then
                        lFwkUserContext.SubSystemID = "Jgs"

                        '内部IDのチェック 
                        lFwkUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(lFwkUserContext, _
                                                                                            dth.KomonsakiList(i).NaibuID)


                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Jgs").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Jgs", 0) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("概況書")
                            End If
                        End If
                    End If

                    ' Gsk resolves its internal ID through GetValidNaibuIDUsingTransfer2 on a new
                    ' FwkKomonsakiUtilLogicGW instance, passing Nothing for the last two
                    ' arguments, instead of through GetValidSubSystemNaibuID. The K branch does
                    ' the same.
                    If dtc.TransferSubSystem(4) = "1"c Then
                        lFwkUserContext.SubSystemID = "Gsk"

                        '内部IDのチェック 
                        lFwkUserContext.Komonsaki.NaibuID = New FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(lFwkUserContext, _
                                                                                            dth.KomonsakiList(i).NaibuID, Nothing, Nothing)


                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Gsk").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Gsk", 0) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("減価償却")
                            End If
                        End If
                    End If

                    If dtc.TransferSubSystem(6) = "1"c Then
                        lFwkUserContext.SubSystemID = "Htt"

                        '内部IDのチェック 
                        lFwkUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(lFwkUserContext, _
                                                                                            dth.KomonsakiList(i).NaibuID)


                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Htt").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Htt", 0) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("配当等支払調書")
                            End If
                        End If
                    End If

                ElseIf dth.BusinessKbn = "K" Or m_Kbn = "K" Then
                    ' In the K branch, flag 10 is the only check. It reports under the same
                    ' display name as the H-side Gsk check, so both land in one message group.
                    lFwkUserContext.Komonsaki.Kubun = 1


                    If dtc.TransferSubSystem(10) = "1"c Then
                        lFwkUserContext.SubSystemID = "Gsk"

                        '内部IDのチェック 
                        lFwkUserContext.Komonsaki.NaibuID = New FwkKomonsakiUtilLogicGW().GetValidNaibuIDUsingTransfer2(lFwkUserContext, _
                                                                                            dth.KomonsakiList(i).NaibuID, Nothing, Nothing)


                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Gsk").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Gsk", 0) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("減価償却")
                            End If
                        End If
                    End If
                End If

                ' Nen and Hcs take the client's own Kubun rather than the fixed 0 or 1 of the
                ' branches. They also run when neither business category matched.
                If dtc.TransferSubSystem(12) = "1"c Then
                    lFwkUserContext.Komonsaki.Kubun = dth.KomonsakiList(i).Kubun
                    lFwkUserContext.SubSystemID = "Nen"

                    '内部IDのチェック 
                    lFwkUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(lFwkUserContext, _
                                                                                        dth.KomonsakiList(i).NaibuID)

                    If lNenversion = 0 Then
                        'バージョンの取得を行う。
                        lNenversion = lFwkLogicGW.GetSubSystemDataVersion(lFwkUserContext, "Nen")
                    End If
                    ' Below 2018 the Nen check is skipped. Because a nonzero value is cached, a
                    ' version of, say, 2017 means no later client is checked for Nen either.
                    If lNenversion >= 2018 Then
                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Nen").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Nen", lNenversion) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("年末調整")
                            End If
                        End If
                    End If
                End If

                ' Hcs mirrors the Nen block: it uses the client's own Kubun, reads the version
                ' once into lHcsversion, checks only at 2018 or above with the usage flag on, and
                ' passes that version to IsUpdate.
                If dtc.TransferSubSystem(13) = "1"c Then
                    lFwkUserContext.Komonsaki.Kubun = dth.KomonsakiList(i).Kubun
                    lFwkUserContext.SubSystemID = "Hcs"

                    '内部IDのチェック 
                    lFwkUserContext.Komonsaki.NaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(lFwkUserContext, _
                                                                                        dth.KomonsakiList(i).NaibuID)

                    If lHcsversion = 0 Then
                        'バージョンの取得を行う。
                        lHcsversion = lFwkLogicGW.GetSubSystemDataVersion(lFwkUserContext, "Hcs")
                    End If

                    If lHcsversion >= 2018 Then
                        If lFwkLogicGW.ShoriKbnInfo(lFwkUserContext).GetShoriKbnData("Hcs").SubSystemUseFlg = True Then
                            If FwkKomonsakiUtil.IsUpdate(lFwkUserContext, lFwkUserContext.Komonsaki.NaibuID, "Hcs", lHcsversion) = False Then
                                '更新がないエラーテーブルに追加
                                lErrData.SubSystemName.Add("支払調書")
                            End If
                        End If
                    End If
                End If

                ' Only clients with at least one failing subsystem enter the failure list. If none
                ' do, the method returns True without showing any dialog.
                If lErrData.SubSystemName.Count > 0 Then
                    '更新がないエラーテーブルに追加
                    lNoVerUpFwkKomonsakis.Add(lErrData)
                End If
            Next

            ' This second pass regroups the failures by subsystem. For each display name it sets a
            ' flag, records the client ID, and appends a line with the ID and name to that
            ' subsystem's message text, which starts with a header line followed by a blank line.
            If lNoVerUpFwkKomonsakis.Count > 0 Then
                Dim lErrHojin As Boolean = False
                Dim lErrKaisei As Boolean = False
                Dim lErrGeninHojyo As Boolean = False
                Dim lErrKessan As Boolean = False
                Dim lErrHaitou As Boolean = False
                Dim lErrNen As Boolean = False
                Dim lErrHcs As Boolean = False
                Dim lHojinSKN As New ArrayList
                Dim lKaiseiSKN As New ArrayList
                Dim lGeninHojyoSKN As New ArrayList
                Dim lKessanSKN As New ArrayList
                Dim lHaitouSKN As New ArrayList
                Dim lHcsSKN As New ArrayList
                Dim lNenSKN As New ArrayList
                Dim lArrKomonsakiID As New ArrayList
                ' Worked example: if client 001 named A fails Hts and Kus, lHojinEror and
                ' lKaiseiEror each gain the line "顧問先：001 A" plus CRLF after their headers, and
                ' lHojinSKN and lKaiseiSKN each hold 001.
                Dim lHojinEror As String = "サブシステム：法人税・地方税" & vbCrLf + vbCrLf
                Dim lKaiseiEror As String = "サブシステム：科目内訳書" & vbCrLf + vbCrLf
                Dim lGeninHojyoEror As String = "サブシステム：概況書" & vbCrLf + vbCrLf
                Dim lKessanEror As String = "サブシステム：減価償却" & vbCrLf + vbCrLf
                Dim lHaitouEror As String = "サブシステム：配当等支払調書" & vbCrLf + vbCrLf
                Dim lNenEror As String = "サブシステム：年末調整" & vbCrLf + vbCrLf
                Dim lHcsEror As String = "サブシステム：支払調書" & vbCrLf + vbCrLf

                For Each _ErData As ErrKomonsakiData In lNoVerUpFwkKomonsakis

                    For Each _SubName As String In _ErData.SubSystemName
                        ' A name matching none of the seven cases falls through the Select Case,
                        ' but its client ID is still added to lArrKomonsakiID below.
                        Select Case _SubName
                            Case "法人税・地方税"
                                lErrHojin = True
                                lHojinSKN.Add(_ErData.KomonsakiID)
                                lHojinEror = lHojinEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                            Case "科目内訳書"
                                lErrKaisei = True
                                lKaiseiSKN.Add(_ErData.KomonsakiID)
                                lKaiseiEror = lKaiseiEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                            Case "概況書"
                                lErrGeninHojyo = True
                                lGeninHojyoSKN.Add(_ErData.KomonsakiID)
                                lGeninHojyoEror = lGeninHojyoEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                            Case "減価償却"
                                lErrKessan = True
                                lKessanSKN.Add(_ErData.KomonsakiID)
                                lKessanEror = lKessanEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                            Case "配当等支払調書"
                                lErrHaitou = True
                                lHaitouSKN.Add(_ErData.KomonsakiID)
                                lHaitouEror = lHaitouEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                            Case "年末調整"
                                lErrNen = True
                                lNenSKN.Add(_ErData.KomonsakiID)
                                lNenEror = lNenEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                            Case "支払調書"
                                lErrHcs = True
                                lHcsSKN.Add(_ErData.KomonsakiID)
                                lHcsEror = lHcsEror & "顧問先：" & _ErData.KomonsakiID & " " & _ErData.KomonsakiName + vbCrLf

                        End Select
                        ' Every failing client-subsystem pair adds the ID here, so a client
                        ' failing two subsystems appears twice. This list is used only by the
                        ' single-client ExecuteTransferUpdate call.
                        lArrKomonsakiID.Add(_ErData.KomonsakiID)
                    Next
                Next

                ' Each failing subsystem except Gsk has its highest recorded revision compared
                ' with a fixed revision string. When CompareRevision returns -1, a message listing
                ' the affected clients is shown.
                Dim lFwkLogicVerUpGW As New FwkVersionControlLogicGW

                '法人税・地方税のみの最新バージョンかをチェックする
                If lErrHojin Then
                    If Strings.CompareRevision(lFwkLogicVerUpGW.GetSubSystemVersionHistory(UserContext, "Hts").MaxVersionData.Revision, "27.0.50") = -1 Then
                        ' For Hts, Kus, Jgs and Htt, the method returns False only when the dialog
                        ' returns OK. Any other result moves on to the next check.
                        If UIUtil.ShowMessage(UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", lHojinEror, "", "", "", "") = DialogResult.OK Then
                            Return False
                        End If
                    End If
                End If

                '科目内訳書のみの最新バージョンかをチェックする
                If lErrKaisei Then
                    If Strings.CompareRevision(lFwkLogicVerUpGW.GetSubSystemVersionHistory(UserContext, "Kus").MaxVersionData.Revision, "26.0.50") = -1 Then
                        If UIUtil.ShowMessage(UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", lKaiseiEror, "", "", "", "") = DialogResult.OK Then
                            Return False
                        End If
                    End If
                End If

                '概況書のみの最新バージョンかをチェックする
                If lErrGeninHojyo Then
                    If Strings.CompareRevision(lFwkLogicVerUpGW.GetSubSystemVersionHistory(UserContext, "Jgs").MaxVersionData.Revision, "27.0.50") = -1 Then
                        If UIUtil.ShowMessage(UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", lGeninHojyoEror, "", "", "", "") = DialogResult.OK Then
                            Return False
                        End If
                    End If
                End If

                '配当等支払調書のみの最新バージョンかをチェックする
                If lErrHaitou Then
                    If Strings.CompareRevision(lFwkLogicVerUpGW.GetSubSystemVersionHistory(UserContext, "Htt").MaxVersionData.Revision, "27.0.50") = -1 Then
                        If UIUtil.ShowMessage(UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", lHaitouEror, "", "", "", "") = DialogResult.OK Then
                            Return False
                        End If
                    End If
                End If

                ''年末調整のみの最新バージョンかをチェックする
                If lErrNen Then
                    If Strings.CompareRevision(lFwkLogicVerUpGW.GetSubSystemVersionHistory(UserContext, "Nen").MaxVersionData.Revision, "30.0.50") = -1 Then
                        ' For Nen and Hcs the dialog result is ignored, and False is returned
                        ' whenever the comparison returns -1.
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", lNenEror, "", "", "", "")
                        Return False
                    End If
                End If

                ''支払調書のみの最新バージョンかをチェックする
                If lErrHcs Then
                    If Strings.CompareRevision(lFwkLogicVerUpGW.GetSubSystemVersionHistory(UserContext, "Hcs").MaxVersionData.Revision, "30.0.50") = -1 Then
                        UIUtil.ShowMessage(UserContext, "Cmm_Err_TransferUpdateCheck1", "ID_NAME", lHcsEror, "", "", "", "")
                        Return False
                    End If
                End If

                '尋ねるメッセージの表示
                If dth.KomonsakiList.Length = 1 Then
                    ' With exactly one client, all failing display names are joined with commas.
                    ' For example, a client failing Hts and Kus gives "法人税・地方税,科目内訳書".
                    Dim lFirstSubsystemName As String = String.Empty
                    For Each _ErrKomonsakiData As ErrKomonsakiData In lNoVerUpFwkKomonsakis
                        For Each _SubName As String In _ErrKomonsakiData.SubSystemName
                            If lFirstSubsystemName = String.Empty Then
                                lFirstSubsystemName = _SubName
                            Else
                                lFirstSubsystemName &= "," & _SubName
                            End If
                        Next
                    Next

                    ' The single-client path makes one ExecuteTransferUpdate call with message ID
                    ' Cmm_Con_TransferUpdateCheck1, every subsystem flag, both cached versions and
                    ' the full client-ID list.
                    If Not ExecuteTransferUpdate(dth, _
                                       "Cmm_Con_TransferUpdateCheck1", _
                                       lFirstSubsystemName, _
                                       lErrHojin, lEntorySubsystemVersion, _
                                       lErrKaisei, _
                                       lErrGeninHojyo, _
                                       lErrKessan, lErrHaitou, lArrKomonsakiID, lErrNen, lNenversion, lErrHcs, lHcsversion) Then
                        Return False
                    End If
                Else
                    ' With several clients, ExecuteTransferUpdate is called once per failing
                    ' subsystem, in the order Hts, Kus, Jgs, Gsk, Htt, Nen, Hcs. Each call uses
                    ' message ID Cmm_Con_TransferUpdateCheck2 and passes that subsystem's message
                    ' text and client list, with only its own flag True. The first False stops the
                    ' remaining calls.
                    If lErrHojin = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                   "Cmm_Con_TransferUpdateCheck2", _
                                   lHojinEror, _
                                   True, lEntorySubsystemVersion, _
                                  False, _
                                   False, _
                                   False, _
                                   False, _
                                   lHojinSKN, False, 0, False, 0) Then
                            Return False
                        End If
                    End If

                    If lErrKaisei = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                          "Cmm_Con_TransferUpdateCheck2", _
                                          lKaiseiEror, _
                                          False, lEntorySubsystemVersion, _
                                          True, _
                                          False, _
                                          False, _
                                          False, _
                                          lKaiseiSKN, False, 0, False, 0) Then
                            Return False
                        End If
                    End If

                    If lErrGeninHojyo = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                                      "Cmm_Con_TransferUpdateCheck2", _
                                                      lGeninHojyoEror, _
                                                      False, lEntorySubsystemVersion, _
                                                      False, _
                                                      True, _
                                                      False, _
                                                      False, _
                                                      lGeninHojyoSKN, False, 0, False, 0) Then
                            Return False
                        End If
                    End If

                    If lErrKessan = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                                      "Cmm_Con_TransferUpdateCheck2", _
                                                      lKessanEror, _
                                                      False, lEntorySubsystemVersion, _
                                                      False, _
                                                      False, _
                                                      True, _
                                                      False, _
                                                      lKessanSKN, False, 0, False, 0) Then
                            Return False
                        End If
                    End If

                    If lErrHaitou = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                                       "Cmm_Con_TransferUpdateCheck2", _
                                                       lHaitouEror, _
                                                       False, lEntorySubsystemVersion, _
                                                       False, _
                                                       False, _
                                                       False, _
                                                       True, _
                                                       lHaitouSKN, False, 0, False, 0) Then
                            Return False
                        End If
                    End If

                    ' The Nen and Hcs calls pass 0 for the Hts version and put their own cached
                    ' version in the matching slot. The H-side calls pass lEntorySubsystemVersion
                    ' and 0 for both of those slots.
                    If lErrNen = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                                       "Cmm_Con_TransferUpdateCheck2", _
                                                       lNenEror, _
                                                       False, 0, _
                                                       False, _
                                                       False, _
                                                       False, _
                                                       False, _
                                                       lNenSKN, True, lNenversion, False, 0) Then
                            Return False
                        End If
                    End If

                    If lErrHcs = True Then
                        If Not ExecuteTransferUpdate(dth, _
                                                       "Cmm_Con_TransferUpdateCheck2", _
                                                       lHcsEror, _
                                                       False, 0, _
                                                       False, _
                                                       False, _
                                                       False, _
                                                       False, _
                                                       lHcsSKN, False, 0, True, lHcsversion) Then
                            Return False
                        End If
                    End If
                End If

            End If

            ' Reached when no client failed, or when no revision check returned False and every
            ' ExecuteTransferUpdate call returned True.
            Return True

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            Throw ex
        End Try

    End Function
End Class
