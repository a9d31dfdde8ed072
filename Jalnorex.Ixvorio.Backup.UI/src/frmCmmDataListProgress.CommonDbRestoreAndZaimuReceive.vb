' Restores saved Cmm data from a temporary store into the database, rebuilds each NaibuID's
' subsystem usage rows after a restore, receives ZAI data, and packs ZAI data into nested ZIP
' archives for export. The members share form-level state. PrvStrErrMsg carries a status of the
' form "CODE,MethodName" from step to step: "SUCCESS" lets the next step run, and any other code
' makes the caller stop. The grid shtDataList supplies each row's NaibuID and subsystem cells of
' the form "NaibuID_SubSystemID_...". ChkKanendo and SetKmnShr find predecessor records by
' following ZennenNaibuID links in the info table.
Imports System.Data.SqlTypes
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Jalnorex.Ixvorio.Framework

Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Infragistics.Win.UltraWinGrid
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Backup.BackupCommonLibrary
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Text
Imports ICSharpCode.SharpZipLib.Core

Partial Public Class frmCmmDataListProgress
    Inherits Framework.UI.FormBase

#Region "データ保持領域"

#End Region


#Region "税務システムデータを選択し取り込む"

    ''' <summary>
    ''' Reports its outcome only through PrvStrErrMsg: ERR_TABLE, ERR_RECORD, ERR_IMP or CANCEL.
    ''' Each pass gathers the non-empty temporary data sets of the tables that exist in the
    ''' database, then restores them together under that pass's data version.
    ''' </summary>
    Private Function RestoreDBCmmData() As String
        Dim restoreDS As DataSet
        Dim tempListDS As DataSet
        Dim strDataVersion As String
        Dim existDBDS As DataSet
        Dim dataListRows() As DataRow
        Dim intDSCnt As Integer
        Dim intVerCnt As Integer
        Dim intDataVersion As Integer
        Dim ImpExpLogic As New CmmImportExportLogicGW
        Dim ImpInfoCol As New CmmImportInfoCollection
        Dim restoreDSs() As DataSet
        Dim blnNoRecord As Boolean = True
        Dim strFilter As String
        Dim intRowCnt As Integer
        Dim strTableName As String
        Dim tableNames() As String
        Dim intTblCnt As Integer
        Dim blnNoTable As Boolean = True
        Dim blnImpErr As Boolean = False

        Try
            existDBDS = InstDBBakResDelGW.GetDBTableList(UserContext).IsExistDBDS
            tempListDS = InstDBBakResDelGW.GetTempDataList(UserContext).DataListDS

            ' The loop runs one pass beyond the last version index. Passes 0 to Length-1 handle
            ' the per-year tables (NendoKbn = True), and the extra final pass handles the tables
            ' that are not per-year, using version 0.
            For intVerCnt = 0 To PrvStrSaveDataVersion.Length
                intDSCnt = 0
                intTblCnt = 0
                restoreDSs = Nothing
                tableNames = Nothing

                If intVerCnt = PrvStrSaveDataVersion.Length Then
                    strFilter = "NendoKbn = False AND Option3 = '1'"
                    strDataVersion = ""
                    intDataVersion = 0
                Else
                    strFilter = "NendoKbn = True AND Option3 = '1'"
                    strDataVersion = Trim(PrvStrSaveDataVersion(intVerCnt))
                    intDataVersion = CInt(strDataVersion)
                End If

                ' A saved version of "0" skips its pass. The final pass sets strDataVersion to "",
                ' which is not "0", so that pass always runs.
                If strDataVersion <> "0" Then
                    dataListRows = tempListDS.Tables(0).Select(strFilter)
                    If dataListRows IsNot Nothing OrElse dataListRows.Length <> 0 Then
                        For intRowCnt = 0 To dataListRows.Length - 1
                            strTableName = CStr(dataListRows(intRowCnt)("TableName"))
                            If dataListRows(intRowCnt)("NendoKbn") = True Then
                                ' Per-year tables are stored under the base name plus the version.
                                ' With versions {"5","6"}, table "T" is looked up as "T5" in pass
                                ' 0 and "T6" in pass 1, and as plain "T" in the final pass only if
                                ' its row has NendoKbn = False.
                                strTableName &= PrvStrSaveDataVersion(intVerCnt)
                            End If

                            restoreDS = Nothing
                            ' Only names found in the database's table list are fetched.
                            ' blnNoTable is cleared by a match in any pass, so ERR_TABLE means
                            ' that no pass matched a single table.
                            If existDBDS.Tables(0).Select("TABLE_NAME = '" & strTableName & "'").Length > 0 Then
                                blnNoTable = False
                                restoreDS = InstDBBakResDelGW.GetTempDBRestoreData(UserContext, strTableName, Nothing, intDataVersion).RestoreDataDS
                            End If

                            If restoreDS IsNot Nothing AndAlso restoreDS.Tables(0).Select().Length > 0 Then
                                blnNoRecord = False
                                ' Both arrays grow together, so restoreDSs(i) always holds the
                                ' data for tableNames(i) when they are passed to DBRestore.
                                ReDim Preserve restoreDSs(intDSCnt)
                                ReDim Preserve tableNames(intTblCnt)
                                tableNames(intTblCnt) = strTableName
                                restoreDSs(intDSCnt) = restoreDS
                                intTblCnt += 1
                                intDSCnt += 1
                            End If
                        Next

                        ' One DBRestore call is made per pass. A failure is logged and swallowed
                        ' so the remaining passes still run, and blnImpErr is set if any single
                        ' pass fails.
                        If restoreDSs IsNot Nothing Then
                            Try
                                ' Lets the UI process pending messages, such as progress-dialog
                                ' updates, before the blocking restore call.
                                Application.DoEvents()
                                InstDBBakResDelGW.DBRestore(UserContext, restoreDSs, tableNames, intDataVersion)
                            Catch exRestore As Exception
                                blnImpErr = True
                                PrvObjCommon.PubSubWriteLog(exRestore, "")
                                exRestore = Nothing
                            End Try
                        End If
                    End If
                End If
            Next

            ' Checked in order: no table found in any pass, then no rows, then a failed
            ' restore. On success PrvStrErrMsg is left untouched, so the caller has to set it
            ' beforehand.
            If blnNoTable Then
                PrvStrErrMsg = "ERR_TABLE,RestoreDBCmmData"
                Exit Function
            End If

            If blnNoRecord Then
                PrvStrErrMsg = "ERR_RECORD,RestoreDBCmmData"
                Exit Function
            End If

            If blnImpErr Then
                PrvStrErrMsg = "ERR_IMP,RestoreDBCmmData"
            End If

        Catch exCancel As Pap05InvalidOperationException
            ' This exception type is treated as the user cancelling, and the cancel is reported as
            ' a status instead of being rethrown.
            PrvStrErrMsg = "CANCEL,RestoreDBCmmData"
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Brings the stored usage rows in line with the subsystems named in each grid row. First pass:
    ''' rows for the collected NaibuIDs whose NaibuID_SubSystemID key is absent from the grid row
    ''' are turned off, or in mode 0 reset from PreKmnShoriDS. Second pass: every row still turned
    ''' off for those NaibuIDs is passed through SetKmnShr, which may re-enable it from a
    ''' predecessor. Each pass writes its own update.
    ''' </summary>
    Private Sub ReConstructionKmnShoriKbn(ByVal ArgShoriKbn As Integer)
        Dim naibuIDs() As String
        Dim subSysKeys() As String
        Dim blnAdd As Boolean
        Dim kmnRow As DataRow
        Dim kmnRows() As DataRow
        Dim kmnShoriDS As DataSet
        Dim strKey As String
        Dim intIDCnt As Integer
        Dim strRowNaibuID As String
        Dim intColCnt As Integer
        Dim intRowCnt As Integer
        Dim preRows() As DataRow
        Dim strFilter As String
        Dim cellValues() As String
        Dim updateDS As DataSet

        Try
            kmnShoriDS = CmmDataListProgressLogic.GetKmnShoriKbnAll(UserContext).CmmKomonsakiShoriKbnDataDs

            For intRowCnt = 0 To shtDataList.Rows.Count - 1
                naibuIDs = Nothing
                subSysKeys = Nothing
                ' Column 6 of the grid holds the row's own NaibuID. Mode 0 compares the subsystem
                ' cells against it.
                strRowNaibuID = shtDataList(6, intRowCnt).Text

                ' Subsystem cells sit every fourth column. The first blank cell ends the scan, so
                ' cells after a gap are ignored.
                For intColCnt = PrvIntSubSysStartCol To PrvIntSubSysMaxCol Step 4
                    If Trim(shtDataList(intColCnt, intRowCnt).Text).Length <= 0 Then
                        Exit For
                    End If

                    ' The cell must split into at least two parts. For a cell "20_ZAI_5", the key
                    ' is "20_ZAI" and the NaibuID collected is "20".
                    cellValues = Split(Trim(shtDataList(intColCnt, intRowCnt).Text), "_")
                    strKey = cellValues(0) & "_" & cellValues(1)
                    blnAdd = False

                    ' Mode 0 keeps only cells that belong to a NaibuID other than the row's own.
                    ' Mode 1 keeps every cell. Both modes skip duplicate keys.
                    Select Case ArgShoriKbn
                        Case 0
                            If strRowNaibuID <> cellValues(0) Then
                                If subSysKeys Is Nothing OrElse Array.IndexOf(subSysKeys, strKey) < 0 Then
                                    blnAdd = True
                                End If
                            End If
                        Case 1
                            If subSysKeys Is Nothing OrElse Array.IndexOf(subSysKeys, strKey) < 0 Then
                                blnAdd = True
                            End If
                    End Select

                    If blnAdd Then
                        If subSysKeys Is Nothing Then
                            ReDim Preserve subSysKeys(0)
                        Else
                            ReDim Preserve subSysKeys(subSysKeys.Length)
                        End If
                        subSysKeys(subSysKeys.Length - 1) = strKey

                        If naibuIDs Is Nothing OrElse Array.IndexOf(naibuIDs, cellValues(0)) < 0 Then
                            If naibuIDs Is Nothing Then
                                ReDim Preserve naibuIDs(0)
                            Else
                                ReDim Preserve naibuIDs(naibuIDs.Length)
                            End If
                            naibuIDs(naibuIDs.Length - 1) = cellValues(0)
                        End If
                    End If
                Next

                If naibuIDs IsNot Nothing AndAlso naibuIDs.Length > 0 Then
                    updateDS = Nothing
                    updateDS = kmnShoriDS.Clone()

                    For intIDCnt = 0 To naibuIDs.Length - 1
                        ' The NaibuID is placed in the filter without quotes, so it is compared as
                        ' a number and must be numeric text.
                        kmnRows = kmnShoriDS.Tables(0).Select("NaibuID = " & naibuIDs(intIDCnt))
                        If kmnRows IsNot Nothing AndAlso kmnRows.Length >= 0 Then
                            For Each kmnRow In kmnRows
                                strKey = NullReplace.NStr(kmnRow("NaibuID")) & "_" & NullReplace.NStr(kmnRow(ConstSubSystemID))
                                ' Rows whose key is not in subSysKeys are the ones the grid row no
                                ' longer names. Only these are changed in the first pass.
                                If Array.IndexOf(subSysKeys, strKey) < 0 Then
                                    cellValues = Split(strKey, "_")
                                    Select Case ArgShoriKbn
                                        Case 0
                                            strFilter = "NaibuID = " & NullReplace.NStr(kmnRow("NaibuID")) & " AND SubSystemID = '" & NullReplace.NStr(kmnRow(ConstSubSystemID)) & "'"
                                            ' Mode 0 restores the row from the earlier snapshot in
                                            ' PreKmnShoriDS when one exists. Otherwise the row is
                                            ' turned off, as in mode 1.
                                            preRows = PreKmnShoriDS.Tables(0).Select(strFilter)
                                            If preRows IsNot Nothing AndAlso preRows.Length > 0 Then
                                                updateDS.Tables(0).ImportRow(preRows(0))
                                            Else
                                                ' The flag is set on the row of kmnShoriDS itself,
                                                ' so the second pass's filter on SubSystemUseFlg = 0
                                                ' also finds rows cleared here.
                                                kmnRow("SubSystemUseFlg") = False
                                                updateDS.Tables(0).ImportRow(kmnRow)
                                            End If
                                        Case 1
                                            kmnRow("SubSystemUseFlg") = False
                                            updateDS.Tables(0).ImportRow(kmnRow)
                                    End Select
                                End If
                            Next
                        End If
                    Next

                    ' ImportRow copies each row's state, including Modified after the flag change
                    ' above. AcceptChanges resets every imported row to Unchanged before the
                    ' update call.
                    updateDS.Tables(0).AcceptChanges()
                    If updateDS.Tables(0).Rows.Count > 0 Then
                        CmmDataListProgressLogic.UpdateKmnShoriKbn(UserContext, updateDS)
                    End If

                    updateDS = Nothing
                    updateDS = kmnShoriDS.Clone()

                    For intIDCnt = 0 To naibuIDs.Length - 1
                        kmnRows = kmnShoriDS.Tables(0).Select("NaibuID = " & naibuIDs(intIDCnt) & " AND SubSystemUseFlg = 0")
                        If kmnRows IsNot Nothing AndAlso kmnRows.Length >= 0 Then
                            For Each kmnRow In kmnRows
                                ' SetKmnShr changes and returns the same kmnRow. A predecessor
                                ' with the subsystem in use turns the row back on with that
                                ' predecessor's year range.
                                updateDS.Tables(0).ImportRow(SetKmnShr(NullReplace.NStr(kmnRow("NaibuID")), NullReplace.NStr(kmnRow(ConstSubSystemID)), kmnRow))
                            Next
                        End If
                    Next

                    updateDS.Tables(0).AcceptChanges()
                    If updateDS.Tables(0).Rows.Count > 0 Then
                        CmmDataListProgressLogic.UpdateKmnShoriKbn(UserContext, updateDS)
                    End If
                End If
            Next

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            kmnShoriDS = Nothing
            updateDS = Nothing
            preRows = Nothing
            kmnRows = Nothing
            kmnRow = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Walks the ZennenNaibuID chain from ArgNaibuID and returns True when any predecessor's key is
    ''' in ArySubSysInf. The starting NaibuID itself is never checked. The walk ends when an ID has
    ''' no info row or an empty ZennenNaibuID.
    ''' </summary>
    Private Function ChkKanendo(ByVal ArgNaibuID As String, ByVal ArgSubSysID As String, ByVal ArySubSysInf() As String) As Boolean
        Dim strNaibuID As String
        Dim ShoriSelectLogic As CmmDataShoriSelectLogicGW
        Dim blnKanendo As Boolean = False
        ShoriSelectLogic = New CmmDataShoriSelectLogicGW
        Dim kmnInfoRows() As DataRow
        Dim kmnInfoDS As DataSet

        Try
            kmnInfoDS = ShoriSelectLogic.GetCmmKomonsakiInfoLogic(UserContext).CmmKomonsakiInfoDataDs
            strNaibuID = ArgNaibuID

            Do
                kmnInfoRows = kmnInfoDS.Tables(0).Select("NaibuID = " & strNaibuID)
                If kmnInfoRows Is Nothing OrElse kmnInfoRows.Length <= 0 Then
                    Exit Do
                End If

                strNaibuID = NullReplace.NStr(kmnInfoRows(0)("ZennenNaibuID"))
                If Trim(strNaibuID).Length <= 0 Then
                    Exit Do
                End If

                ' With ArgNaibuID 30 whose predecessor is 20, and ArgSubSysID "ZAI", the first key
                ' tested is "20_ZAI".
                Dim strKey As String = strNaibuID & "_" & ArgSubSysID
                If Array.IndexOf(ArySubSysInf, strKey) >= 0 Then
                    blnKanendo = True
                    Exit Do
                End If
            Loop

            Return blnKanendo

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            ShoriSelectLogic = Nothing
            kmnInfoDS = Nothing
            kmnInfoRows = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Walks the ZennenNaibuID chain from ArgNaibuID and takes the first predecessor whose usage
    ''' row for the same subsystem has SubSystemUseFlg = 1. It copies that flag and the From/To year
    ''' range onto ArgShrDR. When the chain ends without a match, the flag is cleared. ArgShrDR is
    ''' changed in place and returned.
    ''' </summary>
    Private Function SetKmnShr(ByVal ArgNaibuID As String, ByVal ArgSubSystemID As String, ByVal ArgShrDR As DataRow) As DataRow
        Dim ShoriSelectLogic As New CmmDataShoriSelectLogicGW
        Dim kmnInfoRows() As DataRow
        Dim kmnInfoDS As DataSet
        Dim kmnShoriRows() As DataRow
        Dim kmnShoriDS As DataSet
        Dim strNaibuID As String

        Try
            ' Both tables are fetched again on every call, so each call sees the stored state, not
            ' any unsaved edits the caller holds.
            kmnShoriDS = CmmDataListProgressLogic.GetKmnShoriKbnAll(UserContext).CmmKomonsakiShoriKbnDataDs
            kmnInfoDS = ShoriSelectLogic.GetCmmKomonsakiInfoLogic(UserContext).CmmKomonsakiInfoDataDs
            strNaibuID = ArgNaibuID

            Do
                kmnInfoRows = kmnInfoDS.Tables(0).Select("NaibuID = " & strNaibuID)
                If kmnInfoRows Is Nothing OrElse kmnInfoRows.Length <= 0 Then
                    Exit Do
                End If

                strNaibuID = NullReplace.NStr(kmnInfoRows(0)("ZennenNaibuID"))
                If Trim(strNaibuID).Length <= 0 Then
                    Exit Do
                End If

                ' CInt then CStr strips padding from the predecessor ID, so for example " 020"
                ' becomes "20" before it goes into the filter.
                kmnShoriRows = kmnShoriDS.Tables(0).Select("NaibuID = " & CStr(CInt(strNaibuID)) & " AND SubSystemID = '" & Trim(ArgSubSystemID) & "' AND SubSystemUseFlg = 1")
                If kmnShoriRows IsNot Nothing AndAlso kmnShoriRows.Length > 0 Then
                    ArgShrDR("SubSystemUseFlg") = True
                    ArgShrDR("FromJigyoNendo") = kmnShoriRows(0)("FromJigyoNendo")
                    ArgShrDR("ToJigyoNendo") = kmnShoriRows(0)("ToJigyoNendo")
                    Return ArgShrDR
                End If
            Loop

            ArgShrDR("SubSystemUseFlg") = False
            Return ArgShrDR

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            kmnShoriDS = Nothing
            kmnShoriRows = Nothing
            ShoriSelectLogic = Nothing
            kmnInfoDS = Nothing
            kmnInfoRows = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the receive steps for one grid row in a fixed order: pre-check (ExecKbn 1 only), master
    ''' import if MstChk, journal import if SwkChk, then post-check (ExecKbn 1 only). Any step that
    ''' leaves PrvStrErrMsg other than "SUCCESS" (compared trimmed and case-insensitively) stops the
    ''' sequence.
    ''' </summary>
    Private Sub RecvZaimuData(ByVal ArgRowCnt As Integer)
        PrvStrErrMsg = "SUCCESS"

        Try
            ' Must run first, because the later steps use the row's info it loads, such as
            ' PrvObjCmmDataComInfoRow.
            SetZaimuInfoUserContext(ArgRowCnt)

            If MyDataHolder.ExecKbn = 1 Then
                PrvObjEsmPrgDlog.Message = "事前チェックの処理中"
                BeforeChkZaimuData(ArgRowCnt)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Exit Sub
                End If
            End If

            If CBool(PrvObjCmmDataComInfoRow("MstChk")) Then
                PrvObjEsmPrgDlog.Message = "マスタデータの取込処理中"
                ImportZaimuData(ArgRowCnt, 0)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Exit Sub
                End If
            End If

            If CBool(PrvObjCmmDataComInfoRow("SwkChk")) Then
                PrvObjEsmPrgDlog.Message = "仕訳データの取込処理中"
                ImportZaimuData(ArgRowCnt, 1)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Exit Sub
                End If
            End If

            ' Reached only when every step that ran left "SUCCESS".
            If MyDataHolder.ExecKbn = 1 Then
                AfterChkZaimuData(ArgRowCnt)
            End If

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds the outer export archive for one row. ArgShoriKbn 0 gives COMZAIMT_&lt;key&gt;.ZIP
    ''' and 1 gives COMZAISW_&lt;key&gt;.ZIP. It holds ZAI.ZIP, plus Cmm.ZIP for masters when
    ''' ExecKbn is 2, plus MST.ZIP when that step produced data. The outer file is then moved when
    ''' the destination drive kind is 2.
    ''' </summary>
    Private Function CreateZaiDataFile(ByVal ArgRowCnt As Integer, ByVal ArgShoriKbn As Integer) As String
        Dim zaiNaibuID() As String
        Dim strDataVersion As String
        Dim strZipFileName As String
        Dim zipFiles() As String
        Dim strFileKey As String
        Dim sb As New StringBuilder
        Dim strSplit() As String
        Dim intCnt As Integer
        Dim strPressFile As String
        Dim strErrMsgSave As String
        Dim tableNames() As String

        Try
            PrvStrErrMsg = "SUCCESS"

            If PrvStrSaveSubSysInf Is Nothing Then
                PrvStrErrMsg = "ERR_KMNDATA,CreateZaiDataFile"
                Exit Function
            End If

            ' Entries have the form "NaibuID_SubSystem_Version". Each ZAI entry overwrites slot 0,
            ' so the last ZAI entry decides both the NaibuID and the data version.
            For intCnt = 0 To PrvStrSaveSubSysInf.Length - 1
                strSplit = Split(PrvStrSaveSubSysInf(intCnt), "_")
                If Trim(UCase(strSplit(1))) = "ZAI" Then
                    ReDim Preserve zaiNaibuID(0)
                    zaiNaibuID(0) = strSplit(0)
                    strDataVersion = strSplit(2)
                End If
            Next

            ' The key is grid column 1 plus the start of the row's ZAI range. From "A～B", only A
            ' is converted, for example to "<col1>_<A as file-name date>".
            strSplit = Split(CStr(GetSubSysJigyoNendo(ArgRowCnt, "ZAI")), "～")
            strFileKey = shtDataList(1, ArgRowCnt).Text & "_" & Me.CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(strSplit(0)))

            Select Case ArgShoriKbn
                Case 0
                    strZipFileName = "COMZAIMT_" & strFileKey & ".ZIP"
                    PrvFuncCreateTXTFile(PrvFuncSetDataListParam("", "", -1, CStr(2), "", "", "", "1"), zaiNaibuID, strDataVersion, Nothing)
                Case 1
                    strZipFileName = "COMZAISW_" & strFileKey & ".ZIP"
                    PrvFuncCreateTXTFile(PrvFuncSetDataListParam("", "", -1, CStr(2), "", "", "", "2"), zaiNaibuID, strDataVersion, Nothing)
            End Select

            strPressFile = ZaiTxtPress("ZAI", ArgShoriKbn)
            ' The status is saved and restored around DelComFile, so the caller sees the failure
            ' that stopped the export, whatever the cleanup leaves in PrvStrErrMsg.
            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" OrElse Trim(strPressFile).Length = 0 Then
                strErrMsgSave = PrvStrErrMsg
                DelComFile(ArgRowCnt)
                PrvStrErrMsg = strErrMsgSave
                Exit Function
            End If

            ReDim Preserve zipFiles(0)
            zipFiles(0) = strPressFile

            If ArgShoriKbn = 0 AndAlso MyDataHolder.ExecKbn = 2 Then
                PrvFuncCreateTXTFile(PrvFuncSetDataListParam("Cmm", "", -1, "2", "", "0", "", ""), zaiNaibuID, strDataVersion, Nothing)
                strPressFile = ZaiTxtPress("Cmm", ArgShoriKbn)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" OrElse Trim(strPressFile).Length = 0 Then
                    strErrMsgSave = PrvStrErrMsg
                    DelComFile(ArgRowCnt)
                    PrvStrErrMsg = strErrMsgSave
                    Exit Function
                End If

                ReDim Preserve zipFiles(1)
                zipFiles(1) = strPressFile
            End If

            tableNames = New String() {"M_ZaiHojoKamoku", "M_CmmZaiKomonsakiBumonInfo"}
            ' The MST tables are written for PrvStrSaveNaibuID, not for the ZAI NaibuID chosen
            ' above.
            PrvFuncCreateTXTFile(PrvFuncSetDataListParam("", "", -1, CStr(2), "", "", "", "1"), PrvStrSaveNaibuID, strDataVersion, tableNames)
            strPressFile = ZaiTxtPress("MST", ArgShoriKbn)

            ' Only the code before the first comma is checked. A missing-data code from
            ' ZaiTxtPress (ERR_SENDMST/ERR_SENDSWK) falls into the first branch, where its empty
            ' file name keeps MST.ZIP out of the archive.
            strSplit = Split(PrvStrErrMsg, ",")
            If Trim(UCase(strSplit(0))) <> "CANCEL" AndAlso Trim(UCase(strSplit(0))) <> "ERR_PRESSZIP" Then
                ' An MST step that found no data leaves its archive out of the outer ZIP, and the
                ' export still goes on. A cancel or a failed packing ends the export.
                If Trim(strPressFile).Length > 0 Then
                    ReDim Preserve zipFiles(zipFiles.Length)
                    zipFiles(zipFiles.Length - 1) = strPressFile
                End If

                ' The inner archive names, for example ZAI.ZIP and MST.ZIP, are packed from
                ' PrvStrShoriFolPath into the outer file.
                PrvFuncPressZip(PrvStrShoriFolPath, strZipFileName, zipFiles)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    DelComFile(ArgRowCnt)
                    Exit Function
                End If
            Else
                strErrMsgSave = PrvStrErrMsg
                DelComFile(ArgRowCnt)
                PrvStrErrMsg = strErrMsgSave
                Exit Function
            End If

            If PrvIntBKSakiDrvKbn = 2 Then
                PrvFuncMoveDataFile()
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Exit Function
                End If
            End If

            ' Reset here because the MST step may have left a missing-data code that no longer
            ' matters once the outer archive is built.
            PrvStrErrMsg = "SUCCESS"

        Catch exCancel As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,CreateZaiDataFile"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Maps the status left by the preceding text-file step to a result. CANCEL stays a cancel.
    ''' Missing table, record or text file becomes ERR_SENDMST for ArgShoriKbn 0 and ERR_SENDSWK for
    ''' 1. SUCCESS packs the work folder's TXT and DIF files into ArgZipFileName.ZIP and returns
    ''' that name.
    ''' </summary>
    Private Function ZaiTxtPress(ByVal ArgZipFileName As String, ByVal ArgShoriKbn As Integer) As String
        Dim strErr() As String
        Dim sb As StringBuilder
        Dim strPressFile As String = ""
        sb = New StringBuilder
        strErr = Split(PrvStrErrMsg, ",")
        Dim pressFiles() As String

        Select Case Trim(strErr(0))
            Case "CANCEL"
                PrvStrErrMsg = "CANCEL,CreateZaiDataFile"
                ' Exit Function here leaves the return value as Nothing. The callers' Trim turns
                ' it into an empty name.
                Exit Function

            Case "ERR_TABLE", "ERR_RECORD", "ERR_TXTFILE"
                Select Case ArgShoriKbn
                    Case 0
                        PrvStrErrMsg = "ERR_SENDMST,CreateZaiDataFile"
                    Case 1
                        PrvStrErrMsg = "ERR_SENDSWK,CreateZaiDataFile"
                End Select
                Exit Function

            Case "SUCCESS"
                ' Both patterns are matched in PrvStrShoriFolPath. With "ZAI", the result is
                ' ZAI.ZIP.
                pressFiles = New String() {"*.TXT", "*.DIF"}
                sb.Remove(0, sb.Length)
                sb.Append(Trim(ArgZipFileName))
                sb.Append(".ZIP")
                PrvFuncPressZip(PrvStrShoriFolPath, sb.ToString(), pressFiles)
                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    PrvStrErrMsg = "ERR_PRESSZIP,CreateZaiDataFile"
                Else
                    strPressFile = sb.ToString()
                End If
        End Select

        ' Any other status code leaves PrvStrErrMsg as it is and returns "", which the callers
        ' treat as a failure.
        Return strPressFile
    End Function

    ''' <summary>
    ''' Scans every column from 0 of the given row for the first cell whose second "_" part matches
    ''' ArgSubSysID, ignoring case, and returns the text of the column to its right. The caller
    ''' reads that text as a "from～to" range. With no match the result is Nothing.
    ''' </summary>
    Private Function GetSubSysJigyoNendo(ByVal ArgRowCnt As Integer, ByVal ArgSubSysID As String) As Object
        Dim intColCnt As Integer
        Dim cellValues() As String

        For intColCnt = 0 To PrvIntSubSysMaxCol
            cellValues = Split(shtDataList(intColCnt, ArgRowCnt).Text, "_")
            If cellValues.Length > 1 AndAlso Trim(UCase(cellValues(1))) = Trim(UCase(ArgSubSysID)) Then
                Return shtDataList(intColCnt + 1, ArgRowCnt).Text
            End If
        Next
    End Function

    ''' <summary>
    ''' Fills the check data from the row's columns, each suffixed with ArgSubSysCnt (for "2",
    ''' "SubSystemFromJigyoNendo2"), then asks CmmBackupZaiShori for the matching NaibuIDs.
    ''' </summary>
    Public Function GetZaiNaibuID(ByVal ArgDR As DataRow, ByVal ArgSubSysCnt As String) As Integer()
        Dim ZaiShori As CmmBackupZaiShori
        Dim ZaiCheckData As New CmmZaimuCheckData
        ZaiShori = New CmmBackupZaiShori
        Dim zaiNaibuIDs() As Integer = Nothing

        Try
            ZaiCheckData.KomonsakiID = CStr(ArgDR("KomonsakiID"))
            ZaiCheckData.ZaiFromJigyoNendo = CStr(ArgDR("SubSystemFromJigyoNendo" & ArgSubSysCnt))
            ZaiCheckData.ZaiToJigyoNendo = CStr(ArgDR("SubSystemToJigyoNendo" & ArgSubSysCnt))
            ZaiShori.ZaiChkData = ZaiCheckData
            ' Sets SubSystemID on the shared UserContext, and the value stays set after this
            ' function returns.
            UserContext.SubSystemID = CStr(ArgDR(ConstSubSystemID & ArgSubSysCnt))
            zaiNaibuIDs = ZaiShori.GetZaiKmnNaibuID(UserContext)

        Catch ex As Exception
            Throw ex
        Finally
            ' The result is assigned in Finally. On success it returns the looked-up IDs. On an
            ' error the rethrow still reaches the caller.
            GetZaiNaibuID = zaiNaibuIDs
            ZaiShori = Nothing
            ZaiCheckData = Nothing
        End Try
    End Function

End Class
