' Builds the export files for one client row of the shtDataList grid. It produces a zip of My
' Number CSV exports together with a Number.ini flag file, version CSVs listing subsystem
' revisions, and a key=value info file describing the row and its subsystems. Values come from
' grid cells, gateway calls and form fields such as PrvStrSaveSubSysInf, m_VersionSystemData and
' PrvObjCmmDataComInfoRow. Every file is written under PrvStrShoriFolPath. The three file-writing
' methods report their result through PrvStrErrMsg, setting "SUCCESS" or an error or cancel code.
' CreateMyNumData instead returns a Boolean and sets IsMyNumberDataAri.
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports System.IO
Imports System.Collections.Generic
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Framework.Library.CSV

Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "構造体"

#Region "メンバー変数"

#Region "フォーム上で使用する変数"

#Region "入出力情報専用定数"

    ''' <summary>
    ''' Key prefixes for the info file written by PrvFuncCreateInfFile. Each prefix already ends in
    ''' "=", so the value is appended directly.
    ''' </summary>
    Private Const ConstNaibuID As String = "NaibuID="
    Private Const ConstKomonsakiID As String = "KomonsakiID="
    Private Const ConstKomonsakiName As String = "KomonsakiName="
    Private Const ConstKensakuKey As String = "KensakuKey="
    Private Const ConstKosinDT As String = "Kosin="

#End Region

#End Region

#Region "フォーム上で使用しない変数"
    'Excelファイルを出力対象

#End Region

#End Region

#End Region

#Region "プロパティー"

#End Region


#Region "メソッド"

    'マイナンバーデータ作成
    Private Function CreateMyNumData(ByVal ShoriKbn As String, ByVal RowCnt As Integer, ByVal outputTables As String()) As Boolean


        ' These are separate gateways: one runs the per-table CSV exports, the other answers the
        ' My Number existence checks.
        Dim TargetDBServer As CmmImportExportLogicGW = New CmmImportExportLogicGW
        Dim MyNumberGW As FwkMyNumberUtilLogicGW = New FwkMyNumberUtilLogicGW

        Dim KomonsakiID As String
        Dim FileNames As New List(Of String)
        Dim IsExist As Boolean

        ' Column 1 of row RowCnt holds the client ID. That ID filters every export and also forms
        ' the zip file name, so the cell must hold a value.
        KomonsakiID = shtDataList.Item(1, RowCnt).Value.ToString()

        ' Tsushin collects the category codes that are both checked in MyDataHolder and have data
        ' for this client. It stays Nothing when no category qualifies. i counts the filled slots.
        Dim Tsushin As String() = Nothing
        Dim i As Integer = 0

        If MyDataHolder.ExportKomonsakiMNChk = True Then
            If MyNumberGW.IsMyNumberExistWithTsushin(UserContext, KomonsakiID, "Kmn") Then
                ' The first slot can use a plain ReDim, but the later categories need ReDim
                ' Preserve to keep earlier codes. For example, if only Jug and Trh qualify,
                ' Tsushin ends as {"Jug","Trh"} and i is 2.
                ReDim Tsushin(i)
                Tsushin(i) = "Kmn"
                i = i + 1
            End If
        End If

        If MyDataHolder.ExportJyugyoinMNChk = True Then
            If MyNumberGW.IsMyNumberExistWithTsushin(UserContext, KomonsakiID, "Jug") Then
                ReDim Preserve Tsushin(i)
                Tsushin(i) = "Jug"
                i = i + 1
            End If
        End If

        If MyDataHolder.ExportTorihikisakiMNChk = True Then
            If MyNumberGW.IsMyNumberExistWithTsushin(UserContext, KomonsakiID, "Trh") Then
                ReDim Preserve Tsushin(i)
                Tsushin(i) = "Trh"
                i = i + 1
            End If
        End If

        FileNames.Clear()

        ' FileNames was cleared just above, so index CntTable in the list matches the table being
        ' exported. Each table is written to "<folder><table>.txt", and Tsushin, possibly Nothing,
        ' is passed through.
        For CntTable As Integer = 0 To outputTables.Length - 1

            FileNames.Add(PrvStrShoriFolPath + outputTables(CntTable) + ".txt")
            TargetDBServer.CsvExportMyNumber(UserContext, outputTables(CntTable), New String() {KomonsakiID}, FileNames(CntTable), Tsushin)

        Next

        ' This existence check is independent of the three checkboxes above. It alone decides the
        ' NumberUmu value and the form flag.
        IsExist = MyNumberGW.IsMyNumberExist(UserContext, KomonsakiID, 0, "")

        ' The Boolean is stored as its string form, "True" or "False". Number.ini is then added to
        ' the zip list like the table files.
        IniFileUtil.SetIni("NumberBasicInfo", "NumberUmu", IsExist.ToString(), PrvStrShoriFolPath + "Number.ini")

        FileNames.Add(PrvStrShoriFolPath + "Number.ini")

        ' IsMyNumberDataAri is set every time, so a value from a previous row never carries over.
        If IsExist = True Then
            Me.IsMyNumberDataAri = True
        Else
            Me.IsMyNumberDataAri = False
        End If

        ' ShoriKbn is trimmed and uppercased, so any casing of a value starting with
        ' "transmission" matches. For transmission, the qualifying codes are joined with commas,
        ' e.g. "Kmn,Trh", and written as NumberShoriID. This reuses i as the loop counter.
        If Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.UCase(ShoriKbn)).StartsWith("TRANSMISSION") Then
            Dim ShoriID As String = ""
            If Not Tsushin Is Nothing Then
                For i = 0 To Tsushin.Length - 1
                    If i > 0 Then
                        ShoriID = ShoriID + ","
                    End If
                    ShoriID = ShoriID + Tsushin(i).ToString
                Next i
                IniFileUtil.SetIni("NumberBasicInfo", "NumberShoriID", ShoriID, PrvStrShoriFolPath + "Number.ini")
            End If
        End If

        Dim sp As Framework.Library.ZipUtil

        '---------------------------------------------------------------------
        'Zipファイルを作成
        '---------------------------------------------------------------------
        sp = New Framework.Library.ZipUtil
        ' Only files that actually exist on disk go into the archive. SpList grows by one slot per
        ' existing file and stays Nothing if none exist.
        Dim SpList() As String = Nothing
        'for file by file into zip
        For CntZip As Integer = 0 To FileNames.Count - 1
            If System.IO.File.Exists(FileNames(CntZip)) Then
                If SpList Is Nothing Then
                    ReDim Preserve SpList(0)
                Else
                    ReDim Preserve SpList(SpList.Length)
                End If
                SpList(SpList.Length - 1) = FileNames(CntZip)
            End If
        Next

        ' The prefix goes straight in front of the file name. For transmission with client ID
        ' "00123", the path becomes PrvStrShoriFolPath & "COMCMNM_00123.zip"; otherwise it starts
        ' with "BAK".
        Dim SaveFolderShori As String = "BAK"
        If Microsoft.VisualBasic.Trim(Microsoft.VisualBasic.UCase(ShoriKbn)).StartsWith("TRANSMISSION") Then
            SaveFolderShori = "COM"
        End If

        'Zipファイル格納先
        Dim ZipFilePath As String = PrvStrShoriFolPath + SaveFolderShori + "CMMNM_" + KomonsakiID + ".zip"

        ' An earlier archive for the same client is removed before zipping, so it never survives a
        ' rerun.
        If System.IO.File.Exists(ZipFilePath) Then
            System.IO.File.Delete(ZipFilePath)
        End If

        ' Zipping runs only when there is something to pack. An exception from FilePress is logged
        ' and treated like a False result. The method then returns False before the delete step,
        ' leaving the source files in place.
        If SpList Is Nothing = False AndAlso SpList.Length > 0 Then

            Dim bln As Boolean = False
            Try
                'Zip化実行
                bln = sp.FilePress(SpList, ZipFilePath)
            Catch ex As Exception
                Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
                bln = False
            End Try

            If bln = False Then
                Return False
            End If

        End If

        'Zip化後にCreateした業務メニュー別データを消去
        '-------20131208
        For CntPath As Integer = 0 To SpList.Length - 1
            ' Once the archive is written, the individual source files are removed so only the zip
            ' remains in the folder.
            If System.IO.File.Exists(SpList(CntPath)) Then
                System.IO.File.Delete(SpList(CntPath))
            End If
        Next
        '-------20131208

        Return True

    End Function

    ''' <summary>
    ''' COMZAISP_.csvを作成する
    ''' </summary>
    ''' <param name="ArgStrFilePath">ファイルパス</param>
    ''' <remarks></remarks>
    Private Sub CreateZAISPFile(ByVal ArgStrFilePath As String)
        ' Writes the single line returned by GetZaiRevision into the file. FileMode.Create
        ' overwrites any existing file, and the writer uses the system's default encoding.
        Dim fs As System.IO.FileStream = Nothing
        Dim sw As System.IO.StreamWriter = Nothing
        Dim ZaiSysLogicGW As New CmmDataListProgressLogicGW()
        Dim RtnWriteData As String = ""
        Try

            'ファイル書き込み
            fs = New System.IO.FileStream(ArgStrFilePath, System.IO.FileMode.Create)
            sw = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)

            RtnWriteData = ZaiSysLogicGW.GetZaiRevision(UserContext)
            sw.WriteLine(RtnWriteData)

            ' Closing before the existence check flushes the data to disk. The Finally block
            ' closes again, and a repeated Close on these streams has no effect.
            sw.Close()
            fs.Close()


            ' The caller reads PrvStrErrMsg. The error code names this method, so the failing step
            ' can be identified.
            If System.IO.File.Exists(ArgStrFilePath) = False Then
                PrvStrErrMsg = "ERR_KMNINF,CreateZAISPFile"

                Exit Sub
            Else
                PrvStrErrMsg = "SUCCESS"
            End If

        Catch ex As Exception
            ' The exception is rethrown unchanged, and Finally still releases the file handle
            ' first.
            Throw
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
            If fs IsNot Nothing Then
                fs.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ZEISP.csvを作成する、ZEISP.csvの内容：補助シス通番、データバージョン、リビジョン、表示バージョン
    ''' </summary>
    ''' <param name="filePath">ファイルパス</param>
    ''' <remarks></remarks>
    Private Sub CreateSPFile(ByVal filePath As String)
        Try

            ' The table shape depends on the target file name. COMZAISP_ files get only a Revision
            ' column; any other file gets four columns: subsystem ID, data version, revision and
            ' display version.
            Dim dt As New DataTable("ZeiVersion")

            If filePath.ToUpper().Contains("COMZAISP_") Then
                'comzaisp
                dt.Columns.Add("Revision")
            Else
                dt.Columns.Add(ConstSubSystemID)
                dt.Columns.Add("DataVersion")
                dt.Columns.Add("Revision")
                dt.Columns.Add("DisplayVersion")
            End If

            '---↓データバージョン、リビジョン取得-----------------------------------
            Dim i As Integer
            ' The loop runs one step past the last index on purpose. That extra pass adds a "Cmm"
            ' entry with version 0 for COMKMNSP_ files, or in ExportImport mode for any
            ' non-COMZAISP_ file; otherwise the pass exits. With two saved entries, i takes 0 and
            ' 1 from the entries and 2 for the Cmm pass.
            For i = 0 To PrvStrSaveSubSysInf.Length

                Dim SubSystemId As String
                Dim Version As String
                If i = PrvStrSaveSubSysInf.Length Then
                    If filePath.ToUpper().Contains("COMKMNSP_") OrElse (MyDataHolder.ExecKbn = ComConstDataBackupKbn.ExportImport AndAlso Not filePath.ToUpper().Contains("COMZAISP_")) Then
                        SubSystemId = "Cmm"
                        Version = "0"
                    Else
                        Exit For
                    End If
                Else
                    ' Saved entries are underscore-separated, with index 1 as the subsystem ID and
                    ' index 2 as the data version; index 0 is not used here. For example,
                    ' "5_Zai_3" gives SubSystemId "Zai" and Version "3", so every entry needs at
                    ' least three parts.
                    Dim StrSplit() As String = Split(PrvStrSaveSubSysInf(i), "_")
                    SubSystemId = StrSplit(1)
                    Version = StrSplit(2)
                End If

                'zaiバージョン管理から初版のzaiRevision、データバージョンを取得する
                Dim rows() As DataRow = m_VersionSystemData.SystemListDs.Tables(0).Select(String.Format("SubSystemID = '{0}' AND DataVersion = {1}", SubSystemId, Version))
                If rows.Length > 0 Then
                    If filePath.ToUpper().Contains("COMZAISP_") Then
                        'comzaisp
                        dt.Rows.Add(New Object() {rows(0)("Revision")})
                    Else
                        dt.Rows.Add(New Object() {rows(0)(ConstSubSystemID), rows(0)("DataVersion"), rows(0)("Revision"), rows(0)("DisplayVersion")})
                    End If
                End If

            Next

            Dim csvUtil As New CsvUtility()
            ' The table is saved as CSV with a default CsvFormat. Afterwards the file's presence
            ' decides the PrvStrErrMsg value.
            csvUtil.SaveCsvEx(filePath, New CsvFormat(), dt)
            If System.IO.File.Exists(filePath) = False Then
                PrvStrErrMsg = "ERR_KMNINF,CreateZeiSPFile"

                Exit Sub
            Else
                PrvStrErrMsg = "SUCCESS"
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    '入出力情報 作成ファイル(プロジェクトファイル)作成
    Private Function PrvFuncCreateInfFile(ByVal ArgStrFilePath As String, ByVal ArgIntRow As Integer, ByVal ArgDteUpDate As DateTime) As String
        Dim I As Integer
        Dim IntI As Integer
        ' Subsystem columns come in pairs starting at PrvIntSubSysStartCol: an ID cell followed by
        ' a period cell. IntCol tracks the next ID column, and IntImportRow numbers the key
        ' suffixes from 1.
        Dim IntCol As Integer = PrvIntSubSysStartCol
        Dim IntImportRow As Integer = 1

        Dim StrWriteFileData As String
        Dim StrSplit() As String
        Dim StrWork As String
        Dim StrLoopSplit() As String
        Dim StrFromNendoSplit() As String
        Dim StrParentKbn As String
        Dim StrSplitDataVersion() As String
        Dim StrWorkSplit() As String
        Dim StrReturn As String
        Dim FileStream As System.IO.FileStream = Nothing
        Dim StreamWriter As System.IO.StreamWriter = Nothing

        Dim ShoriDataSelect As CmmDataShoriSelectLogicGW
        ShoriDataSelect = New CmmDataShoriSelectLogicGW

        Try

            ' Client info rows are reloaded into the form field before writing. The parent-child
            ' lookup further down reads them by index.
            PrvObjKomonsakiInfoRow = ShoriDataSelect.GetCmmKomonsakiInfoLogic(UserContext).CmmKomonsakiInfoDataDs.Tables(0).Select()

            'ファイル書き込み
            FileStream = New System.IO.FileStream(ArgStrFilePath, System.IO.FileMode.Create)
            StreamWriter = New System.IO.StreamWriter(FileStream, System.Text.Encoding.Default)

            ' The KomonsakiInfoKbn=Y line appears only in ExportImport mode.
            If MyDataHolder.ExecKbn = ComConstDataBackupKbn.ExportImport Then
                StreamWriter.WriteLine("KomonsakiInfoKbn=Y")
            End If

            Dim StrHojinKojinChk As String
            ' Column 4 is compared with Hojin and with the other literal, giving 0 or 1. Any other
            ' value writes no HojinKojinKbn line at all.
            StrHojinKojinChk = Trim(CommonAction.NullChangestr(shtDataList.Item(4, ArgIntRow).Value))
            If StrHojinKojinChk = Hojin Then
                StreamWriter.WriteLine("HojinKojinKbn=0")
            ElseIf StrHojinKojinChk = "個人" Then
                StreamWriter.WriteLine("HojinKojinKbn=1")
            End If
            ' The grid columns used here are 5 for the internal ID, 1 for the client ID, 2 for the
            ' name and 6 for the search key.
            StreamWriter.WriteLine(ConstNaibuID & CommonAction.NullChangestr(shtDataList.Item(5, ArgIntRow).Value))
            StreamWriter.WriteLine(ConstKomonsakiID & CommonAction.NullChangestr(shtDataList.Item(1, ArgIntRow).Value))
            StreamWriter.WriteLine(ConstKomonsakiName & CommonAction.NullChangestr(shtDataList.Item(2, ArgIntRow).Value))
            StreamWriter.WriteLine(ConstKensakuKey & CommonAction.NullChangestr(shtDataList.Item(6, ArgIntRow).Value))

            ' Column 3 holds a "from～to" period split on the full-width tilde, so the cell must
            ' contain that separator. Each half is converted with ChgSeireki and then formatted
            ' with ChgFormatSeireki.
            StrSplit = Split(CommonAction.NullChangestr(shtDataList.Item(3, ArgIntRow).Value), "～")

            StreamWriter.WriteLine("FromJigyoNendo=" & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(StrSplit(0))))
            StreamWriter.WriteLine("ToJigyoNendo=" & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(StrSplit(1))))

            ' The update timestamp is the formatted date, a space, and the formatted time of
            ' ArgDteUpDate.
            StreamWriter.WriteLine(ConstKosinDT & CmmCommon.ChgFormatSeireki(ArgDteUpDate, 0, False, "年度") & " " & CmmCommon.GetHorMinSec(ArgDteUpDate, 1, False))
            StreamWriter.WriteLine("ParentKbn=" & CommonAction.NullChangestr(shtDataList.Item(7, ArgIntRow).Value))
            StreamWriter.WriteLine("ParentChildKomonsakiID=" & CommonAction.NullChangestr(shtDataList.Item(8, ArgIntRow).Value))
            StreamWriter.WriteLine("ParentChildNendo=" & CommonAction.NullChangestr(shtDataList.Item(9, ArgIntRow).Value))

            ' The previous-year period is looked up with "ZENNEN" for the row's internal ID. Blank
            ' halves are written as empty values. Non-blank halves are parsed with CDate and
            ' written in the yyyy年M月d日 pattern.
            StrSplit = Split(PrvFuncGetCmmKomonsakiInfo(CommonAction.NullChangestr(shtDataList.Item(5, ArgIntRow).Value), "ZENNEN"), "～")

            If Trim(StrSplit(0)) <> "" Then
                StreamWriter.WriteLine("ZennenFromJigyoNendo=" & CDate(StrSplit(0)).ToString("yyyy年M月d日"))
            Else
                StreamWriter.WriteLine("ZennenFromJigyoNendo=")
            End If
            If Trim(StrSplit(1)) <> "" Then
                StreamWriter.WriteLine("ZennenToJigyoNendo=" & CDate(StrSplit(1)).ToString("yyyy年M月d日"))
            Else
                StreamWriter.WriteLine("ZennenToJigyoNendo=")
            End If

            ' Scanning stops at the first empty cell or at PrvIntSubSysMaxCol. With a start column
            ' of 10, column 10 is an ID, 11 its period, and 12 the next ID.
            For IntI = PrvIntSubSysStartCol To PrvIntSubSysMaxCol
                If shtDataList.Item(IntI, ArgIntRow).Value Is Nothing Then
                    Exit For
                End If

                If CommonAction.NullChangestr(shtDataList.Item(IntI, ArgIntRow).Value) = "" Then
                    Exit For
                End If

                'サブシス名称の長さをチェックしインデックスをセットする
                If IntI = IntCol Then
                    'サブ内部ID
                    StrSplitDataVersion = Split(CommonAction.NullChangestr(shtDataList.Item(IntI, ArgIntRow).Value), "_")
                    StrWorkSplit = StrSplitDataVersion

                    ' For an ID cell "7_Zai_2", this writes SubSystemID1=Zai, SubSystemNaibuID1=7
                    ' and SubSystemDataVersion1=2. StrWorkSplit keeps these parts for the period
                    ' column that follows.
                    StreamWriter.WriteLine(ConstSubSystemID & CStr(IntImportRow) & "=" & StrSplitDataVersion(1))
                    StreamWriter.WriteLine("SubSystemNaibuID" & CStr(IntImportRow) & "=" & StrSplitDataVersion(0))
                    StreamWriter.WriteLine("SubSystemDataVersion" & CStr(IntImportRow) & "=" & StrSplitDataVersion(2))
                    IntCol = IntCol + 2
                Else
                    ' This is the period column of the pair, reusing StrSplitDataVersion from the
                    ' preceding ID cell.
                    StrSplit = Split(CommonAction.NullChangestr(shtDataList.Item(IntI, ArgIntRow).Value), "～")
                    StreamWriter.WriteLine("SubSystemFromJigyoNendo" & CStr(IntImportRow) & "=" & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(StrSplit(0))))
                    StreamWriter.WriteLine("SubSystemToJigyoNendo" & CStr(IntImportRow) & "=" & CmmCommon.ChgFormatSeireki(CmmCommon.ChgSeireki(StrSplit(1))))

                    '補助科目体系基本情報
                    StrSplit = Split(PrvFuncGetCmmKomonsakiInfo(StrSplitDataVersion(0), "JIGYO"), "～")
                    If Trim(StrSplit(0)) <> "" Then
                        StreamWriter.WriteLine("SubSystemBaseFromJigyoNendo" & CStr(IntImportRow) & "=" & CDate(StrSplit(0)).ToString("yyyy年M月d日"))
                    Else
                        StreamWriter.WriteLine("SubSystemBaseFromJigyoNendo" & CStr(IntImportRow) & "=")
                    End If
                    If Trim(StrSplit(1)) <> "" Then
                        StreamWriter.WriteLine("SubSystemBaseToJigyoNendo" & CStr(IntImportRow) & "=" & CDate(StrSplit(1)).ToString("yyyy年M月d日"))
                    Else
                        StreamWriter.WriteLine("SubSystemBaseToJigyoNendo" & CStr(IntImportRow) & "=")
                    End If

                    'チェックがある場合
                    If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("TRANSMISSION_ZAI") AndAlso Trim(UCase(StrWorkSplit(1))).Equals("ZAI") Then

                        Dim objZaiBasicInfoGW As CmmBackupZaiShori = New CmmBackupZaiShori
                        Dim ZaiBasicDataRowPrevious() As DataRow

                        Try

                            'DBから前年度のデータを取得する
                            ZaiBasicDataRowPrevious = objZaiBasicInfoGW.GetZaiBasicInfo(UserContext, CInt(StrWorkSplit(0))).Tables(0).Select()

                            'DBから前年度のデータを書き込む
                            StreamWriter.WriteLine("SubSystemBaseZennenFromJigyoNendo" & CStr(IntImportRow) & "=" & ZaiBasicDataRowPrevious(0)("KamokuTaikeiID") & "_" & ZaiBasicDataRowPrevious(0)("KamokuTaikeiSubID"))

                        Catch ex As Exception
                            Throw ex
                        Finally
                            objZaiBasicInfoGW = Nothing
                            ZaiBasicDataRowPrevious = Nothing

                        End Try

                        '会計年度の場合
                        If NullReplace.NStr(PrvObjCmmDataComInfoRow("SwkStart")).Length > 0 AndAlso NullReplace.NStr(PrvObjCmmDataComInfoRow("SwkEnd")).Length > 0 Then
                            StreamWriter.WriteLine("SubSystemBaseZennenToJigyoNendo" & CStr(IntImportRow) & "=" & CDate(PrvObjCmmDataComInfoRow("SwkStart")).ToString("yyyy/MM/dd") & "～" & CDate(PrvObjCmmDataComInfoRow("SwkEnd")).ToString("yyyy/MM/dd"))
                        Else
                            StreamWriter.WriteLine("SubSystemBaseZennenToJigyoNendo" & CStr(IntImportRow) & "=")
                        End If

                        '親子比較機能
                        If CBool(PrvObjCmmDataComInfoRow("SwkChk")).Equals(True) Then
                            StrWork = NullReplace.NStr(PrvObjCmmDataComInfoRow("SwkStartKbn")) & "_" & NullReplace.NStr(PrvObjCmmDataComInfoRow("SwkEndKbn")) & "_" & NullReplace.NStr(PrvObjCmmDataComInfoRow("KessanKbn"))
                            If CBool(PrvObjCmmDataComInfoRow("MstChk")).Equals(True) Then
                                StrWork = "2_" & StrWork
                            Else
                                StrWork = "1_" & StrWork
                            End If
                        Else
                            StrWork = ""
                            If CBool(PrvObjCmmDataComInfoRow("MstChk")).Equals(True) Then
                                StrWork = "0___" & StrWork
                            End If
                        End If
                        StreamWriter.WriteLine("SubSystemParentChildInfo" & CStr(IntImportRow) & "=" & StrWork)

                    Else    '通常の補助科目体系基本情報
                        ' This normal branch writes the previous-year base period from the
                        ' "ZENNEN" lookup, formatted like the other period values.
                        StrSplit = Split(PrvFuncGetCmmKomonsakiInfo(StrSplitDataVersion(0), "ZENNEN"), "～")     '基本情報前年度
                        If Trim(StrSplit(0)) <> "" Then
                            StreamWriter.WriteLine("SubSystemBaseZennenFromJigyoNendo" & CStr(IntImportRow) & "=" & CDate(StrSplit(0)).ToString("yyyy年M月d日"))
                        Else
                            StreamWriter.WriteLine("SubSystemBaseZennenFromJigyoNendo" & CStr(IntImportRow) & "=")
                        End If
                        If Trim(StrSplit(1)) <> "" Then
                            StreamWriter.WriteLine("SubSystemBaseZennenToJigyoNendo" & CStr(IntImportRow) & "=" & CDate(StrSplit(1)).ToString("yyyy年M月d日"))
                        Else
                            StreamWriter.WriteLine("SubSystemBaseZennenToJigyoNendo" & CStr(IntImportRow) & "=")
                        End If


                        '-----↓親子比較機能１回目：兄弟子供を取得-----------------------------------------------------------------------------------
                        StrWriteFileData = ""
                        ' The client row whose NaibuID matches the subsystem's internal ID
                        ' supplies comma lists of client IDs and from-years. If several rows
                        ' match, the last match wins.
                        For I = 0 To PrvObjKomonsakiInfoRow.Length - 1
                            If Trim(CStr(PrvObjKomonsakiInfoRow(I)("NaibuID"))) = StrSplitDataVersion(0) Then
                                If PrvObjKomonsakiInfoRow(I)("ParentKbn") = False Then
                                    StrParentKbn = "0"
                                Else
                                    StrParentKbn = "1"
                                End If
                                StrLoopSplit = Split(PrvFuncGetParentInf("KomonsakiID", I), ",")
                                StrFromNendoSplit = Split(PrvFuncGetParentInf("FromJigyoNendo", I), ",")
                            End If
                        Next I

                        ' Each position where both lists are non-blank becomes parentKbn_ID_year,
                        ' and the results are joined by commas. For example, ParentKbn False with
                        ' IDs "A,B" and years "2020," gives "0_A_2020". The year list must be at
                        ' least as long as the ID list.
                        For I = 0 To StrLoopSplit.Length - 1
                            If Trim(StrLoopSplit(I)) <> "" And Trim(StrFromNendoSplit(I)) <> "" Then
                                If StrWriteFileData = "" Then
                                    StrWriteFileData = StrParentKbn & "_" & StrLoopSplit(I) & "_" & StrFromNendoSplit(I)
                                Else
                                    StrWriteFileData = StrWriteFileData & "," & StrParentKbn & "_" & StrLoopSplit(I) & "_" & StrFromNendoSplit(I)
                                End If
                            End If
                        Next I

                        StreamWriter.WriteLine("SubSystemParentChildInfo" & CStr(IntImportRow) & "=" & StrWriteFileData)
                        '-----↑親子比較機能１回目：兄弟子供を書き込み-----------------------------------------------------------------------------------
                    End If
                    ' The suffix advances only after the period column, so an ID column and its
                    ' period column share one number.
                    IntImportRow = IntImportRow + 1

                End If
            Next

            ' Streams are closed before the existence check so the content is flushed.
            ' PrvStrErrMsg then records success or the error code.
            StreamWriter.Close()
            FileStream.Close()
            If System.IO.File.Exists(ArgStrFilePath) = False Then
                PrvStrErrMsg = "ERR_KMNINF,PrvFuncCreateInfFile"

            Else
                '処理成功時
                PrvStrErrMsg = "SUCCESS"

            End If

        Catch envx As Pap05InvalidOperationException
            '処理を中止する場合
            PrvStrErrMsg = "CANCEL,PrvFuncCreateInfFile"

        Catch ex As Exception
            ' Pap05InvalidOperationException is caught above and becomes the CANCEL code without
            ' rethrowing. Every other exception propagates after Finally closes the streams.
            Throw ex
        Finally
            If StreamWriter IsNot Nothing Then
                StreamWriter.Close()
            End If
            If FileStream IsNot Nothing Then
                FileStream.Close()
            End If
            ShoriDataSelect = Nothing
        End Try

        Return StrReturn
    End Function

#End Region


End Class
