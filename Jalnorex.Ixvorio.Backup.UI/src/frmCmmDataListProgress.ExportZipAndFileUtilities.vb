Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Data.DataListResultData
Imports Jalnorex.Ixvorio.Framework.Library
Imports Framework.Library.CSV
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway

Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "TXWファイル作成処理 PrvFuncCreateTXTFile"
    ''' <summary>
    '''TXWファイル作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncCreateTXTFile(ByVal ArgObjParam As DataListData,
                                          ByVal ArgStrNaibuID() As String,
                                          ByVal ArgStrDataVersion As String, _
                                          Optional ByVal ArgAryTB() As String = Nothing) As String
        ' Builds one .TXT export for each table that PrvFuncGetTableName lists, writing each to
        ' PrvStrShoriFolPath plus the table name plus ".TXT" through
        ' CmmImportExportLogicGW.CsvExport. The outcome goes to PrvStrErrMsg, not to the return
        ' value. It is "SUCCESS", or a code and this function's name joined by a comma, such as
        ' "ERR_TXTFILE,PrvFuncCreateTXTFile", so callers must read PrvStrErrMsg after the call.
        Dim StrTableName() As String
        Dim LogicGateway As CmmImportExportLogicGW
        Dim StrFileName As String
        Dim DtrResult As ResultData
        Dim LngLoopCnt As Integer
        Dim LngCntTotalTable As Integer
        Dim LngCntNGTable As Integer
        Dim LngCntNGRecode As Integer
        Dim LngArraTB As Integer
        Dim SbFilePath As Text.StringBuilder

        Try
            '出力対象テーブルリスト取得処理
            StrTableName = PrvFuncGetTableName(ArgObjParam, ArgStrDataVersion)
            'データリスト取得の可否チェック
            If Not Trim(UCase(PrvStrErrMsg)) = "SUCCESS" Then
                Exit Try
            End If
            ' One gateway and one path builder serve every table in the loop below.
            LogicGateway = New CmmImportExportLogicGW()
            SbFilePath = New Text.StringBuilder
            'TXTファイル出力処理
            LngCntTotalTable = 0
            LngCntNGTable = 0
            LngCntNGRecode = 0
            ' Tables are handled in the order PrvFuncGetTableName returned them. When ArgAryTB is
            ' Nothing every table is exported; otherwise only the tables named in it are.
            For LngLoopCnt = 0 To StrTableName.Length - 1
                'テーブル
                If Not ArgAryTB Is Nothing Then
                    'ターゲットのテーブルが存在するかどうかのチェックを行う
                    For LngArraTB = 0 To ArgAryTB.Length - 1
                        ' Both sides are trimmed and upper-cased, so table "abc" matches an entry
                        ' " ABC". With ArgAryTB {"X","ABC"}, index 0 fails but is not the last
                        ' entry, and index 1 matches, so the export goes ahead.
                        If Trim(UCase(StrTableName(LngLoopCnt))) = Trim(UCase(ArgAryTB(LngArraTB))) Then
                            Exit For
                        ElseIf LngArraTB = ArgAryTB.Length - 1 Then
                            ' Reached only when the last ArgAryTB entry also fails to match: table
                            ' "ABC" with {"X","Y"} jumps here at index 1. An ArgAryTB with no
                            ' entries runs this inner loop zero times, so every table is then
                            ' exported.
                            GoTo NextTable
                        End If
                    Next
                End If
                ' The builder is reused for each table. It is cleared first so paths do not run
                ' together, and PrvStrShoriFolPath must end with a path separator.
                SbFilePath.Remove(0, SbFilePath.Length)
                ' With folder "C:\work\" and table "ABCR5", the full name is "C:\work\ABCR5.TXT".
                SbFilePath.Append(PrvStrShoriFolPath)
                SbFilePath.Append(StrTableName(LngLoopCnt))
                SbFilePath.Append(".TXT")
                '変数に格納
                StrFileName = SbFilePath.ToString()
                ' Lets the form repaint and take input around each export, which can be long.
                Application.DoEvents()
                'データエクスポート処理(テーブル名、内部コード配列、フルファイル名）
                DtrResult = LogicGateway.CsvExport(Me.UserContext, Trim(UCase(MyDataHolder.ShoriKbn)), StrTableName(LngLoopCnt), ArgStrNaibuID, StrFileName)
                Application.DoEvents()
                'ファイル出力チェック
                If DtrResult.Code = 0 Then
                Else
                    ' Any non-zero Code from CsvExport counts the table as failed. The loop still
                    ' goes on to the remaining tables instead of stopping.
                    LngCntNGTable = LngCntNGTable + 1
                End If
NextTable:
            Next

            '条件：セレクトテーブル数とエラーテーブル数が一致する場合、プログラムを止める
            If StrTableName.Length = LngCntNGRecode Then
                PrvStrErrMsg = "ERR_TABLE,PrvFuncCreateTXTFile"
                Exit Try

            End If

            '条件：セレクトテーブル数とレコード数が０場合、プログラムを止める
            If StrTableName.Length = LngCntTotalTable Then
                PrvStrErrMsg = "ERR_RECORD,PrvFuncCreateTXTFile"
                Exit Try

            End If

            '条件：セレクトテーブル数とファイル数が０又はエラーTXTファイルが存在する場合、プログラムを止める
            'テーブル数とファイル存在不一致もプログラムを止める
            If StrTableName.Length = LngCntNGTable Or Dir(PrvStrShoriFolPath & "*.TXT", FileAttribute.Normal).Equals("") Then
                ' Dir returns an empty string when the folder holds no .TXT file. Because Or
                ' evaluates both tests, Dir runs even when every table failed. For example, 3
                ' tables with 3 failures end here with ERR_TXTFILE.
                Err.Clear()
                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncCreateTXTFile"
                Exit Try
            End If

            ' Reached only when none of the three checks above has ended the Try block.
            PrvStrErrMsg = "SUCCESS"

        Catch ex As Pap05InvalidOperationException
            ' A Pap05InvalidOperationException becomes the "CANCEL" status and is not rethrown;
            ' every other exception goes on to the caller.
            PrvStrErrMsg = "CANCEL,PrvFuncCreateTXTFile"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "テーブル名取得処理"
    ''' <summary>
    '''出力対象テーブルリスト取得処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncGetTableName(ByVal ArgObjParam As DataListData,
                                         ByVal ArgStrDataVersion As String) As String()

        ' Asks DataListLogicGW.GetDataListDatas for the entries matching ArgObjParam and returns
        ' their trimmed table names in the same order, one name for each entry. The status is left
        ' in PrvStrErrMsg.
        Dim LogicGateway As DataListLogicGW
        Dim DataListResultData As DataListResultData
        Dim IntLoopCount1 As Integer
        Dim IntLoopCount2 As Integer
        Dim LngtbCount As Integer
        Dim StrtableName() As String

        Try
            '業務処理結果出力情報のデータリスト取得処理の呼出し
            LogicGateway = New DataListLogicGW()
            DataListResultData = LogicGateway.
                        GetDataListDatas(Me.UserContext, ArgObjParam)
            ' Returns Nothing with an ERR_TABLE status. The caller tests PrvStrErrMsg before using
            ' the array.
            If DataListResultData.DataListDatas Is Nothing Then
                PrvStrErrMsg = "ERR_TABLE,PrvFuncGetTableName"
                Exit Try
            End If
            'データ取得
            LngtbCount = 0
            ' When DataListDatas has no entries, the array is never dimensioned, so Nothing is
            ' returned with status "SUCCESS".
            For IntLoopCount1 = 0 To DataListResultData.DataListDatas.Length - 1
                With DataListResultData.DataListDatas(IntLoopCount1)
                    ' Tables with NendoKbn = 1 get the trimmed version appended, so " ABC " with
                    ' version "R5" becomes "ABCR5". Without a version, the plain trimmed name is
                    ' used.
                    If .NendoKbn = 1 And Not Trim(ArgStrDataVersion) = "" Then
                        For IntLoopCount2 = 0 To ArgStrDataVersion.Length - 1
                            ' ReDim Preserve grows the array by one slot for each entry and keeps
                            ' the earlier names. LngtbCount is the next free index and equals the
                            ' number of names so far.
                            ReDim Preserve StrtableName(LngtbCount)
                            StrtableName(LngtbCount) = Trim(.TableName) & Trim(ArgStrDataVersion)
                        Next
                    Else
                        ReDim Preserve StrtableName(LngtbCount)
                        StrtableName(LngtbCount) = Trim(.TableName)
                    End If
                    ' Advances once for each entry in both branches, so entry i always lands in
                    ' slot i.
                    LngtbCount = LngtbCount + 1
                End With
            Next
            PrvStrErrMsg = "SUCCESS"
            Return StrtableName
        Catch ex As Pap05InvalidOperationException
            ' On cancel nothing is returned, so the result is Nothing and the status names this
            ' function.
            PrvStrErrMsg = "CANCEL,PrvFuncGetTableName"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "データエクスポート処理 PrvFuncExportTableData"
    ''' <summary>
    '''データエクスポート処理
    ''' </summary>
    ''' <remarks>エクスポートの場合</remarks>
    Private Function PrvFuncExportTableData(ByVal ArgStrTableName As String,
                                            ByVal ArgStrNaibuID() As String) As String

        ' Exports one table to PrvStrShoriFolPath plus the table name plus ".TXT". Rows come from
        ' CmmDataListProgressLogic.GetExportDataLogic into the shared field
        ' CmmDataListProgressData, CreatDataTable turns them into an all-text table, and
        ' CsvUtility.SaveCsv writes it. CreatDataTable reads column names and types from that same
        ' field, so the field must be filled here before that call.
        Dim SaveResultData As CsvSaveResultData
        Dim CsvUtility As CsvUtility
        Dim CsvFormat As CsvFormat
        Dim DataList As DataTable
        Dim RowList() As DataRow

        DataList = New DataTable
        CsvFormat = New CsvFormat
        CsvUtility = New CsvUtility
        Try
            CmmDataListProgressData = CmmDataListProgressLogic.GetExportDataLogic(Me.UserContext, ArgStrTableName, ArgStrNaibuID)
            '該当レコード０件
            If CmmDataListProgressData.Code = 9 Then
                PrvStrErrMsg = "ERR_TABLE,PrvFuncExportTableData"
                Exit Try
            End If

            ' Select with no filter returns every row of the first result table.
            RowList = CmmDataListProgressData.CmmExportDataDS.Tables(0).Select()
            ' An empty row array stops here. CreatDataTable depends on this because it reads
            ' findRow(0).
            If RowList.Length = 0 Then
                PrvStrErrMsg = "ERR_RECORD,PrvFuncExportTableData"
                Exit Try
            End If
            '選択されたデータをステートメント毎にデータテーブルの作成
            DataList = CreatDataTable(RowList)
            ' EndRow counts the header row too, so the column names are written as the first line.
            CsvFormat.EndRow = DataList.Rows.Count - 1
            'CSVファイル出力
            Dim StrFolPath As String
            ' With folder "C:\work\" and table "ABC", the path is "C:\work\ABC.TXT"; the folder
            ' path must end with a separator.
            StrFolPath = PrvStrShoriFolPath & ArgStrTableName & ".TXT"
            SaveResultData = CsvUtility.SaveCsv(StrFolPath, CsvFormat, DataList)

            ' A False Result sets ERR_TXTFILE and leaves any earlier .TXT file untouched.
            If SaveResultData.Result = False Then
                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncExportTableData"
                Exit Try
            Else
                ' SaveCsv's output is renamed from the .csv path to the .TXT path. Any old .TXT is
                ' removed first, because File.Move throws when the target exists.
                If File.Exists(StrFolPath) Then
                    File.Delete(StrFolPath)
                End If
                File.Move(StrFolPath & ".csv", StrFolPath)
            End If
            PrvStrErrMsg = "SUCCESS"

        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncExportTableData"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "データテーブル作成処理 CreatDataTable"
    ''' <summary>
    '''データテーブル作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CreatDataTable(ByVal findRow() As DataRow) As DataTable

        ' Converts exported rows into a DataTable of string columns for CSV output: row 0 holds
        ' the source column names, and row i+1 holds findRow(i). The column count comes from the
        ' first row of the first table in CmmDataListProgressData, so that dataset must hold at
        ' least one row and findRow must not be empty.
        Dim DataListResult As DataTable
        Dim DataListRow As DataRow
        Dim IntLoopCount3 As Integer
        Dim IntLoopCount4 As Integer

        DataListResult = New DataTable
        Try
            '（検索一覧　テーブル構成ヘッダー部　ヘッダーテーブル情報作成）
            'カラム名は一旦通し番号を入れておく
            For IntLoopCount3 = 0 To CmmDataListProgressData.CmmExportDataDS.Tables(0).Rows(0).ItemArray.Length - 1
                ' Columns are named by their index ("0", "1" and so on) because the real names go
                ' into row 0 as data.
                DataListResult.Columns.Add(IntLoopCount3, Type.GetType("System.String"))
            Next IntLoopCount3
            '（１行リストヘッダー部分用空の行数分の配列を作成）
            For IntLoopCount3 = 0 To findRow.Length
                ' The loop runs from 0 to findRow.Length, which makes one header row plus one row
                ' for each source row; 3 source rows give 4 rows, indexes 0 to 3.
                DataListRow = DataListResult.NewRow
                DataListResult.Rows.Add(DataListRow)
            Next IntLoopCount3

            '（１行リストヘッダー部分にカラム名を設定）
            For IntLoopCount3 = 0 To findRow(0).ItemArray.Length - 1
                ' Header cells take the exported table's column names, read by the same index as
                ' the data cells.
                DataListResult.Rows(0).Item(IntLoopCount3) = CmmDataListProgressData.CmmExportDataDS.Tables(0).Columns(IntLoopCount3).ColumnName
            Next IntLoopCount3

            '（１行リスト用配列に１件取得データ内容を設定）
            For IntLoopCount4 = 0 To findRow.Length - 1
                For IntLoopCount3 = 0 To findRow(0).ItemArray.Length - 1
                    'バイナリは出力しない
                    If CmmDataListProgressData.CmmExportDataDS.Tables(0).Columns(IntLoopCount3).DataType.Name = "Byte[]" Or IsDBNull(findRow(IntLoopCount4)(IntLoopCount3)) Then
                        DataListResult.Rows(IntLoopCount4 + 1).Item(IntLoopCount3) = ""
                    Else
                        DataListResult.Rows(IntLoopCount4 + 1).Item(IntLoopCount3) = CStr(findRow(IntLoopCount4)(IntLoopCount3))
                    End If
                Next IntLoopCount3
            Next IntLoopCount4
            PrvStrErrMsg = "SUCCESS"

            Return DataListResult
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "ZIP圧縮 PrvFuncPressZip"
    ''' <summary>
    '''ZIP圧縮
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncPressZip(ByVal ArgStrPressPath As String,
                                     ByVal ArgStrZipFL As String,
                                     ByVal ArgStrPressFL() As String) As String

        ' Zips the listed files from one folder into ArgStrZipFL in that same folder. When
        ' PrvIntBKSakiDrvKbn is 1, an existing zip of that name is first renamed with ".bak"
        ' added. The backup is restored if compression fails and deleted if it succeeds. The
        ' status goes to PrvStrErrMsg.
        Dim LibZipUtil As New ZipUtil
        Dim StrFullPath() As String
        Dim IntLoop As Integer
        Dim StrHozonMotoZip As Boolean = False
        Dim IsSucPress As Boolean
        Dim StrZipFLS() As String
        Dim StrSkZipFLPath As String

        Try
            'パスのチェック
            If Not Directory.Exists(ArgStrPressPath) Then
                PrvStrErrMsg = "ERR_EXISTFOL,PrvFuncPressZip"
                Exit Try
            End If
            '圧縮対象ファイルの配列にフォルダのパスを加える
            For IntLoop = 0 To ArgStrPressFL.Length - 1
                ' Grows the array by one slot for each file and keeps the earlier entries, so
                ' StrFullPath lines up with ArgStrPressFL by index.
                ReDim Preserve StrFullPath(IntLoop)
                ' File names are appended straight to ArgStrPressPath, so that path must end with
                ' a path separator.
                StrFullPath(IntLoop) = ArgStrPressPath & ArgStrPressFL(IntLoop)
            Next
            ' The zip is written into the same folder as its source files.
            StrSkZipFLPath = ArgStrPressPath & ArgStrZipFL
            '圧縮先のZipファイルの存在チェックを行う
            '存在する場合、.BAKファイル作成する
            If PrvIntBKSakiDrvKbn = 1 Then
                ' ArgStrZipFL serves as the GetFiles search pattern; a plain name matches only
                ' that file, so a non-empty result means the zip already exists. Any other
                ' PrvIntBKSakiDrvKbn value skips the backup entirely.
                StrZipFLS = Directory.GetFiles(ArgStrPressPath, ArgStrZipFL)
                If Not StrZipFLS Is Nothing And StrZipFLS.Length > 0 Then
                    System.IO.File.SetAttributes(StrSkZipFLPath, IO.FileAttributes.Normal)
                    System.IO.File.Move(StrSkZipFLPath, StrSkZipFLPath & ".bak")
                    ' Records that a backup exists, so the later branches know whether a ".bak"
                    ' has to be restored or deleted.
                    StrHozonMotoZip = True
                End If
            End If

            '処理（FilePress）にてファイルの圧縮を行う
            IsSucPress = LibZipUtil.FilePress(StrFullPath, StrSkZipFLPath)

            '圧縮元フォルダ内の対象ファイルを削除する
            PrvFuncDelFile(ArgStrPressPath, ArgStrPressFL)

            ' PrvFuncDelFile has already removed the source files before this check, so they are
            ' gone whether compression succeeded or not.
            If IsSucPress = False Then
                If StrHozonMotoZip = True Then
                    '失敗する場合、.bakファイルはresultファイル名として復元する
                    System.IO.File.Move(StrSkZipFLPath & ".bak", StrSkZipFLPath)
                    System.IO.File.Delete(StrSkZipFLPath & ".bak")
                End If
                PrvStrErrMsg = "ERR_PRESSZIP,PrvFuncPressZip"
                Exit Try
            End If

            '成功する場合、.BAKファイルを削除する
            If StrHozonMotoZip = True Then
                ' On success the backup is no longer needed, and only a backup this call made is
                ' removed.
                System.IO.File.Delete(StrSkZipFLPath & ".bak")
            End If
            PrvStrErrMsg = "SUCCESS"
        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncPressZip"
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "ZIP解凍 PrvFuncMeltZip"
    ''' <summary>
    '''ZIP解凍
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncMeltZip(ByVal ArgStrMeltPath As String,
                                    ByVal ArgStrZipFolPath As String,
                                    ByVal ArgStrZipFlnm As String,
                                    Optional ByVal passwd As String = "",
                                    Optional ByVal IsSetLastWriteTime As Boolean = False) As String                    '条件２１０（中間ZIPの作成日時）追加 

        ' Extracts the file ArgStrZipFolPath plus ArgStrZipFlnm into ArgStrMeltPath, creating that
        ' folder if needed, and reports the result through PrvStrErrMsg. ArgStrZipFolPath is
        ' joined directly to the file name, so it must end with a path separator.
        Try
            Dim LibZipUtil As New ZipUtil
            Dim SucessZip As Boolean = False

            'パスのチェックを行う（解凍先）
            If Not System.IO.Directory.Exists(ArgStrMeltPath) Then
                ' CreateDirectory also creates missing parent folders. The folder is checked again
                ' afterward, and ERR_CREATEFOL is set if it still does not exist.
                System.IO.Directory.CreateDirectory(ArgStrMeltPath)
                If Not System.IO.Directory.Exists(ArgStrMeltPath) Then
                    PrvStrErrMsg = "ERR_CREATEFOL,PrvFuncMeltZip"
                    Exit Try
                End If
            End If
            '解凍元の存在チェックを行う
            If Not System.IO.Directory.Exists(ArgStrZipFolPath) Then
                ' The source folder is checked before the file so each failure gets its own code:
                ' ERR_EXISTFOL for the folder, ERR_EXISTMELTFILE for the zip.
                PrvStrErrMsg = "ERR_EXISTFOL,PrvFuncMeltZip"
                Exit Try
            End If
            '解凍元の存在チェックを行う
            If Not System.IO.File.Exists(ArgStrZipFolPath & ArgStrZipFlnm) Then
                PrvStrErrMsg = "ERR_EXISTMELTFILE,PrvFuncMeltZip"
                Exit Try
            End If
            ' Both branches make the same extraction call; with no password an empty string is
            ' passed.
            If Not passwd = "" Then
                ' The IsSetLastWriteTime flag is passed through to the extraction call unchanged.
                SucessZip = LibZipUtil.FileMeltPasswordAdd(ArgStrZipFolPath & ArgStrZipFlnm, ArgStrMeltPath, passwd, IsSetLastWriteTime)
            Else
                SucessZip = LibZipUtil.FileMeltPasswordAdd(ArgStrZipFolPath & ArgStrZipFlnm, ArgStrMeltPath, "", IsSetLastWriteTime)
            End If
            ' The Boolean from FileMeltPasswordAdd alone decides between SUCCESS and ERR_MELTZIP.
            If SucessZip Then
                PrvStrErrMsg = "SUCCESS"
                Exit Try
            Else
                PrvStrErrMsg = "ERR_MELTZIP,PrvFuncMeltZip"
                Exit Try
            End If
        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncMeltZip"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region


#Region "ファイル削除 PrvFuncDelFile"
    ''' <summary>
    '''ファイル削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncDelFile(ByVal ArgStrDelPath As String, ByVal ArgStrDelFLNM() As String)

        ' Deletes the named files from ArgStrDelPath, and a name containing "*" deletes every file
        ' matching it. PrvFuncPressZip calls it to remove the files it has just compressed. It
        ' sets no status on success.
        Dim IntLoop As Integer
        Dim StrFileS() As String
        Dim IntLoopX As Integer

        Try
            ' Returns silently when no names are given or the folder does not exist.
            If ArgStrDelFLNM Is Nothing Or Dir(ArgStrDelPath, FileAttribute.Directory) = "" Then
                Err.Clear()
                Exit Try
            End If

            ' Each entry is handled on its own, and a pattern that matches nothing deletes
            ' nothing. An exact name is joined to the folder with a backslash, and File.Delete
            ' does not throw when that file is absent.
            For IntLoop = 0 To ArgStrDelFLNM.Length - 1
                ' A name containing "*" is used as a search pattern. Each match is made Normal
                ' before deletion so read-only files can be removed.
                If InStr(ArgStrDelFLNM(IntLoop), "*") Then
                    '全ファイル
                    StrFileS = System.IO.Directory.GetFiles(ArgStrDelPath, ArgStrDelFLNM(IntLoop))
                    For IntLoopX = 0 To StrFileS.Length - 1
                        System.IO.File.SetAttributes(StrFileS(IntLoopX), IO.FileAttributes.Normal)
                        System.IO.File.Delete(StrFileS(IntLoopX))
                    Next
                Else
                    '個別ファイル
                    System.IO.File.Delete(ArgStrDelPath & "\" & ArgStrDelFLNM(IntLoop))
                End If
            Next
        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncMeltZip"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "データファイル移動 PrvFuncMoveDataFile"
    ''' <summary>
    '''データファイル移動
    ''' </summary>
    ''' <remarks></remarks>
    Private Function PrvFuncMoveDataFile() As String
        ' Moves every file directly under PrvStrShoriFolPath into PrvStrSaveFolPath. It first
        ' prompts until the root drive of PrvStrSaveFolPath exists, then creates the target folder
        ' if needed, and replaces any file of the same name at the target.
        Dim StrDrive As String
        Dim DrDNextprocess As DialogResult
        Dim StrFileNameS() As String
        Dim StrFileName As String

        Dim StrKind As String
        Dim IntLoop As Integer

        Try
            ' Each pass checks the drive root first. Retry repeats the check, and Cancel ends the
            ' whole function with the CANCEL status, so the loop only exits once the drive is
            ' present.
            Do
                '要望番号1189
                'ドライブの存在確認
                If System.IO.Directory.Exists(System.IO.Directory.GetDirectoryRoot(PrvStrSaveFolPath)) Then
                    Exit Do
                End If


                'ファイル保存/新規フォルダにて表示される対象ドライブを特定する
                StrKind = Trim(UCase(MyDataHolder.ShoriKbn))
                ' StrKind only picks the wording of the prompt: "BACKUP" names the backup
                ' destination, and any other value names the send/output destination.
                Select Case StrKind
                    '出力
                    Case "BACKUP"
                        StrDrive = "バックアップ先の"
                    Case Else
                        StrDrive = "送信・出力先の"
                End Select
                ' Asks for a medium to be set in that drive. Any answer except Cancel loops back
                ' to the drive check.
                DrDNextprocess = Jalnorex.Ixvorio.Framework.UI.UIUtil.ShowConfirmMessage(StrDrive & "ドライブに媒体をセットしてください。",
                                                                                        MessageBoxButtons.RetryCancel,
                                                                                        MessageBoxIcon.Question,
                                                                                        False)

                '処理をキャンセルする場合
                If DrDNextprocess = Windows.Forms.DialogResult.Cancel Then
                    PrvStrErrMsg = "CANCEL,PrvFuncMoveDataFile"
                    Exit Try
                End If
            Loop
            '媒体内のフォルダの存在チェックを行う
            '存在しない場合、フォルダを作成する
            If Not System.IO.Directory.Exists(PrvStrSaveFolPath) Then
                ' CreateDirectory also creates parent folders. The folder is checked again, and
                ' ERR_EXISTFOL is set if it still does not exist.
                System.IO.Directory.CreateDirectory(PrvStrSaveFolPath)
                If Not System.IO.Directory.Exists(PrvStrSaveFolPath) Then
                    PrvStrErrMsg = "ERR_EXISTFOL,PrvFuncMoveDataFile"
                    Exit Try
                End If
            End If
            '処理フォルダ 配下にファイルが存在するかチェックを行う
            '３．１．２．存在しない場合、エラーになる。
            StrFileNameS = Directory.GetFiles(PrvStrShoriFolPath)
            ' An empty processing folder gives ERR_EXISTDATA. Only files directly in the folder
            ' are listed, not subfolders.
            If StrFileNameS.Length = 0 Then
                PrvStrErrMsg = "ERR_EXISTDATA,PrvFuncMoveDataFile"
                Exit Try
            End If
            For IntLoop = 0 To StrFileNameS.Length - 1
                ' Each listed file is tested again just before its move; one that has disappeared
                ' since listing stops the loop with ERR_EXISTDATA.
                If Not File.Exists(StrFileNameS(IntLoop)) Then
                    PrvStrErrMsg = "ERR_EXISTDATA,PrvFuncMoveDataFile"
                    Exit Try
                End If
                '保存先フォルダに移動先フォルダ下に同名のファイルが存在する場合、削除する。
                StrFileName = Dir(StrFileNameS(IntLoop), FileAttribute.Normal)
                ' File.Move does not overwrite, so a same-named file already at the destination is
                ' deleted first.
                If File.Exists(PrvStrSaveFolPath & StrFileName) Then
                    ' Dir on a full path yields just the file name, which is joined to
                    ' PrvStrSaveFolPath, so that path must end with a separator. For example,
                    ' "C:\work\A.TXT" moves to "E:\save\A.TXT".
                    File.Delete(PrvStrSaveFolPath & StrFileName)
                End If
                'ファイル移動
                IO.File.Move(StrFileNameS(IntLoop), PrvStrSaveFolPath & StrFileName)
                'ファイルが存在しない場合、エラー
                If Not File.Exists(PrvStrSaveFolPath & StrFileName) Then
                    ' Each file is checked at its destination right after its move. A missing one
                    ' stops the loop with ERR_MOVEDATA and leaves the remaining files in the
                    ' processing folder.
                    PrvStrErrMsg = "ERR_MOVEDATA,PrvFuncMoveDataFile"
                    Exit Try
                End If
            Next
            ' Reached only after every listed file has been moved and confirmed at the
            ' destination.
            PrvStrErrMsg = "SUCCESS"
        Catch ex As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncMoveDataFile"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "消費税計算補助機能を使用するサブシステムチェック処理 CheckZeiUseSubSystem"
    ''' <summary>
    ''' 消費税計算補助機能を使用するサブシステムチェック処理
    ''' </summary>
    ''' <param name="ArgKmnTB">工程先マスタ</param>
    ''' <remarks>
    ''' </remarks>
    Private Function CheckZeiUseSubSystem(ByVal ArgKmnTB As DataTable) As DataTable
        ' Keeps only client rows whose in-use subsystems include at least one that passes
        ' ChkZeiSubSystem. Every other row is reported through CreateDataListSituation with the
        ' ERR_ZEIMU message, its client ID and name and its formatted start and end years, and is
        ' then marked deleted. The same table object is returned.
        Const ConstSubSystemID As String = "SubSystemID"
        ' Naibu is a one-element array refilled for each row, because the subsystem lookup takes
        ' an array of IDs.
        Dim Subno() As String, Naibu(0) As String
        Dim KmnNenStr As String, KmnNenEnd As String

        Dim DrComnSub() As DataRow, DrSubFlg() As DataRow
        Dim RowSub As DataRow
        Dim IntLoop As Integer
        Dim SubFlg As Boolean
        Try
            ' Rows are deleted by position in ArgKmnTB.Rows, which relies on Select() with no
            ' filter returning the rows in table order.
            DrComnSub = ArgKmnTB.Select()
            For IntLoop = 0 To DrComnSub.Length - 1
                Naibu(0) = NStr(DrComnSub(IntLoop)("NaibuID"))
                ' Only subsystems flagged in use count. A client is kept once any one of them
                ' passes ChkZeiSubSystem.
                DrSubFlg = CmmDataListProgressLogic.GetCmmKomonsakiShoriKbnDBLogic(UserContext, Naibu, Subno).Tables(0).Select("SubsystemUseFlg = 1")
                SubFlg = False
                For Each RowSub In DrSubFlg
                    '   消費機能を使用するサブシステムかどうか
                    If ChkZeiSubSystem(NStr(RowSub(ConstSubSystemID))) Then
                        SubFlg = True
                        Exit For
                    End If
                Next
                If Not SubFlg Then
                    ' The start and end years go through NullChangedate, ChgWareki and
                    ' ChgFormatWareki with the suffix "年度" only to build the message text; the row
                    ' itself is left unchanged.
                    KmnNenStr = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(DrComnSub(IntLoop)("FromJigyoNendo")), 0)
                    KmnNenEnd = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(DrComnSub(IntLoop)("ToJigyoNendo")), 0)
                    CreateDataListSituation(PrvFuncGetErrMessage("ERR_ZEIMU", Nothing),
                                            NStr(DrComnSub(IntLoop)("KomonsakiID")),
                                            NStr(DrComnSub(IntLoop)("KomonsakiName")),
                                            CmmCommon.ChgFormatWareki(KmnNenStr, 1, 2, True, "年度"),
                                            CmmCommon.ChgFormatWareki(KmnNenEnd, 1, 2, True, "年度"))
                    ' This only marks the row with Delete. No AcceptChanges is called here, so the
                    ' returned table still carries the row in Deleted state.
                    ArgKmnTB.Rows(IntLoop).Delete()
                End If
            Next
            Return ArgKmnTB
        Catch ex As Exception
            ' Logs the error, then rethrows it to the caller.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        Finally
            ' Clears the local row references whether the method returns or throws.
            DrComnSub = Nothing
            DrSubFlg = Nothing
            RowSub = Nothing
        End Try

    End Function
#End Region

#Region "工程先ID・事業年度が重複している場合の処理"
    ''' <summary>
    '''  工程先ID・事業年度が重複している場合の処理
    ''' </summary>
    ''' <param name="KomonsakiTable">工程先マスタテーブル</param>
    ''' <remarks>
    ''' </remarks>
    Private Function CheckDuplicateKomonsakiNendo(ByVal KomonsakiTable As DataTable) As DataTable
        '対応No.430 関数追加
        Dim DatRows As DataRow(), DatRow As DataRow, FromNendo As String, ToNendo As String
        ' Removes client rows that share both KomonsakiID and FromJigyoNendo with another row.
        ' Each such row is reported through CreateDataListSituation with ERR_DUPKMNNENDO, and the
        ' same table is returned with the deletions committed. Rows whose pair is unique are left
        ' as they are.
        Dim IsNondup As Boolean, KmnSksID As String, FromJigNendoToriplets As String, TmpKmnSksID As String, TmpFromJigNendoToriplets As String

        Try

            '一覧画面にに工程先マスタを表示する。表示する一覧画面は事業年度毎の一覧表示を行うため、同じ工程先が複数表示される場合がある。
            DatRows = KomonsakiTable.Select("", "KomonsakiID ASC, FromJigyoNendo DESC")
            ' IsNondup True means the row just below has not been reported yet, so a newly found
            ' run of duplicates must report it as well.
            IsNondup = True
            ' Rows are sorted by KomonsakiID ascending, then FromJigyoNendo descending, so equal
            ' ID and year pairs sit next to each other. The walk starts at the last row and moves
            ' upward, comparing each row with the one just below it. The table must hold at least
            ' one row, because the last row is read before the loop.
            TmpKmnSksID = NStr(DatRows(DatRows.Length - 1)("KomonsakiID"))
            ' Years are compared as the strings DateToStringForFileName makes from FromJigyoNendo,
            ' not as date values.
            TmpFromJigNendoToriplets = Me.CommonAction.DateToStringForFileName(DatRows(DatRows.Length - 1)("FromJigyoNendo"))
            For Ctr As Integer = DatRows.Length - 2 To 0 Step -1
                KmnSksID = NStr(DatRows(Ctr)("KomonsakiID"))
                FromJigNendoToriplets = Me.CommonAction.DateToStringForFileName(DatRows(Ctr)("FromJigyoNendo"))
                ' A whole run of equal pairs is reported and removed, each row once. For rows 0, 1
                ' and 2 that all share an ID and year: at Ctr 1, rows 2 and 1 are reported; at Ctr
                ' 0, only row 0 is, because IsNondup is now False.
                If KmnSksID = TmpKmnSksID And FromJigNendoToriplets = TmpFromJigNendoToriplets Then
                    '工程先ID・事業年度が重複している場合は、エラーメッセージを表示する。
                    If IsNondup = True Then
                        ' For the first matching pair of a run, the lower row is reported and
                        ' deleted before the current one.
                        DatRow = DatRows(Ctr + 1)
                        FromNendo = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(DatRow("FromJigyoNendo")), 0)
                        ToNendo = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(DatRow("ToJigyoNendo")), 0)
                        CreateDataListSituation(PrvFuncGetErrMessage("ERR_DUPKMNNENDO", Nothing),
                                                NStr(DatRow("KomonsakiID")),
                                                NStr(DatRow("KomonsakiName")),
                                                CmmCommon.ChgFormatWareki(FromNendo, 1, 2, True, "年度"),
                                                CmmCommon.ChgFormatWareki(ToNendo, 1, 2, True, "年度"))
                        DatRow = Nothing
                        DatRows(Ctr + 1).Delete()
                    End If
                    Dim DatRowA As DataRow = DatRows(Ctr)
                    FromNendo = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(DatRowA("FromJigyoNendo")), 0)
                    ToNendo = CmmCommon.ChgWareki(Me.CommonAction.NullChangedate(DatRowA("ToJigyoNendo")), 0)
                    CreateDataListSituation(PrvFuncGetErrMessage("ERR_DUPKMNNENDO", Nothing),
                                            NStr(DatRowA("KomonsakiID")),
                                            NStr(DatRowA("KomonsakiName")),
                                            CmmCommon.ChgFormatWareki(FromNendo, 1, 2, True, "年度"),
                                            CmmCommon.ChgFormatWareki(ToNendo, 1, 2, True, "年度"))
                    DatRowA = Nothing
                    DatRows(Ctr).Delete()
                    ' Set to False so that the next row up, if it matches too, reports only
                    ' itself.
                    IsNondup = False
                Else
                    ' A differing pair ends the run, so the next match starts a new run and
                    ' reports both of its rows.
                    IsNondup = True
                End If
                ' The compared values are kept as strings read before any Delete, so a deleted row
                ' can still serve as the comparison for the next one up.
                TmpKmnSksID = KmnSksID
                TmpFromJigNendoToriplets = FromJigNendoToriplets
            Next
            ' Commits the deletions, so the returned table no longer holds any reported row.
            KomonsakiTable.AcceptChanges()
            ' The caller gets the same table instance, now without the duplicate rows.
            Return KomonsakiTable
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
