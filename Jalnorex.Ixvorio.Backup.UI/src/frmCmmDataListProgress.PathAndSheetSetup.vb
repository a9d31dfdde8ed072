' Works out the save and working folders for backup, restore, delete, transmission and reception
' runs, prepares those folders, and fills the shtDataList sheet with one row per Komonsaki record
' plus per-subsystem version columns. PrvFuncSetPath sets PrvStrSaveFolPath and PrvStrShoriFolPath
' from MyDataHolder.ShoriKbn and PrvIntBKSakiDrvKbn. PrvFuncGetKmnInfoFile later reads files from
' that save folder, so the path must be set first. PrvFuncSetDLPSheet loads the full Komonsaki
' data into PrvObjAllKomonInfDataSet before calling SetShtBackupKomonsaki for each row, because
' the parent/child lookup in PrvFuncGetParentInf reads it. Errors shown to the user set
' PrvIntErrNum to 2 and leave the function early, and exceptions are rethrown to the caller.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.UI.FwkKomonsakiUtil
Imports Jalnorex.Ixvorio.Framework.SysCtr

Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "フォームメンバ"

    ''' <summary>
    ''' Column name used to read the subsystem ID from the Komonsaki processing rows and from the
    ''' filtered subsystem rows in SetShtBackupKomonsaki.
    ''' </summary>
    Private Const ConstSubSystemID As String = "SubSystemID"
    ''' <summary>
    ''' Label written to sheet column 4 when a row's HojinKojinKbn is False; True rows get 個人
    ''' instead.
    ''' </summary>
    Private Const Hojin As String = "法人"

#End Region

#Region "共通処理"
    '---------------------------------------------------------------------------
    ' Method : パスの設定
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncSetPath() As Integer
        ' Sets PrvStrSaveFolPath, where data is kept, and PrvStrShoriFolPath, the working folder,
        ' in two passes over the processing kind. Then, only when MethodKbn is KH, it creates or
        ' checks them. A processing kind not listed matches no case and leaves both paths
        ' unchanged.
        Dim StrSTRPath As String
        Dim CheckedShoriKbn As String
        Dim strDirPath As String

        Try
            ' The folder that holds the ePAP folder. For example, "C:\Tools\ePAP\" gives "C:\Tools".
            StrSTRPath = System.IO.Path.GetDirectoryName(RegUtil.GetSettingString("ePAPFolder", "SystemInfo").TrimEnd("\"c, "/"c))
            ' Trimmed and upper-cased once so every Select below compares the same value, e.g. '
            ' backup' becomes 'BACKUP'.
            CheckedShoriKbn = Trim(UCase(MyDataHolder.ShoriKbn))
            Select Case CheckedShoriKbn
                Case "BACKUP", "RESTORE", "DELETE"
                    ' Drive kind 0 builds the path on the drive the application runs from: Mid
                    ' keeps the first two characters of the startup path, so 'C:\App' with
                    ' DiscernmentID 5 gives 'C:\PAPBACK\YURIDATA\5\'. Any other kind uses
                    ' BackupDrive.
                    If PrvIntBKSakiDrvKbn = 0 Then
                        PrvStrSaveFolPath = Mid(Trim(Application.StartupPath), 1, 2) + "\PAPBACK\YURIDATA\" + _
                              NStr(CmmBackupInfoRow("DiscernmentID")) + "\"
                    Else
                        PrvStrSaveFolPath = BackupDrive + "\PAPBACK\DATA\"
                    End If
                Case "TRANSMISSION", "RECEPTION", "COMDELETE", "TRANSMISSION_ZAI" _
                        , "TRANSMISSION_ZEI", "RECEPTION_ZAI", "RECEPTION_ZEI", "COMDELETE_ZAI", "COMDELETE_ZEI"
                    ' Communication kinds take the folder chosen by the caller. The trailing
                    ' backslash is added so that later concatenations such as 'pap05temp\' form a
                    ' valid path.
                    PrvStrSaveFolPath = MyDataHolder.PrtStrFolderPath

                    If Not Microsoft.VisualBasic.Right(PrvStrSaveFolPath, 1) = "\" Then
                        PrvStrSaveFolPath = PrvStrSaveFolPath + "\"
                    End If
            End Select

            'Ⅱ.処理区分を元に処理フォルダをセット
            Select Case CheckedShoriKbn
                Case "BACKUP"
                    ' Drive kinds 0 and 1 work directly in the save folder; other kinds stage in
                    ' PAPBACK\PRESS under the folder that holds ePAP.
                    If PrvIntBKSakiDrvKbn = 0 Or PrvIntBKSakiDrvKbn = 1 Then
                        PrvStrShoriFolPath = PrvStrSaveFolPath
                    Else
                        PrvStrShoriFolPath = StrSTRPath + "\ePAP\PAPBACK\PRESS\"
                    End If
                Case "RESTORE"
                    PrvStrShoriFolPath = StrSTRPath + "\ePAP\PAPBACK\MELT\"
                Case "DELETE"
                    PrvStrShoriFolPath = PrvStrSaveFolPath
                Case "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
                    ' Kind 1 works in a pap05temp subfolder of the save folder. Kind 0 leaves
                    ' PrvStrShoriFolPath as it was. Other kinds use COM\TRN under ePAP or
                    ' ePAPCloud, depending on whether the access controller reports a cloud setup.
                    If PrvIntBKSakiDrvKbn = 1 Then
                        PrvStrShoriFolPath = PrvStrSaveFolPath + "pap05temp\"
                    ElseIf PrvIntBKSakiDrvKbn <> 0 Then
                        If AccessController.Instance.isCloud() = False Then
                            PrvStrShoriFolPath = StrSTRPath & "\ePAP\COM\TRN\"
                        Else
                            PrvStrShoriFolPath = StrSTRPath & "\ePAPCloud\COM\TRN\"
                        End If
                    End If
                Case "RECEPTION", "RECEPTION_ZAI", "RECEPTION_ZEI"
                    ' Reception kinds work in COM\RCP, with the same cloud switch as transmission.
                    If AccessController.Instance.isCloud() = False Then
                        PrvStrShoriFolPath = StrSTRPath & "\ePAP\COM\RCP\"
                    Else
                        PrvStrShoriFolPath = StrSTRPath & "\ePAPCloud\COM\RCP\"
                    End If
                Case "COMDELETE", "COMDELETE_ZAI", "COMDELETE_ZEI"

                    PrvStrShoriFolPath = PrvStrSaveFolPath
            End Select

            ' Folder creation and checks run only for method kind KH; other method kinds return
            ' with the paths set but not prepared.
            If Trim(UCase(MyDataHolder.MethodKbn)) = "KH" Then
                '送信時の処理フォルダに対してNTFSを解除する
                Select Case CheckedShoriKbn
                    ' Sending kinds produce data, so a missing save folder is created here rather
                    ' than reported as an error.
                    Case "BACKUP", "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
                        ''パス（フォルダ）が存在しない場合は、作成
                        If (System.IO.Directory.Exists(PrvStrSaveFolPath) = False) Then
                            System.IO.Directory.CreateDirectory(PrvStrSaveFolPath)
                        End If
                        'リモート操作なら
                        If AccessController.Instance.GetRemoteKbn(UserContext) = "1" Then
                            ' The first two characters of the save path, its drive part, e.g. 'D:'
                            ' from 'D:\PAPBACK\DATA\'.
                            strDirPath = PrvStrSaveFolPath.Substring(0, 2)
                            'バックアップドライブがローカルディスク　且つ　フォルダ解除を行う
                            If (CheckedShoriKbn = "BACKUP" AndAlso PrvIntBKSakiDrvKbn = 0 AndAlso CmmCommon.IsNTFS(strDirPath)) Then
                                'NTFS解除処理へ
                            ElseIf (CheckedShoriKbn = "BACKUP" AndAlso PrvIntBKSakiDrvKbn = 1 AndAlso CmmCommon.IsNTFS(strDirPath)) Then
                                'NTFS解除処理へ
                            Else
                                GoTo LABEL_UNENCRYPT
                            End If
                            ' Reached only for a remote BACKUP to drive kind 0 or 1 on an NTFS
                            ' drive; every other remote case jumps to LABEL_UNENCRYPT.
                            CmmCommon.SetFolderAccessSetting(UserContext, strDirPath)
                        End If
LABEL_UNENCRYPT:
                        ' Non-remote runs come straight here. The working folder is created if
                        ' missing and emptied of .TXT files before use.
                        If PrvFuncCreateCleanFol(PrvStrShoriFolPath) = False Then
                            UIUtil.ShowErrorMessage("処理用のフォルダが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                            PrvIntErrNum = 2
                            Exit Function
                        End If
                    ' Reading kinds need data already in the save folder, so a missing save folder
                    ' is an error rather than being created.
                    Case "RESTORE", "DELETE", "RECEPTION", "COMDELETE", "RECEPTION_ZAI", "COMDELETE_ZAI", "RECEPTION_ZEI", "COMDELETE_ZEI"
                        '保存先フォルダが存在するか？

                        If System.IO.Directory.Exists(PrvStrSaveFolPath) = False Then
                            UIUtil.ShowErrorMessage("保存用のフォルダが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                            PrvIntErrNum = 2
                            Exit Function
                        End If

                        '処理先フォルダが存在するか？
                        If PrvFuncCreateCleanFol(PrvStrShoriFolPath) = False Then
                            UIUtil.ShowErrorMessage("処理用のフォルダが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                            PrvIntErrNum = 2
                            Exit Function
                        End If
                End Select
            End If
        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 処理フォルダが処理に適したものかどうか返す
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncCreateCleanFol(ByVal ArgStrChkFol As String) As Boolean
        ' Returns True when the folder exists after an attempt to create it, and only then deletes
        ' the *.TXT files at its top level; subfolders and other file types stay. A failing create
        ' or delete throws to the caller instead of returning False.
        Dim intCnt As Integer
        Dim strFollst() As String

        Try
            If (System.IO.Directory.Exists(ArgStrChkFol) = False) Then
                System.IO.Directory.CreateDirectory(ArgStrChkFol)
            End If

            ' Checked again after CreateDirectory, so a folder that still isn't there is reported
            ' as False.
            If (System.IO.Directory.Exists(ArgStrChkFol) = False) Then
                PrvFuncCreateCleanFol = False
            Else
                '処理済みフォルダ内の中身削除
                strFollst = System.IO.Directory.GetFiles(ArgStrChkFol, "*.TXT")
                For intCnt = 0 To strFollst.Length - 1
                    System.IO.File.Delete(strFollst(intCnt))
                Next
                PrvFuncCreateCleanFol = True
            End If
        Catch oExcept As Exception

            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 顧問先ごとに最新年度の行だけを残す
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncSetNewestKomonsakiNaibuID(ByVal ArgObjKmnInfDT As DataTable) As DataTable
        ' For each KomonsakiID, keeps only the rows whose FromJigyoNendo equals that ID's newest
        ' year. It returns the same table it was given, changed in place.
        Dim strPrevNendo As String
        Dim strPrevKomonsakiID As String = ""
        Dim intKmnCnt, intCnt As Integer
        Dim objRows() As DataRow
        Dim strNendo As String
        Dim strKomonsakiID As String = ""
        Dim intDelFlg() As Integer
        strPrevNendo = ""
        strNendo = ""

        Try
            ' Sorting by KomonsakiID and then FromJigyoNendo descending puts each ID's newest year
            ' first, and the loop below relies on that to set strPrevNendo.
            objRows = ArgObjKmnInfDT.Select("", "KomonsakiID ASC, FromJigyoNendo DESC")
            ReDim intDelFlg(objRows.Length - 1)
            For intCnt = 0 To objRows.Length - 1
                intDelFlg(intCnt) = -1
            Next

            intKmnCnt = 0
            For intCnt = 0 To objRows.Length - 1
                strKomonsakiID = NStr(objRows(intCnt)("KomonsakiID"))
                strNendo = NStr(objRows(intCnt)("FromJigyoNendo"))
                ' Example: rows for ID A with years 2023, 2023 and 2022, in that order. The first
                ' row sets the previous values, the second matches and is kept, and the third
                ' differs and gets NaibuID -1.
                If strKomonsakiID = strPrevKomonsakiID Then
                    '同じ顧問先の古い年度は削除対象
                    If strNendo <> strPrevNendo Then
                        objRows(intCnt)("NaibuID") = -1
                    End If
                Else
                    strPrevKomonsakiID = strKomonsakiID
                    strPrevNendo = strNendo
                    intKmnCnt += 1
                End If
            Next
            ' Commits the -1 markers before removal. objRows is a separate array, so removing rows
            ' from the table does not shift the indexes used below.
            ArgObjKmnInfDT.AcceptChanges()

            For intCnt = objRows.Length - 1 To 0 Step -1
                ' Any row whose NaibuID is negative is removed, including one that already held a
                ' negative value before marking.
                If CInt(objRows(intCnt)("NaibuID")) < 0 Then
                    ArgObjKmnInfDT.Rows.Remove(objRows(intCnt))
                End If
            Next
            Return ArgObjKmnInfDT
        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : データの初期設定。ＤＬＰシートに顧問先情報をセット
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncSetDLPSheet() As Integer
        ' Fills shtDataList from PrvObjKomonsakiInfoDS. It first loads the full Komonsaki data
        ' into PrvObjAllKomonInfDataSet, because the parent/child columns written for each row are
        ' looked up there.
        Dim IntLoopCnt As Integer
        Dim vntErr As Integer

        Dim strNendoinf(0) As String
        Dim strKomonsakiID(0) As String

        Try
            ' Rows are 21 high. The maximum row count is taken from PrvObjKomonsakiInfoRow as it
            ' stands on entry, before that array is re-selected further down.
            shtDataList.Rows.SetAllRowsHeight(21)

            '最大行数セット
            shtDataList.MaxRows = PrvObjKomonsakiInfoRow.Length

            'すべての顧問先データを取得
            strNendoinf(0) = "すべて"
            strKomonsakiID(0) = "すべて"
            PrvObjAllKomonInfDataSet = CmmDataListProgressLogic.GetCmmKomonsakiInfoDBLogic( _
                                       UserContext, strNendoinf, strKomonsakiID)

            ' A Nothing result stops setup with error 2; the sheet then has its row count set but
            ' holds no data.
            If PrvObjAllKomonInfDataSet Is Nothing Then
                UIUtil.ShowErrorMessage("処理の対象となる顧問先の情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                PrvIntErrNum = 2
                Exit Function
            End If

            '顧問先データを取得し、表示
            PrvObjKomonsakiInfoRow = _
                    PrvObjKomonsakiInfoDS.Tables(0).Select("", "FromJigyoNendo DESC, KomonsakiID ASC")

            ' Rows are ordered newest FromJigyoNendo first, then by KomonsakiID, and array index i
            ' is written to sheet row i. Return values from SetShtBackupKomonsaki are not checked.
            For IntLoopCnt = 0 To PrvObjKomonsakiInfoRow.Length - 1
                '顧問先情報を設定、表示
                vntErr = SetShtBackupKomonsaki(IntLoopCnt)
            Next

        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 顧問先情報を設定、表示
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function SetShtBackupKomonsaki(ByVal Rowcount As Integer) As Integer
        ' Writes one sheet row from PrvObjKomonsakiInfoRow(Rowcount). Columns 0 to 9 hold the ID,
        ' name, year range through ChgWareki, 法人/個人, NaibuID, Kensakukey, parent flag, and related
        ' IDs and years. From column 10 on, each matching subsystem takes a pair of columns.
        Dim intcnt, intLoopCnt, intColOffset As Integer
        Dim objFwkKomonsakiUtil As FwkKomonsakiUtil
        Dim strNendoinf As String
        Dim strSelparentinf As String
        Dim strNendoFrom As String
        Dim strNendoTo As String
        Dim strNaibuID As String
        Dim strShoriKbn As String
        Dim strwhere As String
        Dim strFilterkomonsaki() As DataRow
        Dim strKmnSysEKBN() As DataRow
        Dim objKomonsakiInfoDS As DataSet

        Try
            With shtDataList
                .Item(0, Rowcount).Value = ""
                .Item(1, Rowcount).Value = _
                        NStr(PrvObjKomonsakiInfoRow(Rowcount)("KomonsakiID"))
                .Item(2, Rowcount).Value = _
                        NStr(PrvObjKomonsakiInfoRow(Rowcount)("KomonsakiName"))

                '顧問先情報データの事業年度を設定

                strNendoFrom = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(PrvObjKomonsakiInfoRow(Rowcount)("FromJigyoNendo")), _
                                         0)
                strNendoTo = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(PrvObjKomonsakiInfoRow(Rowcount)("ToJigyoNendo")), _
                                       0)
                strNendoinf = CmmCommon.ChgFormatWareki(strNendoFrom, 1, 2, True, "年度") & "～" & _
                                            CmmCommon.ChgFormatWareki(strNendoTo, 1, 2, True, "年度")
                .Item(3, Rowcount).Value = strNendoinf
                If NBool(PrvObjKomonsakiInfoRow(Rowcount)("HojinKojinKbn")) = False Then
                    .Item(4, Rowcount).Value = Hojin
                Else
                    .Item(4, Rowcount).Value = "個人"
                End If
                strNaibuID = NStr(PrvObjKomonsakiInfoRow(Rowcount)("NaibuID"))
                .Item(5, Rowcount).Value = strNaibuID
                .Item(6, Rowcount).Value = NStr(PrvObjKomonsakiInfoRow(Rowcount)("Kensakukey"))
                ' The parent flag is stored as 0 or 1, so the sheet holds a number rather than a
                ' Boolean.
                If PrvObjKomonsakiInfoRow(Rowcount)("ParentKbn") = False Then
                    .Item(7, Rowcount).Value = 0
                Else
                    .Item(7, Rowcount).Value = 1
                End If

                ' Columns 8 and 9 list, comma-separated, the KomonsakiIDs and FromJigyoNendo
                ' values of the related rows: the children when this row is a parent, otherwise
                ' its parent.
                strSelparentinf = PrvFuncGetParentInf("KomonsakiID", Rowcount)
                .Item(8, Rowcount).Value = strSelparentinf
                strSelparentinf = PrvFuncGetParentInf("FromJigyoNendo", Rowcount)
                .Item(9, Rowcount).Value = strSelparentinf

                objFwkKomonsakiUtil = New FwkKomonsakiUtil
                ' NaibuID is matched as a quoted literal. For TRANSMISSION_ZAI, only the Zai
                ' subsystem row is kept.
                strwhere = "NaibuID = '" & strNaibuID & "'"
                If Trim(UCase(MyDataHolder.ShoriKbn)) = "TRANSMISSION_ZAI" Then
                    strwhere = strwhere + " AND SubSystemID = 'Zai'"
                End If
                ' The full processing-kind data is fetched again for every sheet row; it is the
                ' table in which the per-subsystem versions are looked up.
                objKomonsakiInfoDS = CmmDataListProgressLogic.GetKmnShoriKbnAll(UserContext).CmmKomonsakiShoriKbnDataDs

                strFilterkomonsaki = PrvObjKomonsakiShoriDS.Tables(0).Select(strwhere)
                intcnt = 0
                For intLoopCnt = 0 To strFilterkomonsaki.Length - 1
                    ' For TRANSMISSION_ZEI, only subsystems listed in ChkSubSystem pass; every
                    ' other kind takes all the filtered subsystems.
                    If Not (Trim(UCase(MyDataHolder.ShoriKbn)) = "TRANSMISSION_ZEI") OrElse _
                            (ChkZeiSubSystem(NStr(strFilterkomonsaki(intLoopCnt)(ConstSubSystemID)))) Then

                        ' Each accepted subsystem gets two columns, the first at 10, 12, 14 and so
                        ' on. intcnt grows even when no version row is found later, so that pair
                        ' is left blank.
                        intColOffset = 10 + intcnt * 2
                        intcnt += 1

                        strNendoinf = ""

                        ' Set for each subsystem before the context is passed to
                        ' GetValidSubSystemNaibuID, and it keeps the last subsystem's value after
                        ' the loop ends.
                        UserContext.SubSystemID = NStr(strFilterkomonsaki(intLoopCnt)(ConstSubSystemID))

                        Dim validSubSystemNaibuID As Integer
                        validSubSystemNaibuID = FwkKomonsakiUtil.GetValidSubSystemNaibuID(UserContext, CInt(strNaibuID))

                        strNendoinf = strNendoinf + validSubSystemNaibuID.ToString() + "_"

                        ' Only rows with SubSystemUseFlg 1 count. The first match supplies the
                        ' text 'NaibuID_SubSystemID_DataVersion', e.g. '12_Zai_3' for NaibuID 12,
                        ' subsystem Zai and version 3.
                        strwhere = "NaibuID = " & validSubSystemNaibuID & " AND SubSystemID = '" & NStr(strFilterkomonsaki(intLoopCnt)(ConstSubSystemID)) & "' AND SubSystemUseFlg = 1 "
                        strKmnSysEKBN = objKomonsakiInfoDS.Tables(0).Select(strwhere)

                        '戻るに対する検証
                        If (strKmnSysEKBN IsNot Nothing) AndAlso (strKmnSysEKBN.Length > 0) Then
                            strNendoinf = strNendoinf + NStr(strKmnSysEKBN(0)(ConstSubSystemID)) + "_"
                            strNendoinf = strNendoinf + NStr(strKmnSysEKBN(0)("DataVersion"))

                            .Item(intColOffset, Rowcount).Value = strNendoinf

                            '顧問先種別マスタにデータ存在する顧問先事業年度を表示する
                            strNendoFrom = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(strKmnSysEKBN(0)("FromJigyoNendo")), _
                                                         0)
                            strNendoTo = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(strKmnSysEKBN(0)("ToJigyoNendo")), _
                                                   0)
                            strNendoinf = CmmCommon.ChgFormatWareki(strNendoFrom, 1, 2, True, "年度") & "～" & _
                                          CmmCommon.ChgFormatWareki(strNendoTo, 1, 2, True, "年度")

                            ' The second column of the pair holds the subsystem row's year range,
                            ' formatted the same way as column 3.
                            .Item(intColOffset + 1, Rowcount).Value = strNendoinf
                        End If
                    End If
                Next

            End With
        Catch oEXcept As Exception
            Throw oEXcept
        Finally
            objFwkKomonsakiUtil = Nothing
            objKomonsakiInfoDS = Nothing
            strKmnSysEKBN = Nothing
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : ZEI用サブシステムか否か返す
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function ChkZeiSubSystem(ByVal ArgSubSysID As String) As Boolean
        ' Splits the ChkSubSystem value of PrvObjCmmDataComInfoRow on underscores and compares
        ' each part trimmed and upper-cased, so 'A_B' matches ' b'. An empty setting yields one
        ' empty part, which matches only an empty ID. Errors are logged before being rethrown.
        Dim intcnt As Integer
        Dim arrSubSys() As String

        Try
            arrSubSys = Split(NStr(PrvObjCmmDataComInfoRow("ChkSubSystem")), "_")

            For intcnt = 0 To arrSubSys.Length - 1
                If (Trim(UCase(arrSubSys(intcnt))) = Trim(UCase(ArgSubSysID))) Then
                    Return True
                End If
            Next
            Return False
        Catch oExcept As Exception
            PrvObjCommon.PubSubWriteLog(oExcept, "")
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 内部IDの親子関係を設定
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncGetParentInf(ByVal ArgStrFiled As String, ByVal ArgIntRow As Integer) As String
        ' Relies on PrvObjAllKomonInfDataSet being loaded. For a parent row, it finds the rows
        ' with ParentKbn 0 whose ParentNaibuID is this NaibuID. For any other row, it finds the
        ' ParentKbn 1 row whose NaibuID is this ParentNaibuID. The chosen field is joined with
        ' commas, e.g. children 101 and 102 give '101,102'; with no match, the result is Nothing.
        Dim intcnt As Integer
        Dim intParentid As Integer
        Dim strParentinf As String
        Dim strwhere As String
        Dim strFilterkomonsaki() As DataRow

        Try
            If (PrvObjKomonsakiInfoRow(ArgIntRow)("ParentKbn") = True) Then
                intParentid = CInt(PrvObjKomonsakiInfoRow(ArgIntRow)("NaibuID"))
                strwhere = "ParentNaibuID = " & intParentid & " AND  ParentKbn = 0"
            Else
                intParentid = CInt(PrvObjKomonsakiInfoRow(ArgIntRow)("ParentNaibuID"))
                strwhere = "NaibuID = " & intParentid & " AND  ParentKbn = 1"
            End If
            strFilterkomonsaki = PrvObjAllKomonInfDataSet.Tables(0).Select(strwhere)

            For intcnt = 0 To strFilterkomonsaki.Length - 1
                If intcnt = 0 Then
                    strParentinf = CStr(strFilterkomonsaki(intcnt)(ArgStrFiled))
                Else
                    strParentinf = strParentinf & "," & _
                                   CStr(strFilterkomonsaki(intcnt)(ArgStrFiled))
                End If

            Next
            Return strParentinf
        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 内部IDの親子関係を設定
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function GetParentInf(ByVal ArgKmnInfDS As DataSet, ByVal ArgKmnInfDataRow As DataRow, ByVal ArgStrFiled As String) As String
        ' Performs the same lookup as PrvFuncGetParentInf, but against the data set and row passed
        ' in, so it does not depend on form state.
        Dim intcnt As Integer
        Dim intParentid As Integer
        Dim strResult As String
        Dim strwhere As String
        Dim strFilterkomonsaki() As DataRow
        Try
            If (ArgKmnInfDataRow("ParentKbn") = True) Then
                intParentid = CInt(ArgKmnInfDataRow("NaibuID"))
                strwhere = "ParentNaibuID = " & intParentid & " AND  ParentKbn = 0"
            Else
                intParentid = CInt(ArgKmnInfDataRow("ParentNaibuID"))
                strwhere = "NaibuID = " & intParentid & " AND  ParentKbn = 1"
            End If
            strFilterkomonsaki = ArgKmnInfDS.Tables(0).Select(strwhere)

            For intcnt = 0 To strFilterkomonsaki.Length - 1
                If intcnt = 0 Then
                    strResult = CStr(strFilterkomonsaki(intcnt)(ArgStrFiled))
                Else
                    strResult = strResult + "," + _
                                   CStr(strFilterkomonsaki(intcnt)(ArgStrFiled))
                End If

            Next
            Return strResult
        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 事業年度より年度を設定
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncGetNendo(ByVal ArgStrAllNend As String) As String
        ' Nothing or blank input returns an empty string.
        If ArgStrAllNend Is Nothing Or Trim(ArgStrAllNend) = "" Then
            Return ""
        End If

        Dim intcnt, intNendo As Integer
        Dim strNendo As String
        ' Each comma-separated entry is parsed as a date and reduced to its year, so
        ' '2023/04/01,2022/04/01' gives '2023,2022'. An entry that isn't a date makes CDate throw.
        Dim strTemp() As String = Split(ArgStrAllNend, ",")
        Try
            For intcnt = 0 To strTemp.Length - 1
                intNendo = Year(CDate(strTemp(intcnt)))
                If intcnt = 0 Then
                    strNendo = CStr(intNendo)
                Else
                    strNendo = strNendo & "," & intNendo
                End If
            Next
            Return strNendo
        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Method : 顧問先情報ファイルより顧問先情報を取得する
    ' Return : 
    ' Create : 
    '---------------------------------------------------------------------------
    Private Function PrvFuncGetKmnInfoFile(ByVal ArgStrGetFileName As String) As DataTable
        ' Reads every file in PrvStrSaveFolPath that matches the given pattern, so PrvFuncSetPath
        ' must run first. Each file is passed with the running table to PrvFuncGetKmnInfoFileData,
        ' whose result becomes the new running table. With no matching file, the table comes back
        ' as CreateKomonsakiInfoFileDataTable built it.
        Dim intcnt As Integer
        Dim dtbRet As DataTable
        Dim strFollst() As String

        Try
            strFollst = System.IO.Directory.GetFiles(PrvStrSaveFolPath, ArgStrGetFileName)

            dtbRet = CreateKomonsakiInfoFileDataTable()

            For intcnt = 0 To strFollst.Length - 1
                dtbRet = PrvFuncGetKmnInfoFileData(strFollst(intcnt), dtbRet)
            Next
            dtbRet.AcceptChanges()

            ' When the first requested year is 最新年度, only the rows for each Komonsaki's newest
            ' year are kept.
            If Trim(MyDataHolder.PrtStrNendo(0)) = "最新年度" Then
                dtbRet = PrvFuncSetNewestKomonsakiNaibuID(dtbRet)
            End If

            Return dtbRet
        Catch oExcept As Exception
            Throw oExcept
        End Try
    End Function
#End Region
End Class
