' Imports one list row's ZAI subsystem data from backup files and checks it, inside the data-list
' progress form. Each step reads packed cell text from shtDataList at the column that
' GetDataListCol finds for "ZAI". BeforeChkZaimuData builds check data through SetZaiChkData, runs
' master and journal checks through CmmBackupZaiShori, and stores the fetched datasets in the
' shared KJDS, HJDS and BMDS fields. ImportZaimuData unpacks the ZIP files and passes HJDS and
' BMDS to CsvImport, so it relies on the earlier check having filled them. AfterChkZaimuData then
' checks tax categories and recalculates balances, and result codes travel back through
' PrvStrErrMsg.
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

Partial Public Class frmCmmDataListProgress
    Inherits FormBase

#Region "資金情報設定・チェック処理"
#Region "-- SetZaiChkData:資金情報の設定 --"
    ''' <summary>
    ''' Builds the CmmZaimuCheckData for one row from the four cells of its ZAI group: the base
    ''' cell, then offsets +1 (fiscal year range), +2 (account system and journal date range) and +3
    ''' (journal division codes). A piece missing from a cell leaves its fields as empty strings
    ''' instead of raising an error.
    ''' </summary>
    Private Function SetZaiChkData(ByVal ArgRowCnt As Integer) As CmmZaimuCheckData
        Dim ReturnMyClass As New CmmZaimuCheckData
        Dim PreDataStartPos As Integer
        Dim CsvZaiMoto() As String
        Dim CsvSwkNengappi() As String
        Dim CsvSwkKbn() As String
        Dim CsvKessanKbn() As String
        Try
            ' The base column of the ZAI group; the three fields read below sit at fixed offsets
            ' from it.
            PreDataStartPos = GetDataListCol(ArgRowCnt, "ZAI")
            CsvZaiMoto = Split(shtDataList(PreDataStartPos + 1, ArgRowCnt).Text, "～")
            CsvSwkNengappi = Split(shtDataList(PreDataStartPos + 2, ArgRowCnt).Text, "～")
            ' Only the first "～" segment of the +2 cell carries the account system ID and sub ID,
            ' joined by "_"; for example "5_2～a～b" gives ID "5" and sub ID "2".
            CsvKessanKbn = Split(CsvSwkNengappi(0), "_")
            ' Element 0 of this "_"-split is skipped; elements 1 to 3 are the start, end and
            ' settlement divisions.
            CsvSwkKbn = Split(shtDataList(PreDataStartPos + 3, ArgRowCnt).Text, "_")

            ReturnMyClass.SaveFolPath = PrvStrSaveFolPath
            ReturnMyClass.ShoriFolPath = PrvStrShoriFolPath

            ReturnMyClass.KomonsakiID = shtDataList(1, ArgRowCnt).Text
            ' Both years are set only when the cell holds at least one "～". Otherwise both are
            ' blank, so the pair is always filled or cleared together.
            If CsvZaiMoto.Length > 1 Then
                ReturnMyClass.ZaiFromJigyoNendo = CsvZaiMoto(0)
                ReturnMyClass.ZaiToJigyoNendo = CsvZaiMoto(1)
            Else
                ReturnMyClass.ZaiFromJigyoNendo = ""
                ReturnMyClass.ZaiToJigyoNendo = ""
            End If
            If CsvKessanKbn.Length > 1 Then
                ReturnMyClass.KamokuTaikeiID = CsvKessanKbn(0)
                ReturnMyClass.KamokuTaikeiSubID = CsvKessanKbn(1)
            Else
                ReturnMyClass.KamokuTaikeiID = ""
                ReturnMyClass.KamokuTaikeiSubID = ""
            End If

            ' The dates are segments 1 and 2 because segment 0 holds the account system pair, so
            ' the cell needs at least three segments.
            If CsvSwkNengappi.Length > 2 Then
                ReturnMyClass.SwkStartNengappi = CsvSwkNengappi(1)
                ReturnMyClass.SwkEndNengappi = CsvSwkNengappi(2)
            Else
                ReturnMyClass.SwkStartNengappi = ""
                ReturnMyClass.SwkEndNengappi = ""
            End If
            ' Four "_" elements are required, because element 0 is ignored.
            If CsvSwkKbn.Length > 3 Then
                ReturnMyClass.SwkStartKbn = CsvSwkKbn(1)
                ReturnMyClass.SwkEndKbn = CsvSwkKbn(2)
                ReturnMyClass.KessanKbn = CsvSwkKbn(3)
            Else
                ReturnMyClass.SwkStartKbn = ""
                ReturnMyClass.SwkEndKbn = ""
                ReturnMyClass.KessanKbn = ""
            End If

            ' Encodes the two option flags: master and journal gives "2", master only gives "0",
            ' journal only gives "1". When neither flag is set, MstSwkKbn keeps the default of a
            ' new CmmZaimuCheckData.
            If CBool(PrvObjCmmDataComInfoRow("MstChk")) Then
                If CBool(PrvObjCmmDataComInfoRow("SwkChk")) Then
                    ReturnMyClass.MstSwkKbn = "2"
                Else
                    ReturnMyClass.MstSwkKbn = "0"
                End If
            Else
                If CBool(PrvObjCmmDataComInfoRow("SwkChk")) Then
                    ReturnMyClass.MstSwkKbn = "1"
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            SetZaiChkData = ReturnMyClass
            ReturnMyClass = Nothing
        End Try
    End Function

#End Region

#Region "-- BeforeChkZaimuData:資金データのチェック処理(インポート前) --"
    ''' <summary>
    ''' Runs the pre-import checks for one row and reports through PrvStrErrMsg, not through its
    ''' return value. It stays "SUCCESS" or becomes either a CmmBackupZaiShori message or a
    ''' "code,ReceptionZaimuData" pair. The first failing check ends the method, so later checks run
    ''' only when earlier ones pass.
    ''' </summary>
    Private Function BeforeChkZaimuData(ByVal ArgRowCnt As Integer)
        Dim BakZaiShori As New CmmBackupZaiShori
        Dim PreDataStartPos As Integer
        Dim TsukiKbnChk As Boolean

        Dim PrvIntSubSysVer As Integer
        Dim CsvSubSytBased() As String
        Dim PrvStrSubSysVerLg As Integer

        Try
            ' Reset first, so that a run with every check skipped or passing reports success to
            ' the caller.
            PrvStrErrMsg = "SUCCESS"

            PreDataStartPos = GetDataListCol(ArgRowCnt, "ZAI")

            ' The base cell splits into "_" parts. Part 3 is passed on below as the version string
            ' for the info queries, and part 0 as the integer argument of every CmmBackupZaiShori
            ' call.
            CsvSubSytBased = Split(shtDataList(PreDataStartPos, ArgRowCnt).Text, "_")
            PrvIntSubSysVer = CInt(CsvSubSytBased(3))

            PrvStrSubSysVerLg = CInt(CsvSubSytBased(0))

            ' The check data must be attached before any CmmBackupZaiShori check runs, because
            ' those checks read it and write ErrMSG back into it.
            BakZaiShori.ZaiChkData = SetZaiChkData(ArgRowCnt)

            ' The account system check runs whatever the option flags are, and a mismatch stops
            ' the import before any journal checks.
            If Not BakZaiShori.ChkKamokuTaikei(UserContext, PrvStrSubSysVerLg) Then
                PrvStrErrMsg = "ERR_KMKTK,ReceptionZaimuData"
                Exit Function

            End If
            ' Master mode: passes 0 as the mode argument and uses the MstDate query variants. All
            ' of these checks run only when the shiwake-exists check returns True.
            If CBool(PrvObjCmmDataComInfoRow("MstChk")) Then
                If BakZaiShori.ChkShiwakeExists(UserContext, PrvStrSubSysVerLg) Then

                    ' The result is held back until ErrMSG has been checked, so a processing error
                    ' takes precedence over a failed fiscal-period check.
                    TsukiKbnChk = BakZaiShori.ChkSwkTsuki(UserContext, 0)

                    If Trim(BakZaiShori.ZaiChkData.ErrMSG) <> "SUCCESS" Then
                        PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                        Exit Function
                    End If

                    If Not TsukiKbnChk Then
                        PrvStrErrMsg = "ERR_SWKJIGYO,ReceptionZaimuData"
                        Exit Function
                    End If

                    ' KJDS is a form-level field, so its contents stay available after this method
                    ' returns.
                    KJDS = BakZaiShori.GetShiwakeKanjoInfo(UserContext, 0, CStr(PrvIntSubSysVer), PrvStrSubSysVerLg)

                    If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                        PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                        Exit Function
                    End If

                    If Not KJDS Is Nothing Then
                        ' Error rows are recognised only when the first table is named "KANJO". A
                        ' dataset whose first table has another name counts as no error.
                        If Trim(UCase(KJDS.Tables(0).TableName)) = "KANJO" Then
                            If KJDS.Tables("KANJO").Select().Length > 0 Then
                                Call ZaiDataErrShori(KJDS, BakZaiShori)
                                PrvStrErrMsg = "ERR_SWKKANJO,ReceptionZaimuData"
                                Exit Function
                            End If
                        End If
                    End If

                    HJDS = BakZaiShori.GetShiwakeHojoInfoMstDate(UserContext, CStr(PrvIntSubSysVer), PrvStrSubSysVerLg)

                    If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                        PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                        Exit Function
                    End If

                    If Not HJDS Is Nothing Then
                        ' The helper and department queries flag errors with a table name that
                        ' contains "ERRHOJO" or "ERRBUMON". Rows in that table open the error form
                        ' and stop the import, while any other table is kept in HJDS or BMDS for
                        ' ImportZaimuData.
                        If InStr(UCase(HJDS.Tables(0).TableName), "ERRHOJO") > 0 Then
                            If HJDS.Tables(0).Select().Length > 0 Then
                                Call ZaiDataErrShori(HJDS, BakZaiShori)
                                PrvStrErrMsg = "ERR_SWKHOJO,ReceptionZaimuData"
                                Exit Function
                            End If
                        End If
                    End If

                    BMDS = BakZaiShori.GetShiwakeBumonInfoMstDate(UserContext, CStr(PrvIntSubSysVer), PrvStrSubSysVerLg)

                    If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                        PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                        Exit Function
                    End If

                    If Not BMDS Is Nothing Then
                        If InStr(UCase(BMDS.Tables(0).TableName), "ERRBUMON") > 0 Then
                            If BMDS.Tables(0).Select().Length > 0 Then
                                Call ZaiDataErrShori(BMDS, BakZaiShori)
                                PrvStrErrMsg = "ERR_SWKBMN,ReceptionZaimuData"
                                Exit Function
                            End If
                        End If
                    End If
                End If
            End If

            ' Journal mode runs only when master mode is off, so when both flags are set only the
            ' master branch runs. It uses mode 1 and the SwkDate query variants, but otherwise
            ' repeats the master sequence.
            If CBool(PrvObjCmmDataComInfoRow("SwkChk")) Then
                If Not CBool(PrvObjCmmDataComInfoRow("MstChk")) Then
                    If BakZaiShori.ChkShiwakeExists(UserContext, PrvStrSubSysVerLg) Then

                        TsukiKbnChk = BakZaiShori.ChkSwkTsuki(UserContext, 1)

                        If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                            PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                            Exit Function
                        End If

                        If Not TsukiKbnChk Then
                            PrvStrErrMsg = "ERR_SWKJIGYO,ReceptionZaimuData"
                            Exit Function
                        End If

                        KJDS = BakZaiShori.GetShiwakeKanjoInfo(UserContext, 1, CStr(PrvIntSubSysVer), PrvStrSubSysVerLg)

                        If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                            PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                            Exit Function
                        End If

                        If Not KJDS Is Nothing Then
                            If Trim(UCase(KJDS.Tables(0).TableName)) = "KANJO" Then
                                If KJDS.Tables("KANJO").Select().Length > 0 Then
                                    Call ZaiDataErrShori(KJDS, BakZaiShori)
                                    PrvStrErrMsg = "ERR_SWKKANJO,ReceptionZaimuData"
                                    Exit Function
                                End If
                            End If
                        End If

                        HJDS = BakZaiShori.GetShiwakeHojoInfoSwkDate(UserContext, CStr(PrvIntSubSysVer), PrvStrSubSysVerLg)

                        If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                            PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                            Exit Function
                        End If

                        If Not HJDS Is Nothing Then
                            If InStr(UCase(HJDS.Tables(0).TableName), "ERRHOJO") > 0 Then
                                If HJDS.Tables(0).Select().Length > 0 Then
                                    Call ZaiDataErrShori(HJDS, BakZaiShori)
                                    PrvStrErrMsg = "ERR_SWKHOJO,ReceptionZaimuData"
                                    Exit Function
                                End If
                            End If
                        End If

                        BMDS = BakZaiShori.GetShiwakeBumonInfoSwkDate(UserContext, CStr(PrvIntSubSysVer), PrvStrSubSysVerLg)

                        If Trim(UCase(BakZaiShori.ZaiChkData.ErrMSG)) <> "SUCCESS" Then
                            PrvStrErrMsg = BakZaiShori.ZaiChkData.ErrMSG
                            Exit Function
                        End If

                        If Not BMDS Is Nothing Then
                            If InStr(UCase(BMDS.Tables(0).TableName), "ERRBUMON") > 0 Then
                                If BMDS.Tables(0).Select().Length > 0 Then
                                    Call ZaiDataErrShori(BMDS, BakZaiShori)
                                    PrvStrErrMsg = "ERR_SWKBMN,ReceptionZaimuData"
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Logs the exception before rethrowing it, so the caller still sees the failure.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            BakZaiShori = Nothing
        End Try
    End Function

#End Region
#End Region '資金情報設定・チェック

#Region "資金データインポート処理"

    ''' <summary>
    ''' Imports the ZAI backup for one row. ArgShoriKbn 0 selects the master archive and 1 the
    ''' journal archive. The outer ZIP is extracted into MELTZIP, then each subsystem's inner ZIP
    ''' goes into its own folder before CsvImport runs. Results come back through PrvStrErrMsg,
    ''' PrvStrReceptionChk and ErrSubSysID, and the String return value is never assigned.
    ''' </summary>
    Private Function ImportZaimuData(ByVal ArgRowCnt As Integer, ByVal ArgShoriKbn As Integer) As String
        Dim IntLoop As Integer
        Dim PrvIntPreStartPos As Integer
        Dim PrvIntImportJigyoNendo As Integer
        Dim ZipFileName As String
        Dim PrvStrBakNaibuID As String
        Dim PrvStrUpdateNaibuID As String
        Dim PrvIntKomonsakiChgData As Integer
        Dim PrvBlnKomonsakiChg As Boolean = False

        Dim TmpSubSysInfo As New CmmImportExportLogicGW
        Dim PrvObjImportInfoCol As New CmmImportInfoCollection

        Dim PrvObjZaiCheckData As New CmmZaimuCheckData

        Try
            Dim PrvIntKomonsakiNaibuID As String
            ' The name reflects a NaibuID, but the value is the text of column 1 of the row. That
            ' text is used in the ZIP name and in the revision lookup.
            PrvIntKomonsakiNaibuID = shtDataList(1, ArgRowCnt).Text

            PrvIntPreStartPos = GetDataListCol(ArgRowCnt, "ZAI")
            '名寄せID取得
            Dim CsvKomonsakiID() As String

            CsvKomonsakiID = Split(shtDataList(PrvIntPreStartPos, ArgRowCnt).Text, "_")

            PrvStrUpdateNaibuID = CsvKomonsakiID(0)
            ' The same base cell gives the update ID from part 0 and the backup ID from part 3.
            ' Both go into every subsystem entry below.
            PrvStrBakNaibuID = CsvKomonsakiID(3)

            Dim CsvJigyoNendo() As String
            CsvJigyoNendo = Split(shtDataList(PrvIntPreStartPos + 1, ArgRowCnt).Text, "～")
            ' The start fiscal year is converted by CmmCommon.ChgSeireki, formatted for a file
            ' name and parsed as an integer. For example, with column 1 holding 123 and a
            ' converted year of 2023, mode 0 looks for COMZAIMT_123_2023.ZIP.
            PrvIntImportJigyoNendo = CInt(CommonAction.DateToStringForFileName(CmmCommon.ChgSeireki(CsvJigyoNendo(0))))

            ' Any ArgShoriKbn other than 0 or 1 leaves ZipFileName unset.
            Select Case ArgShoriKbn
                Case 0
                    ZipFileName = "COMZAIMT_" + PrvIntKomonsakiNaibuID + "_" + CStr(PrvIntImportJigyoNendo) + ".ZIP"
                Case 1
                    ZipFileName = "COMZAISW_" + PrvIntKomonsakiNaibuID + "_" + CStr(PrvIntImportJigyoNendo) + ".ZIP"
            End Select

            ' A missing archive is not treated as an error. The row is marked "NOKMNDT" and the
            ' method reports success, so the caller can tell "no data" apart from a failure.
            If Not System.IO.File.Exists(PrvStrSaveFolPath & ZipFileName) Then
                PrvStrReceptionChk = "NOKMNDT"
                PrvStrErrMsg = "SUCCESS"
                Exit Function
            End If

            ' Clears any earlier extraction, so files left over from a previous row cannot be
            ' mixed into this one.
            If System.IO.Directory.Exists(PrvStrShoriFolPath & "\MELTZIP") Then
                System.IO.Directory.Delete(PrvStrShoriFolPath & "\MELTZIP\", True)
            End If

            ' PrvFuncMeltZip reports problems through PrvStrErrMsg, which is why the code checks
            ' that message right after the call rather than catching an exception.
            Call PrvFuncMeltZip(PrvStrShoriFolPath & "\MELTZIP\", PrvStrSaveFolPath, ZipFileName, "", False)

            If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                Exit Function
            End If

            ' The collection is read both by key ("ZAI") and by index in the loops below. Each
            ' entry names its inner archive (SubSystemID + ".ZIP") and the folder it is extracted
            ' to.
            PrvObjImportInfoCol.Add("ZAI")

            With PrvObjImportInfoCol("ZAI")
                ReDim .BackupNaibuID(0)
                ReDim .UpdateNaibuID(0)
                .SubSystemID = "ZAI"
                .BackupNaibuID(0) = PrvStrBakNaibuID
                .UpdateNaibuID(0) = PrvStrUpdateNaibuID
                ' The subsystem folder is built directly from PrvStrShoriFolPath, while the outer
                ' archive goes under "\MELTZIP\" in that same path.
                .MeltFolPath = PrvStrShoriFolPath & "ZAI" & "\"
            End With

            ' The CMM archive is imported as well only for master imports when ExecKbn is 2.
            If ArgShoriKbn = 0 Then
                If MyDataHolder.ExecKbn = 2 Then
                    PrvObjImportInfoCol.Add("CMM")
                    With PrvObjImportInfoCol("CMM")
                        ReDim .BackupNaibuID(0)
                        ReDim .UpdateNaibuID(0)
                        .SubSystemID = "CMM"
                        .BackupNaibuID(0) = PrvStrBakNaibuID
                        .UpdateNaibuID(0) = PrvStrUpdateNaibuID
                        .MeltFolPath = PrvStrShoriFolPath & "CMM" & "\"
                    End With
                End If
            End If

            ' In journal mode the dates and divisions are parsed again from the +2 and +3 cells.
            ' CDate raises an error here if a segment is missing or is not a date, unlike
            ' SetZaiChkData, which leaves such fields blank.
            PrvObjZaiCheckData.MstSwkKbn = CStr(ArgShoriKbn)
            If ArgShoriKbn = 1 Then
                Dim CsvMukoStartJigyoNendo() As String
                CsvMukoStartJigyoNendo = Split(shtDataList(PrvIntPreStartPos + 2, ArgRowCnt).Text, "～")
                PrvObjZaiCheckData.SwkStartNengappi = CDate(CsvMukoStartJigyoNendo(1))
                PrvObjZaiCheckData.SwkEndNengappi = CDate(CsvMukoStartJigyoNendo(2))

                CsvMukoStartJigyoNendo = Split(shtDataList(PrvIntPreStartPos + 3, ArgRowCnt).Text, "_")
                PrvObjZaiCheckData.SwkStartKbn = CsvMukoStartJigyoNendo(1)
                PrvObjZaiCheckData.SwkEndKbn = CsvMukoStartJigyoNendo(2)
                PrvObjZaiCheckData.KessanKbn = CsvMukoStartJigyoNendo(3)

            Else
                PrvObjZaiCheckData.SwkStartNengappi = ""
                PrvObjZaiCheckData.SwkEndNengappi = ""
                PrvObjZaiCheckData.SwkStartKbn = ""
                PrvObjZaiCheckData.SwkEndKbn = ""
                PrvObjZaiCheckData.KessanKbn = ""
            End If

            ' These are the datasets left in the shared fields by the most recent
            ' BeforeChkZaimuData.
            PrvObjZaiCheckData.HojoDS = HJDS
            PrvObjZaiCheckData.BumonDS = BMDS

            ' An empty revision counts as older. For example, "33.9.1" compares as -1 and gives
            ' False, while "34.0.0" or later gives True.
            Dim Revision34 As String = GetImportZaimuDataRevision(PrvIntKomonsakiNaibuID, PrvIntImportJigyoNendo)
            If Revision34 = String.Empty OrElse _
               Strings.CompareRevision(Revision34, "34.0.0") = -1 Then
                PrvObjZaiCheckData.isZaiVerR04Over = False
            Else
                PrvObjZaiCheckData.isZaiVerR04Over = True
            End If

            ' Each subsystem folder is cleared and then filled from its inner ZIP. The first
            ' extraction failure ends the method with PrvStrErrMsg already set.
            For IntLoop = 0 To PrvObjImportInfoCol.Count - 1
                If System.IO.Directory.Exists(PrvObjImportInfoCol(IntLoop).MeltFolPath) Then
                    System.IO.Directory.Delete(PrvObjImportInfoCol(IntLoop).MeltFolPath, True)
                End If

                Call PrvFuncMeltZip(PrvObjImportInfoCol(IntLoop).MeltFolPath, _
                                    PrvStrShoriFolPath & _
                                    "\MELTZIP\", _
                                    PrvObjImportInfoCol(IntLoop).SubSystemID + ".ZIP", _
                                    "", _
                                    False)

                If Trim(UCase(PrvStrErrMsg)) <> "SUCCESS" Then
                    Exit Function
                End If

            Next IntLoop

            ' With ExecKbn 2 the check data is dropped, so CsvImport gets Nothing. Master mode
            ' names the ID to delete, and journal mode runs the import with NaibuID set to -1.
            PrvObjImportInfoCol.DelKomonsakiID = Nothing
            If MyDataHolder.ExecKbn = 2 Then
                PrvObjZaiCheckData = Nothing
                Select Case ArgShoriKbn
                    Case 0
                        PrvObjImportInfoCol.DelKomonsakiID = PrvIntKomonsakiNaibuID
                    Case 1
                        ' The original NaibuID is saved and the flag is set, so the value can be
                        ' restored both after a normal import and in Finally if the import throws.
                        PrvIntKomonsakiChgData = UserContext.Komonsaki.NaibuID
                        PrvBlnKomonsakiChg = True
                        UserContext.Komonsaki.NaibuID = -1
                End Select
            End If

            ' Lets the progress dialog repaint before and after the long import call.
            Application.DoEvents()

            TmpSubSysInfo.CsvImport(UserContext, MyDataHolder.ShoriKbn, PrvObjImportInfoCol, PrvObjZaiCheckData)

            Application.DoEvents()
            ' Restores the saved NaibuID as soon as the import returns. Finally restores it again
            ' on every path.
            If MyDataHolder.ExecKbn = 2 AndAlso _
                ArgShoriKbn = 1 Then
                UserContext.Komonsaki.NaibuID = PrvIntKomonsakiChgData
            End If

            ' The extraction folders are removed only after a successful import. Early exits and
            ' exceptions leave them until the next run clears them.
            If System.IO.Directory.Exists(PrvStrShoriFolPath & "\MELTZIP\") Then
                System.IO.Directory.Delete(PrvStrShoriFolPath & "\MELTZIP\", True)
            End If

            For IntLoop = 0 To PrvObjImportInfoCol.Count - 1
                If System.IO.Directory.Exists(PrvObjImportInfoCol(IntLoop).MeltFolPath) Then
                    System.IO.Directory.Delete(PrvObjImportInfoCol(IntLoop).MeltFolPath, True)
                End If
            Next IntLoop

            PrvStrErrMsg = "SUCCESS"
            Exit Function

        Catch excancel As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncRestoreReceptionKmnData"
            Exit Function

        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex

        Finally
            ' Always copies which subsystem failed, so the caller can report it even when the
            ' import threw.
            ErrSubSysID = PrvObjImportInfoCol.ErrSubSystemID
            If PrvBlnKomonsakiChg Then
                UserContext.Komonsaki.NaibuID = PrvIntKomonsakiChgData
            End If
            TmpSubSysInfo = Nothing
            PrvObjImportInfoCol = Nothing
            PrvObjZaiCheckData = Nothing
        End Try
    End Function
#End Region

#Region "-- AfterChkZaimuData:資金データのチェック処理(インポート後) --"

    ''' <summary>
    ''' Runs the post-import checks for one row. Tax category error rows are shown to the user but
    ''' do not stop the method, and balances are then recalculated when the journal option is on.
    ''' </summary>
    Private Function AfterChkZaimuData(ByVal ArgRowCnt As Integer)
        Dim BakZaiShori As New CmmBackupZaiShori
        Dim DS As DataSet = Nothing
        Try
            PrvObjEsmPrgDlog.Message = "課税区分のチェック中"
            ' The dialog message updates before each slow step, so the user can see which phase is
            ' running.
            DS = BakZaiShori.ChkKazeiKbn(UserContext)

            ' Unlike the pre-import checks, this path sets no error code, so the import still
            ' counts as successful.
            If Not DS Is Nothing Then
                If DS.Tables(0).Select().Length > 0 Then
                    Call ZaiDataErrShori(DS, BakZaiShori)
                End If
            End If

            ' The check data is rebuilt from the row here because this CmmBackupZaiShori is new
            ' and carries no state from the pre-import check.
            If CBool(PrvObjCmmDataComInfoRow("SwkChk")) Then
                PrvObjEsmPrgDlog.Message = "残高再計算中"
                BakZaiShori.ZaiChkData = SetZaiChkData(ArgRowCnt)
                BakZaiShori.ZandakaCalc(UserContext)
            End If
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex

        Finally
            BakZaiShori = Nothing
        End Try
    End Function
#End Region

#Region "資金データリスト検索処理"
    ''' <summary>
    ''' Finds the base column of a subsystem's 4-column group in a row by comparing part 1 of each
    ''' "_"-split cell with ArgSubSystemID, ignoring case and surrounding spaces. For example, with
    ''' a start column of 10 and a ZAI cell at column 14, it returns 14.
    ''' </summary>
    Public Function GetDataListCol(ByVal ArgRowCnt As Integer, _
                                   ByVal ArgSubSystemID As String) As Integer
        Try
            Dim CsvKomonsakiID() As String
            Dim IntLoop As Integer
            ' Only every fourth column is tested, because each subsystem uses four adjacent
            ' columns.
            For IntLoop = PrvIntSubSysStartCol To PrvIntSubSysMaxCol Step 4
                CsvKomonsakiID = Split(shtDataList(IntLoop, ArgRowCnt).Text, "_")
                If Trim(UCase(CsvKomonsakiID(1))) = Trim(UCase(ArgSubSystemID)) Then
                    Return IntLoop
                End If
            Next
            ' A return of 0 means no group matched. Callers then read column 0 and the columns
            ' after it as if they were the group.
            Return 0

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "名寄せ情報設定処理"
    ''' <summary>
    ''' Fills UserContext from the row's ZAI group: client ID, NaibuID, subsystem ID and version,
    ''' and the converted fiscal year range. It then copies the closing month and day from the
    ''' matching client record.
    ''' </summary>
    Public Sub SetZaimuInfoUserContext(ByVal ArgRowCnt As Integer)
        Dim PreDataStartPos As Integer
        Dim CsvKomonsakiID() As String
        Dim CsvJigyoNendo() As String
        Dim CmmKomonsakiInfoLogicGW As New CmmDataShoriSelectLogicGW
        Dim KomonsakiDS As DataSet = Nothing
        Dim Rows() As DataRow = Nothing
        Try

            UserContext.Komonsaki.KomonsakiID = shtDataList(1, ArgRowCnt).Text
            PreDataStartPos = GetDataListCol(ArgRowCnt, "ZAI")
            CsvKomonsakiID = Split(shtDataList(PreDataStartPos, ArgRowCnt).Text, "_")
            CsvJigyoNendo = Split(shtDataList(PreDataStartPos + 1, ArgRowCnt).Text, "～")

            ' CInt raises an error here if part 0 of the base cell is not numeric. That also means
            ' the filter built below from the same text is a plain number.
            UserContext.Komonsaki.NaibuID = CInt(CsvKomonsakiID(0))
            UserContext.SubSystemID = CsvKomonsakiID(1)
            UserContext.SubSystemVersion = CsvKomonsakiID(2)
            UserContext.Komonsaki.FromJigyoNendo = CmmCommon.ChgSeireki(CsvJigyoNendo(0))
            UserContext.Komonsaki.ToJigyoNendo = (CmmCommon.ChgSeireki(CsvJigyoNendo(1)))
            KomonsakiDS = CmmKomonsakiInfoLogicGW.GetCmmKomonsakiInfoLogic(UserContext).CmmKomonsakiInfoDataDs
            ' The closing month and day are updated only when a client row with this NaibuID
            ' exists. Otherwise UserContext keeps its previous values, and NullReplace.NInt
            ' converts null columns.
            Rows = KomonsakiDS.Tables(0).Select("NaibuID = " & CsvKomonsakiID(0))
            If Not KomonsakiDS Is Nothing AndAlso Rows.Length > 0 Then
                UserContext.Komonsaki.ShimebiMonth = NullReplace.NInt(Rows(0).Item("ShimebiMonth"))
                UserContext.Komonsaki.ShimebiDay = NullReplace.NInt(Rows(0).Item("ShimebiDay"))
            End If
        Catch ex As Exception
            Throw ex
        Finally
            CmmKomonsakiInfoLogicGW = Nothing
            KomonsakiDS = Nothing
            Rows = Nothing
        End Try
    End Sub
#End Region

#Region "エラーデータ出力処理"
    ''' <summary>
    ''' Shows error rows in the ZAI error form. The dataset and the CmmBackupZaiShori object are
    ''' passed through the shared MyDataHolder, which the form receives.
    ''' </summary>
    Private Sub ZaiDataErrShori(ByVal ArgDS As DataSet, ByVal ArgBakZaiShori As CmmBackupZaiShori)
        Dim PrvObjChk As frmCmmDataListZaimuError

        Try
            ' These holder fields are overwritten on each call, so they always refer to the latest
            ' failing check.
            MyDataHolder.ZaiErrDS = ArgDS
            MyDataHolder.BackUpObject = ArgBakZaiShori
            PrvObjChk = New frmCmmDataListZaimuError
            ' The dialog is modal, so the calling check continues, and sets its error code, only
            ' after the user closes the form.
            FormController.Instance.ShowDialog(PrvObjChk, Me, MyDataHolder)
        Catch ex As Exception
            Throw ex
        Finally
            PrvObjChk = Nothing
        End Try

    End Sub

#End Region

End Class
