' Runs the batch restore or reception of the client rows listed in shtDataList and asks the user
' to confirm each reception. PrvFuncDataListMeltShori walks the rows. On reception runs it asks
' PrvFuncShowConfirmMessage for a per-row answer, restores client and My Number data, and gathers
' row IDs and subsystem IDs. After the loop it uses them for the My Number reset and
' recalculation, the common-data restore and the rebuild steps; modUpdSubSystemRenkei maps My
' Number processing IDs to subsystem IDs in the same structure. Status travels through the shared
' PrvStrErrMsg field, and UserContext.Komonsaki.NaibuID is switched for each step and then put
' back.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace

Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.Data


Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

    ''' <summary>
    ''' データリスト一括処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncDataListMeltShori() As String

        Dim i As Integer

        ' While True, each reception row shows the confirmation dialog; answers 2 and 3 set it
        ' False, so later rows run without asking.
        Dim retCode As Boolean

        ' Set when the user accepts at least one reception row (answer 0 or 2); if it stays False,
        ' a reception run ends as CANCEL after the post-loop steps.
        Dim HenkoKakutei As Boolean
        Dim ErrReturnValue As String()

        Dim InitSubSystemID As String
        Dim MyNumInstLogic As FwkMyNumberUtilLogicGW

        ' Despite the name, this list collects the column-1 text of finished rows, the same value
        ' PrvFuncShowConfirmMessage looks up as the client ID; it feeds the My Number reset calls
        ' after the loop.
        Dim UpdSubSystemIDList As ArrayList
        ' Collects NaibuIDs from the restore structure for client-data imports without My Number
        ' data; ResetMyNumberID uses them when no row ID was gathered.
        Dim UpdNaibuIDList As ArrayList
        ' Holds the comma-separated processing IDs that ImpMyNumRcpData returned for the most
        ' recent row that reached it; after the loop, whether it contains Kmn decides if single
        ' financial or tax receptions get Cmm added.
        Dim StrMyNumberShoriID As String

        Dim InitNaibuID As Integer
        Dim NaibuIdx As Integer
        Dim SubSysIdx As Integer
        ' Declared outside the loop, so its lists carry over between rows unless a restore call
        ' replaces the value; after the loop it supplies the subsystem list for the My Number
        ' calls.
        Dim CmmDataUpdDelRRKDataStructure As RRKDataStructure

        retCode = True
        HenkoKakutei = False
        ' The subsystem ID is saved here and put back in the Finally of the second Try block.
        InitSubSystemID = UserContext.SubSystemID
        InitNaibuID = UserContext.Komonsaki.NaibuID

        UpdSubSystemIDList = New ArrayList
        UpdNaibuIDList = New ArrayList
        StrMyNumberShoriID = ""

        ' Loaded once before the loop and cleared in that same Finally.
        PreKmnShoriDS = CmmDataListProgressLogic.GetKmnShoriKbnAll(UserContext).CmmKomonsakiShoriKbnDataDs

        For i = 0 To shtDataList.MaxRows - 1
            Try

                ' Per-row flag; the checks after the loop see only the value left by the last row.
                IsMyNumberDataAri = False

                PrvStrReceptionChk = ""
                PrvSubSetListRowColor(i, "UNDER")

                ' For reception kinds the progress dialog is closed while the confirmation dialog
                ' is shown, then restarted at the end of this block.
                If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION") OrElse _
                    Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse _
                    Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                    PrvSubClsoeProgressThread()

                    PrvStrErrMsg = "SUCCESS"

                    If retCode = True Then
                        Application.DoEvents()

                        ' Answers: 0 accepts this row; 1 skips only this row and asks again on the
                        ' next; 2 accepts this row and every later row without asking; 3 stops the
                        ' loop and jumps to the post-loop steps, so rows already done are still
                        ' post-processed. For example, answers 1 then 2 on three rows skip row 0
                        ' and process rows 1 and 2.
                        Select Case PrvFuncShowConfirmMessage(i)
                            Case 0
                                HenkoKakutei = True
                                retCode = True

                            Case 1 'キャンセルの場合
                                retCode = True
                                PrvSubSetListRowColor(i, "CANCEL")
                                ' PrvStrErrMsg is SUCCESS here, so the row-end check does nothing
                                ' and the loop moves to the next row.
                                GoTo SKIP_NO_Save

                            Case 2
                                HenkoKakutei = True
                                retCode = False
                            Case 3
                                retCode = False
                                ' Leaves the Try block and the loop for the post-loop steps; rows
                                ' accepted earlier keep HenkoKakutei True.
                                GoTo SKIP_Komonsaki
                        End Select

                        Application.DoEvents()
                    End If

                    PrvSubStartProgressThread()
                End If

                ' Loads the row's client information; an error status it leaves in PrvStrErrMsg
                ' sends the row to the handling at SKIP_NO_Save.
                PrvFuncGetListKmnInf(i)

                'データリスト選択行に対して処理
                If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                    GoTo SKIP_NO_Save
                End If

                'リビジョンに食い違いがないか
                If Not CmmDataRevCompareCheck(shtDataList(1, i).Text, CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(Split(shtDataList(3, i).Text, "～")(0)))) Then
                    PrvSubSetListRowColor(i, "CANCEL")
                    GoTo SKIP_NO_Save
                End If

                '顧問先IDの排他制御
                PrvFuncStartExclusionControl(i)

                If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                    GoTo SKIP_NO_Save
                End If

                PrvObjEsmPrgDlog.Message = "顧問先データに対する処理中"

                ' The current NaibuID is saved and the row's NaibuID from column 6 is put in the
                ' context for the restore calls; tax receptions use -1 instead. The saved value is
                ' restored after the restore branch and in both Catch blocks.
                InitNaibuID = UserContext.Komonsaki.NaibuID
                If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                    UserContext.Komonsaki.NaibuID = -1
                Else
                    UserContext.Komonsaki.NaibuID = shtDataList(6, i).Text
                End If

                ' DB restore returns the structure directly; My Number data is restored separately
                ' unless WithoutMyNumberDB is set, and its result decides the log and reset
                ' choices below.
                If Trim(UCase(MyDataHolder.ShoriKbn)) = "RESTORE" And Trim(UCase(MyDataHolder.MethodKbn)) = "DB" Then

                    ' リストア　と　DB　が指定された場合
                    CmmDataUpdDelRRKDataStructure = RestoreDBKmnData()
                    If Not MyDataHolder.WithoutMyNumberDB Then
                        IsMyNumberDataAri = InstDBBakResDelGW.RestoreDBMyNumberData(UserContext, shtDataList(1, i).Text)
                    End If

                Else

                    'データリストの現在選択されている行の情報の取得
                    'ファイルの展開
                    If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") Then
                        ' 単体のデータの圧縮ﾌｧｲﾙの復号化を行う
                        RecvZaimuData(i)

                        ' For combined basic-and-data imports, the financial reception adds Cmm
                        ' and the current NaibuID to the structure's lists without duplicates,
                        ' creating either list when it is Nothing.
                        If MyDataHolder.ExecKbn2 = DataBackupDataHolder.ExecKbn2Value.KomonsakiBasicAndDataImport Then
                            'システムごとに指定が必要
                            If CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList Is Nothing Then
                                CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList = New ArrayList
                            End If
                            If Not CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Contains("Cmm") Then
                                CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Add("Cmm")
                            End If
                            If CmmDataUpdDelRRKDataStructure.UpdNaibuIDList Is Nothing Then
                                CmmDataUpdDelRRKDataStructure.UpdNaibuIDList = New ArrayList
                            End If
                            If Not CmmDataUpdDelRRKDataStructure.UpdNaibuIDList.Contains(UserContext.Komonsaki.NaibuID) Then
                                CmmDataUpdDelRRKDataStructure.UpdNaibuIDList.Add(UserContext.Komonsaki.NaibuID)
                            End If
                        End If

                    ElseIf Trim(UCase(MyDataHolder.ShoriKbn)) <> "RECEPTION" OrElse _
                        NBool(PrvObjCmmDataComInfoRow("KomonsakiDataChk")) Then
                        '受信ﾃﾞｰﾀの顧問先情報取込みにチェックがある場合
                        ' データのリストア
                        CmmDataUpdDelRRKDataStructure = PrvFuncRestoreReceptionKmnData(i)
                    End If

                    ' A RECEPTION row without the client-data flag skips the client restore and
                    ' keeps the structure from earlier rows. The My Number import runs only on
                    ' success; a non-empty result such as "Kmn,Trh" adds Cmm, Hcs and Htt through
                    ' modUpdSubSystemRenkei.
                    If PrvStrErrMsg.ToUpper.Trim.Equals("SUCCESS") Then
                        ' マイナンバーのリストア
                        StrMyNumberShoriID = ImpMyNumRcpData(i)

                        If Not StrMyNumberShoriID = "" Then
                            ' 連携情報はバックアップより取得
                            CmmDataUpdDelRRKDataStructure = modUpdSubSystemRenkei(StrMyNumberShoriID, CmmDataUpdDelRRKDataStructure)
                        End If
                    End If

                End If

                ' Restored before the status check, so a failed row does not leave its NaibuID in
                ' the context.
                UserContext.Komonsaki.NaibuID = InitNaibuID

                If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                    GoTo SKIP_NO_Save
                End If

                ' RESTORE updates the history for the column-6 NaibuID; RECEPTION with the
                ' common-data flag processes the shared data with NaibuID -1, then puts the saved
                ' value back.
                Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                    Case "RESTORE"
                        PrvObjEsmPrgDlog.Message = "履歴の更新中"
                        UpdateDataHistory(shtDataList(6, i).Text, i)
                    Case "RECEPTION"
                        ' DATA_SHU1_COM　のデータの処理
                        If NBool(PrvObjCmmDataComInfoRow("CommonDataChk")) = True Then
                            InitNaibuID = UserContext.Komonsaki.NaibuID
                            UserContext.Komonsaki.NaibuID = -1
                            PrvObjEsmPrgDlog.Message = "顧問先共通データに対する処理中"
                            PrvFuncReceptionCmmData(i)
                            UserContext.Komonsaki.NaibuID = InitNaibuID
                        End If
                End Select

                If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                    GoTo SKIP_NO_Save
                End If

                ' Rows with My Number data write a My Number log and, for receptions with
                ' DataTsushinImport, record the row's column-1 ID. Rows without it record the
                ' column-1 ID for restores and DataTsushinImport receptions, or copy the
                ' structure's NaibuIDs for client-data imports; other reception kinds record
                ' nothing.
                If IsMyNumberDataAri Then
                    If MyDataHolder.ShoriKbn.ToUpper.Trim.Equals("RESTORE") Then
                        MyNumRestoreLogRegist(i)
                    Else
                        CmmCommon.MyNumLogRegist(UserContext, CmmCommon.GetMyNumLogShori(MyDataHolder.ShoriKbn), CmmCommon.GetMyNumLogNaiyo(MyDataHolder.ShoriKbn), shtDataList(2, i).Text, shtDataList(1, i).Text)
                    End If
                    If MyDataHolder.ShoriKbn.ToUpper.Trim.StartsWith("RECEPTION") AndAlso _
                    MyDataHolder.ExecKbn2 = DataBackupDataHolder.ExecKbn2Value.DataTsushinImport Then
                        UpdSubSystemIDList.Add(shtDataList(1, i).Text)
                    End If
                Else
                    If MyDataHolder.ShoriKbn.ToUpper.Trim.StartsWith("RECEPTION") Then
                        If MyDataHolder.ExecKbn2 = DataBackupDataHolder.ExecKbn2Value.DataTsushinImport Then
                            UpdSubSystemIDList.Add(shtDataList(1, i).Text)
                        ElseIf MyDataHolder.ExecKbn2 = DataBackupDataHolder.ExecKbn2Value.KomonsakiDataImport OrElse _
                            MyDataHolder.ExecKbn2 = DataBackupDataHolder.ExecKbn2Value.KomonsakiBasicAndDataImport Then
                            If CmmDataUpdDelRRKDataStructure.UpdNaibuIDList IsNot Nothing Then
                                For NaibuIdx = 0 To CmmDataUpdDelRRKDataStructure.UpdNaibuIDList.Count - 1
                                    ' IDs are converted with NInt; no duplicate check is made
                                    ' here.
                                    UpdNaibuIDList.Add(NInt(CmmDataUpdDelRRKDataStructure.UpdNaibuIDList(NaibuIdx)))
                                Next
                            End If
                        End If
                    Else
                        UpdSubSystemIDList.Add(shtDataList(1, i).Text)
                    End If
                End If

                If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION") OrElse _
                   Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse _
                   Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                    ' Reception kinds delete the row's received file only after every restore step
                    ' has succeeded.
                    DelComFile(i)

                    If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                        GoTo SKIP_NO_Save
                    End If
                End If

                m_IsPersonalInfoLogRegist = True

                ' HaitaEnd ends the exclusive control begun by PrvFuncStartExclusionControl; a
                ' failure here keeps the row from being marked END.
                HaitaEnd()
                If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                    GoTo SKIP_NO_Save
                End If

                '処理正常終了が設定されたら顧問先IDの選択行の色を変える
                PrvSubSetListRowColor(i, "END")

SKIP_NO_Save:

                '次の処理に進んでよいか、前処理の戻り値で判定
                '処理警告終了の場合は何もしない
                'それ以外なら処理中断。
                ErrReturnValue = Split(PrvStrErrMsg, ",")

                ' Only the first comma-separated token counts. SUCCESS goes on to the next row.
                ' CANCEL ends the exclusive control and leaves the function at once, skipping
                ' every post-loop step. Any other value, such as
                ' "message,PrvFuncDataListMeltShori", marks the row as an error and the loop
                ' continues.
                Select Case Trim(UCase(ErrReturnValue(0)))
                    Case "SUCCESS"
                    Case "CANCEL"
                        HaitaEnd()
                        GoTo JUMP_RET_False
                    Case Else
                        PrvSubKmnDataErr(i, PrvStrErrMsg)
                End Select

            Catch ex As Pap05InvalidOperationException
                ' NaibuID is put back first because the exception may arrive while the row's
                ' NaibuID is in the context.
                UserContext.Komonsaki.NaibuID = InitNaibuID
                HaitaEnd()
                ' The row is left unmarked and the run ends as for a CANCEL status.
                PrvStrErrMsg = "CANCEL,PrvFuncDataListMeltShori"
                GoTo JUMP_RET_False
            Catch ex As Exception
                UserContext.Komonsaki.NaibuID = InitNaibuID
                ' Logs the exception with the row's columns 1, 2 and 3 joined by colons.
                PrvObjCommon.PubSubWriteLog(ex, shtDataList(1, i).Text & ":" & shtDataList(2, i).Text & ":" & shtDataList(3, i).Text)

                If MyDataHolder.ShoriKbn.ToUpper.Trim.Equals("RECEPTION_ZAI") Then
                    ErrSubSysID = "Zai"
                End If

                ' Reception rows with a subsystem ID in ErrSubSysID (forced to Zai for financial
                ' receptions, otherwise whatever earlier code left) report the error as a progress
                ' message, using the inner exception's message when there is one, then clear the
                ' ID; PrvStrErrMsg is not replaced on that path. Other rows get the exception
                ' message plus the function name as their status.
                If MyDataHolder.ShoriKbn.ToUpper.Trim.StartsWith("RECEPTION") AndAlso _
                (Not ErrSubSysID Is Nothing AndAlso ErrSubSysID.Trim.Length > 0) Then

                    Dim exMsg As Exception
                    If ex.InnerException Is Nothing Then
                        exMsg = ex
                    Else
                        exMsg = ex.InnerException
                    End If

                    'プログレスメッセージ出力
                    SetVerErrMsgItem(shtDataList(1, i).Text, _
                                               CommonAction.DateToStringForFileName( _
                                                    CmmCommon.ChgSeireki(Split(shtDataList(3, i).Text, "～")(0))), _
                                                            exMsg.Message)

                    ErrSubSysID = ""
                Else
                    PrvStrErrMsg = ex.Message & ",PrvFuncDataListMeltShori"
                End If

                ' The loop then continues with the next row.
                PrvSubKmnDataErr(i, PrvStrErrMsg)
            End Try
        Next

SKIP_Komonsaki:

        MyNumInstLogic = New FwkMyNumberUtilLogicGW
        ' Single tax or financial receptions that are not combined basic-and-data imports, and
        ' whose My Number IDs lack Kmn, leave the subsystem list as it is. Every other case makes
        ' sure Cmm is in the list, creating the list if needed; the check accepts either Cmm or
        ' CMM.
        If MyDataHolder.ShoriKbn.ToUpper.Trim = "RECEPTION_ZEI" AndAlso _
           MyDataHolder.ExecKbn2 <> DataBackupDataHolder.ExecKbn2Value.KomonsakiBasicAndDataImport AndAlso _
           Not StrMyNumberShoriID.Contains("Kmn") Then
            '単体税務データの場合は、再計算処理を行わない
            'マイナンバーがある場合は再計算処理を行なう
        ElseIf MyDataHolder.ShoriKbn.ToUpper.Trim = "RECEPTION_ZAI" AndAlso _
           MyDataHolder.ExecKbn2 <> DataBackupDataHolder.ExecKbn2Value.KomonsakiBasicAndDataImport AndAlso _
           Not StrMyNumberShoriID.Contains("Kmn") Then
            '単体財務データの場合は、再計算処理を行わない
            'マイナンバーがある場合は再計算処理を行なう
        ElseIf CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList Is Nothing OrElse _
            CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Count = 0 OrElse _
            (Not CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Contains("Cmm") _
             AndAlso Not CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Contains("CMM")) Then
            'IsNothing(CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList)=なし表現として入れる
            'Countが0だった場合の表現として追加

            If CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList Is Nothing Then
                CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList = New ArrayList
            End If

            CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Add("Cmm")
        End If

        '再計算処理
        'マイナンバーの連携
        If UpdSubSystemIDList.Count > 0 AndAlso CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList IsNot Nothing Then
            ' Runs only when row IDs were gathered and the structure has a subsystem list;
            ' restores with My Number data wait for the steps after the rebuild. Common-data-only
            ' receptions with My Number data add the seven listed subsystems and recalculate. A
            ' list holding only CMM, or a financial reception without My Number data, does
            ' nothing. Remaining financial and tax receptions recalculate, and other RESTORE and
            ' RECEPTION cases are handled after ReConstructionKomonsakiInfoDB.
            If MyDataHolder.ShoriKbn.ToUpper.Trim <> "RESTORE" OrElse _
                (MyDataHolder.ShoriKbn.ToUpper.Trim = "RESTORE" AndAlso Not IsMyNumberDataAri) Then

                If (MyDataHolder.ShoriKbn.ToUpper.Trim = "RECEPTION" AndAlso NBool(PrvObjCmmDataComInfoRow("CommonDataChk")) AndAlso Not NBool(PrvObjCmmDataComInfoRow("KomonsakiDataChk"))) AndAlso IsMyNumberDataAri Then

                    'マイナンバーのみ受信の場合はマイナンバーの関連する再計算を行う
                    Dim UpdSubSystemIDList2 As New ArrayList
                    UpdSubSystemIDList2.Add("Hcs")
                    UpdSubSystemIDList2.Add("Htt")
                    UpdSubSystemIDList2.Add("Nen")
                    UpdSubSystemIDList2.Add("Nky")
                    UpdSubSystemIDList2.Add("Cmm")
                    UpdSubSystemIDList2.Add("Kkt")
                    UpdSubSystemIDList2.Add("Szk")

                    For SubSysIdx = 0 To UpdSubSystemIDList2.Count - 1
                        Dim no As String = NStr(UpdSubSystemIDList2(SubSysIdx))
                        If Not CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Contains(no) Then
                            CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Add(no)
                        End If
                    Next
                    MyNumInstLogic.ResetMyNumberIDWithRecalc(UserContext, CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList, UpdSubSystemIDList, Nothing)
                ElseIf MyDataHolder.ShoriKbn.ToUpper.Trim <> "RECEPTION_ZAI" AndAlso MyDataHolder.ShoriKbn.ToUpper.Trim <> "RECEPTION_ZEI" AndAlso CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList.Count = 1 AndAlso CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList(0).ToString.ToUpper = "CMM" Then
                    '起動システムの場合はマイナンバー関連処理を行わない
                    '再計算処理は行わない
                ElseIf MyDataHolder.ShoriKbn.ToUpper.Trim = "RECEPTION_ZAI" AndAlso Not IsMyNumberDataAri Then
                    'マイナンバーのない財務データリストアの場合、再計算を行わない
                ElseIf MyDataHolder.ShoriKbn.ToUpper.Trim <> "RESTORE" AndAlso MyDataHolder.ShoriKbn.ToUpper.Trim <> "RECEPTION" Then
                    MyNumInstLogic.ResetMyNumberIDWithRecalc(UserContext, CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList, UpdSubSystemIDList, Nothing)
                End If
            End If
        ElseIf UpdNaibuIDList.Count > 0 AndAlso MyDataHolder.ShoriKbn.ToUpper.Trim <> "RESTORE" AndAlso CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList IsNot Nothing Then
            ' Used when no row ID was gathered but client-data imports supplied NaibuIDs; restores
            ' never take this path.
            MyNumInstLogic.ResetMyNumberID(UserContext, CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList, Nothing, UpdNaibuIDList)
        End If

        ' Financial and tax receptions with ExecKbn 1 stop here, before the common-data restore
        ' and rebuild, and outside the Try whose Finally restores the subsystem ID.
        If MyDataHolder.ExecKbn = 1 AndAlso _
            (Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse _
             Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI")) Then
            GoTo JUMP_RET_False
        End If

        Try
            PrvSubStartProgressThread()

            ' Restores the shared client data with NaibuID -1, from the DB or from file depending
            ' on MethodKbn, and puts the saved NaibuID back before the status check.
            If Trim(UCase(MyDataHolder.ShoriKbn)) = "RESTORE" Then
                PrvObjEsmPrgDlog.Message = "顧問先共通データに対する処理中"
                InitNaibuID = UserContext.Komonsaki.NaibuID
                UserContext.Komonsaki.NaibuID = -1

                If Trim(UCase(MyDataHolder.ShoriKbn)) = "RESTORE" And Trim(UCase(MyDataHolder.MethodKbn)) = "DB" Then
                    '　DB　リストア が指定された場合

                    RestoreDBCmmData()

                Else

                    PrvFuncRestoreCmmData()

                End If

                UserContext.Komonsaki.NaibuID = InitNaibuID

                If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                    GoTo JUMP_RET_False
                End If
            End If

            PrvObjEsmPrgDlog.Message = "データの再設定"
            ' Rebuilds client information after all rows; any status other than SUCCESS ends the
            ' function.
            ReConstructionKomonsakiInfoDB()
            If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                GoTo JUMP_RET_False
            End If

            ' RECEPTION recalculates for the gathered row IDs; RESTORE without My Number data only
            ' resets the My Number IDs. Common-data-only receptions with My Number data reach the
            ' recalculation a second time here.
            If UpdSubSystemIDList.Count > 0 Then

                If MyDataHolder.ShoriKbn.ToUpper.Trim = "RECEPTION" Then
                    MyNumInstLogic.ResetMyNumberIDWithRecalc(UserContext, CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList, UpdSubSystemIDList, Nothing)
                End If

                If MyDataHolder.ShoriKbn.ToUpper.Trim = "RESTORE" AndAlso Not IsMyNumberDataAri Then
                    MyNumInstLogic.ResetMyNumberID(UserContext, CmmDataUpdDelRRKDataStructure.UpdSubSystemIDList, UpdSubSystemIDList, Nothing)
                End If

            End If

            ' ExecKbn 1 rebuilds the processing categories with argument 0 and ExecKbn 2 with
            ' argument 1; other values skip this step.
            Select Case MyDataHolder.ExecKbn
                Case 1
                    ReConstructionKmnShoriKbn(0)

                Case 2
                    ReConstructionKmnShoriKbn(1)
            End Select


            If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION") OrElse _
               Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI") OrElse _
               Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") Then
                ' If no row was accepted (only answers 1 or 3), the reception run reports CANCEL
                ' even though the steps above have run.
                If Not HenkoKakutei Then
                    PrvStrErrMsg = "CANCEL,PrvFuncDataListMeltShori"
                    GoTo JUMP_RET_False
                End If
            End If

            PrvStrErrMsg = "SUCCESS"

        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncDataListMeltShori"
        Catch ex As Exception
            ' Other exceptions reach the caller after the Finally runs.
            Throw ex
        Finally
            ' The Finally runs on every exit from this Try, including the GoTo jumps to
            ' JUMP_RET_False.
            UserContext.SubSystemID = InitSubSystemID
            MyNumInstLogic = Nothing
            PreKmnShoriDS = Nothing
        End Try

JUMP_RET_False:
    End Function

    ''' <summary>
    ''' マイナンバーの処理IDから更新対象のサブシステムIDを設定します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Function modUpdSubSystemRenkei(ByVal numberShoriID As String, _
                                           ByVal mnbRenkeiKomonsakiData As RRKDataStructure) As RRKDataStructure

        Dim StrMyNumberUpdID As String()
        Dim tempArr As ArrayList = New ArrayList

        ' Tokens are compared as they stand, case-sensitive and untrimmed: "Kmn" maps to Cmm,
        ' "Jug" to Nen and Nky, "Trh" to Hcs and Htt, and any other token adds nothing.
        StrMyNumberUpdID = Split(numberShoriID, ",")

        For i As Integer = 0 To StrMyNumberUpdID.Length - 1
            Dim no As String = StrMyNumberUpdID(i)
            If no = "Kmn" Then
                tempArr.Add("Cmm")
            ElseIf no = "Jug" Then
                tempArr.Add("Nen")
                tempArr.Add("Nky")
            ElseIf no = "Trh" Then
                tempArr.Add("Hcs")
                tempArr.Add("Htt")
            End If

        Next

        ' Only these five IDs can be added to the structure.
        Dim tempArr2 As New ArrayList
        tempArr2.Add("Cmm")
        tempArr2.Add("Hcs")
        tempArr2.Add("Htt")
        tempArr2.Add("Nen")
        tempArr2.Add("Nky")

        ' Each mapped ID is appended once, and the list is created on first use; for "Jug,Jug" on
        ' an empty list the result is Nen, Nky.
        For i As Integer = 0 To tempArr.Count - 1
            If tempArr2.Contains(tempArr(i)) Then
                If mnbRenkeiKomonsakiData.UpdSubSystemIDList Is Nothing Then mnbRenkeiKomonsakiData.UpdSubSystemIDList = New ArrayList
                If Not mnbRenkeiKomonsakiData.UpdSubSystemIDList.Contains(tempArr(i)) Then
                    mnbRenkeiKomonsakiData.UpdSubSystemIDList.Add(tempArr(i))
                End If
            End If
        Next

        ' The caller assigns the returned value back to its own variable.
        Return mnbRenkeiKomonsakiData
    End Function

    ''' <summary>
    ''' 処理の確認メッセージの表示を行います。
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncShowConfirmMessage(ByVal ArgIntRow As Integer) As Integer

        ' Carries the source and destination client information into the confirmation dialog; the
        ' user's answer is read back from PrtIntResult once the dialog closes.
        Dim PreObjCommonCommunication As New CommonCommunication

        Dim PreKomonSakiListDatasets As DataSet
        Dim PreKomonSakiListEachDatas As DataRow()

        'アレイにセットする値を初期化する
        ReDim Preserve PreObjCommonCommunication.PrtStrMotoKomonInfo(2)

        '現在の顧問先情報を取得する
        PreObjCommonCommunication.PrtStrMotoKomonInfo(0) = shtDataList(1, ArgIntRow).Text
        PreObjCommonCommunication.PrtStrMotoKomonInfo(1) = shtDataList(2, ArgIntRow).Text
        PreObjCommonCommunication.PrtStrMotoKomonInfo(2) = shtDataList(3, ArgIntRow).Text

        PreObjCommonCommunication.ExecKbn = MyDataHolder.ExecKbn

        ' The DB lookup takes one client ID (column 1) and one year: the text before "～" in column
        ' 3, converted by ChgSeireki. A value without "～" is used whole.
        Dim MotoKomonsakiList(0) As String
        Dim MotoYearLeast(0) As String
        MotoKomonsakiList(0) = PreObjCommonCommunication.PrtStrMotoKomonInfo(0)
        Dim wBuf() As String
        wBuf = Split(PreObjCommonCommunication.PrtStrMotoKomonInfo(2), "～")
        MotoYearLeast(0) = CmmCommon.ChgSeireki(wBuf(0))

        '先にDBの状態をさぐる
        PreKomonSakiListDatasets = CmmDataListProgressLogic.GetCmmKomonsakiInfoDBLogic( _
                                                                            UserContext, _
                                                                            MotoKomonsakiList, _
                                                                            MotoYearLeast)

        ReDim Preserve PreObjCommonCommunication.PrtStrSakiKomonInfo(2)
        ' No matching row gives three empty destination strings; otherwise the first row supplies
        ' the ID, the name and the From～To year range, and any further rows are ignored.
        If PreKomonSakiListDatasets.Tables(0).Select.Length = 0 Then
            PreObjCommonCommunication.PrtStrSakiKomonInfo(0) = ""
            PreObjCommonCommunication.PrtStrSakiKomonInfo(1) = ""
            PreObjCommonCommunication.PrtStrSakiKomonInfo(2) = ""
        Else
            'DBにデータが入っていたら
            PreKomonSakiListEachDatas = PreKomonSakiListDatasets.Tables(0).Select()

            PreObjCommonCommunication.PrtStrSakiKomonInfo(0) = PreKomonSakiListEachDatas(0).Item("KomonsakiID")
            PreObjCommonCommunication.PrtStrSakiKomonInfo(1) = PreKomonSakiListEachDatas(0).Item("KomonsakiName")
            PreObjCommonCommunication.PrtStrSakiKomonInfo(2) = PreKomonSakiListEachDatas(0).Item("FromJigyoNendo") & "～" & PreKomonSakiListEachDatas(0).Item("ToJigyoNendo")
        End If

        PreObjCommonCommunication.TSShoriKbn = MyDataHolder.ShoriKbn
        Dim CmmDialReply As New frmCmmConfirmReception
        ' Shown modally with this form as owner; the returned PrtIntResult is the 0 to 3 answer
        ' that PrvFuncDataListMeltShori interprets.
        Call FormController.Instance.ShowDialog(CmmDialReply, Me, PreObjCommonCommunication)

        'ユーザの回答を戻す
        Return PreObjCommonCommunication.PrtIntResult

    End Function
End Class
