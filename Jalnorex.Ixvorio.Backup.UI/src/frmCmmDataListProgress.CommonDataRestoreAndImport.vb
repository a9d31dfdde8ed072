' Restores common data from backup ZIP archives and then rebuilds the parent/child links of client
' entries from the progress grid. The restore unpacks each archive into the work folder
' PrvStrShoriFolPath, imports the TXT files found there and deletes them before the next archive.
' A second path rewrites the NAIBUID column of TXT files, loads every TXT file into the shared
' DataSet CmmRestoreCsvDataDS and passes it to SetImportDataLogic. The relink reads shtDataList
' row by row in four-column subsystem groups between PrvIntSubSysStartCol and PrvIntSubSysMaxCol.
' Every step reports its outcome through the shared field PrvStrErrMsg as "CODE,MethodName", or
' "SUCCESS".
Imports System.IO
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Framework.Library.CSV

Partial Public Class frmCmmDataListProgress
    Inherits FormBase

#Region "変数定義"
    ' LogicServiceへのバインド

    ' IMPORTデータテーブル

    ' 葉方担当者データ格納用クラス

    ' 復元するデータの保存先の保存先のフォルダパス

    ' 処理が行われるフォルダパス

    ' 復元するデータのバージョン情報

    ' トランザクション処理をおこない始めるカラム

    ' トランザクション処理の中で使用されている最後のカラム

    ' メッセージコントロール用に使用

#End Region

#Region "共通データの解凍処理"
    '********************************************************************************
    '*  機能     : 共通データの解凍処理をおこなう
    '*  機能説明 : 親会計データを解凍し、インポート処理を行う
    '*  戻り値   : メッセージコード,メソッド名
    '********************************************************************************
    Private Function PrvFuncRestoreCmmData() As String

        ' Status is reported only through PrvStrErrMsg: an early exit leaves the error or cancel
        ' code there, and the last statement of the Try sets "SUCCESS" once every archive has been
        ' processed.
        Try

            Dim CounterI As Integer
            Dim CounterJ As Integer
            Dim StrSaveFileName As String
            Dim ArrStrSaveFileName() As String
            Dim ArrStrErr() As String
            Dim StrErrCode As String

            ' 復元するデータが選択されていない場合はエラーメッセージを返す
            If (Me.PrvStrSaveDataVersion Is Nothing) Or (File.Exists(Me.PrvStrSaveFolPath & "BAKCMMDT.ZIP") = False) Then

                ' Or evaluates both conditions, so a Nothing version list is caught even though
                ' File.Exists is still called. The unversioned BAKCMMDT.ZIP must exist even when
                ' versioned archives are also present.
                UIUtil.ShowErrorMessage("処理の対象となる共通データが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                Me.PrvStrErrMsg = "ERR_CMMDATA,PrvFuncRestoreCmmData"
                Exit Function
            End If

            ' 復元するデータのセーブデータファイル名を作成する
            For CounterI = 0 To Me.PrvStrSaveDataVersion.Length

                ' The loop runs one step past the last index: indexes 0 to Length-1 build
                ' versioned names and the extra step takes the unversioned archive last. Example:
                ' versions {" 01","02"} give BAKCMMDT01.ZIP, BAKCMMDT02.ZIP, then BAKCMMDT.ZIP,
                ' with each version trimmed.
                If CounterI = Me.PrvStrSaveDataVersion.Length Then
                    StrSaveFileName = "BAKCMMDT.ZIP"
                Else
                    StrSaveFileName = "BAKCMMDT" & Trim(Me.PrvStrSaveDataVersion(CounterI)) & ".ZIP"
                End If

                ' A versioned archive that is not in the save folder is skipped without a message.
                ' Only the unversioned one was checked beforehand.
                If File.Exists(Me.PrvStrSaveFolPath & StrSaveFileName) = True Then

                    ' 作業フォルダ内の既存ファイルを削除する
                    ArrStrSaveFileName = Directory.GetFiles(Me.PrvStrShoriFolPath, "*.TXT")

                    ' Leftover TXT files are cleared first because the import is given the work
                    ' folder path, not a file list. Any TXT file left from an earlier archive
                    ' would be imported again.
                    For CounterJ = 0 To ArrStrSaveFileName.Length - 1

                        File.Delete(ArrStrSaveFileName(CounterJ))
                    Next CounterJ


                    ' 共通データを解凍する
                    Call Me.PrvFuncMeltZip(Me.PrvStrShoriFolPath, _
                                           Me.PrvStrSaveFolPath, _
                                           StrSaveFileName, _
                                           "", _
                                           False)
                    ' PrvFuncMeltZip reports in the same "CODE,Method" form. Only the part before
                    ' the first comma is compared, after trimming and upper-casing.
                    If Me.PrvStrErrMsg <> "SUCCESS" Then

                        ArrStrErr = Split(Me.PrvStrErrMsg, ",")

                        StrErrCode = Trim(UCase(ArrStrErr(0)))

                        If StrErrCode = "ERR_CREATEFOL" Then
                            ' 作業用フォルダの作成に失敗
                            UIUtil.ShowErrorMessage("解凍処理がおこなわれるフォルダーの作成に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

                        ElseIf StrErrCode = "ERR_EXISTFOL" Then
                            ' 事前にセーブデータを置くべきフォルダが存在するかを確認すべき
                            UIUtil.ShowErrorMessage("共通データの保存先のフォルダが存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

                        ElseIf StrErrCode = "ERR_EXISTMELTFILE" Then
                            ' セーブデータの解凍対象となるファイルが存在しない場合
                            UIUtil.ShowErrorMessage("解凍処理する共通データがみつかりません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        ElseIf StrErrCode = "ERR_MELTZIP" Then
                            ' 解凍処理に失敗
                            UIUtil.ShowErrorMessage("共通データの解凍処理に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                        End If

                        ' Any unzip failure stops the whole restore and leaves that error in
                        ' PrvStrErrMsg, including a code not listed above, which shows no message.
                        ' Later archives are not tried.
                        Exit Function

                    End If

                    ' インポート処理をおこう
                    Dim objCmmImportExportLogic As New ServiceGateway.CmmImportExportLogicGW
                    ' Only the work folder path is filled in when the import entry is added. The
                    ' other arguments are left empty.
                    Dim objCmmImportInfo As New CmmImportInfoCollection
                    objCmmImportInfo.Add(String.Empty, Me.PrvStrShoriFolPath, Nothing, Nothing, Nothing)

                    '　IMPORT処理時に削除（会計）をしないため、ターゲットは設定しない。
                    objCmmImportInfo.DelKomonsakiID = Nothing
                    ' DoEvents before and after the import lets the progress form repaint and
                    ' handle pending messages while the import runs on the UI thread.
                    Call System.Windows.Forms.Application.DoEvents()
                    ' A return of 0 from CsvImport is treated as nothing having been imported. The
                    ' restore is aborted with ERR_CMMDATA and the TXT files stay in the work
                    ' folder.
                    If objCmmImportExportLogic.CsvImport(UserContext, Me.MyDataHolder.ShoriKbn, objCmmImportInfo, Nothing) = 0 Then

                        Me.PrvStrErrMsg = "ERR_CMMDATA,PrvFuncRestoreCmmData"
                        UIUtil.ShowErrorMessage("インポート処理する共通データがみつかりません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

                        Exit Function

                    End If
                    Call System.Windows.Forms.Application.DoEvents()

                    ' 取り込んだデータを削除する
                    ArrStrSaveFileName = Directory.GetFiles(Me.PrvStrShoriFolPath, "*.TXT")

                    ' Imported files are removed so the next archive starts from a work folder
                    ' without TXT files.
                    For CounterJ = 0 To ArrStrSaveFileName.Length - 1

                        File.Delete(ArrStrSaveFileName(CounterJ))
                    Next CounterJ

                End If

            Next CounterI

            ' 保存する処理でもあるため初期化　2010/05/10
            Me.PrvStrErrMsg = "SUCCESS"

        Catch ex1 As Pap05InvalidOperationException
            ' Pap05InvalidOperationException is treated as a cancel and becomes a CANCEL status.
            ' Every other exception goes on to the caller.
            Me.PrvStrErrMsg = "CANCEL,PrvFuncRestoreCmmData"

        Catch ex As Exception

            Throw ex

        End Try
    End Function
#End Region

#Region "IMPORT処理"
    ' 2010/04/14 REPLACE START
    ''' <summary>
    ''' IMPORTファイルの内部IDを置き換える(DataBackup IMPORT用)
    ''' </summary>
    ''' <param name="ArgStrFilePath">内部IDを置き換える対象のファイル名</param>
    ''' <param name="ArgStrNaibuID">置き換える内部ID</param>
    ''' <remarks></remarks>
    Private Function PrvFuncChgNaibuID(ByVal ArgStrFilePath As String, _
                                       ByVal ArgStrNaibuID() As String) As String

        ' ファイル読み込み
        Dim ObjDr As New StreamReader(ArgStrFilePath, System.Text.Encoding.Default)

        ' 変数定義
        Dim StrLine() As String                         ' 読み込み行
        Dim CounterI As Integer                         ' 置き換え処理
        Dim IntAryCnt As Integer                        ' 配列用カウンタ
        Dim IntCaluCnt As Integer = 0                   ' 置き換えカラムNO
        Dim IntReadCnt As Integer = 0                   ' 読み込み行数

        ' Reads the whole file into StrLine, header included, and rewrites the NAIBUID column. It
        ' then deletes the file and writes all lines back with the same Default encoding. Each
        ' mapping entry has the form "newID_oldID": element 1 is matched against the file value
        ' and element 0 replaces it.
        Try

            ' 読み込み行数分の配列作成
            ReDim Preserve StrLine(IntReadCnt)

            ' ファイル読み込み
            StrLine(IntReadCnt) = ObjDr.ReadLine

            ' 置き換えカラム数を取得する
            Dim ArrStrTitle() As String
            ' The first line is the header. Column names are trimmed and compared
            ' case-insensitively to find NAIBUID.
            ArrStrTitle = Split(StrLine(IntReadCnt), ",")

            For CounterI = 0 To ArrStrTitle.Length - 1

                ' 置き換えカラムが見つかった場合
                If Trim(UCase(ArrStrTitle(CounterI))) = "NAIBUID" Then
                    ' 置き換えカラムNOを退避
                    IntCaluCnt = CounterI
                    ' 次の処理へ
                    Exit For
                End If

                ' 置き換えカラムが見つからなかった場合は次の処理へ
                If CounterI = ArrStrTitle.Length - 1 Then
                    ' A file without a NAIBUID column is left untouched and counts as success.
                    ObjDr.Close()
                    PrvStrErrMsg = "SUCCESS"
                    Exit Function
                End If

            Next CounterI

            ' Peek returns -1 only at the end of the stream, so every remaining line, including
            ' the last, is processed.
            Do While ObjDr.Peek() <> -1

                ' 処理するカウンタを加算する
                IntReadCnt = IntReadCnt + 1

                ' 読み込み行数分の配列作成
                ReDim Preserve StrLine(IntReadCnt)

                ' ファイル読み込み
                StrLine(IntReadCnt) = ObjDr.ReadLine

                ' 配列へ
                Dim ArrStrRow() As String
                ' Fields are split on plain commas and rejoined the same way below, so each line
                ' keeps its field count and only the NAIBUID field can change.
                ArrStrRow = Split(StrLine(IntReadCnt), ",")

                ' 呼出し元で採番された内部IDに差し替える（領域_内部ID）
                For IntAryCnt = 0 To ArgStrNaibuID.Length - 1

                    Dim ArrStrNaibuIDSplit() As String
                    ArrStrNaibuIDSplit = Split(ArgStrNaibuID(IntAryCnt), "_")

                    ' ファイルの内部ID配列に一致するものがあれば置き換える
                    If ArrStrRow(IntCaluCnt) = ArrStrNaibuIDSplit(1) Then
                        ArrStrRow(IntCaluCnt) = ArrStrNaibuIDSplit(0)
                        Exit For
                    End If

                Next IntAryCnt

                ' 内部IDを置き換えた行を作成
                StrLine(IntReadCnt) = ArrStrRow(0)                 ' 先頭行

                For CounterI = 1 To ArrStrRow.Length - 1
                    StrLine(IntReadCnt) = StrLine(IntReadCnt) & "," & ArrStrRow(CounterI)
                Next CounterI

            Loop

            ' 読み込みストリームを閉じる
            ObjDr.Close()

            ' ファイルを削除し、改めて書き込めるようオープンする
            File.Delete(ArgStrFilePath)
            ' The file is deleted before OpenWrite because OpenWrite does not truncate. Shorter
            ' new content would otherwise leave trailing bytes of the old file.
            Dim ObjFs As System.IO.FileStream = _
              System.IO.File.OpenWrite(ArgStrFilePath)

            ' 書き込み用クラスの作成
            Dim ObjSw As New System.IO.StreamWriter(ObjFs, _
              System.Text.Encoding.Default)

            ' ファイル書き込み
            For CounterI = 0 To IntReadCnt
                ' Indexes 0 to IntReadCnt cover the header plus every data line read.
                ObjSw.WriteLine(StrLine(CounterI))
            Next CounterI

            ' 書き込みストリームを閉じる
            ObjSw.Close()
            ObjFs.Close()

            PrvStrErrMsg = "SUCCESS"

        Catch ex1 As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncChgNaibuID"

        Catch ex As Exception
            Throw ex

        Finally
            ' Closing again in Finally covers the exception paths. On the normal and no-NAIBUID
            ' paths the reader is already closed.
            ObjDr.Close()

        End Try

    End Function
    ' 2010/04/14 REPLACE END


    '********************************************************************************
    '*  機能     : 領域情報の復元処理をおこなう
    '*  機能説明 : 領域情報マスタを更新する
    '*  戻り値   : メッセージコード,メソッド名
    '********************************************************************************
    ' 2010/04/14 REPLACE START
    ''' <summary>
    ''' テーブルデータのインポート(DataBackup IMPORT用)
    ''' </summary>
    ''' <param name="ArgStrMeltShoriPath">解凍したCSVファイル格納先フォルダパス</param>
    ''' <remarks>インポートするTXTファイルが格納されているパス</remarks>
    Private Function PrvFuncImportTableData(ByVal ArgStrMeltShoriPath As String) As String

        Dim CounterI As Integer             ' ループ用カウンタ
        Dim StrImportTxtFile() As String    ' インポートするCSVファイル

        ' Loads every TXT file in the folder into a fresh DataSet, one table per file, and hands
        ' that DataSet to SetImportDataLogic in a single call.
        Try
            ' 作業フォルダ内にあるCSVファイルを配列に格納する
            StrImportTxtFile = Directory.GetFiles(ArgStrMeltShoriPath, "*.TXT")

            ' An empty folder stops here with ERR_TXTFILE, and the logic is not called.
            If StrImportTxtFile.Length = 0 Then
                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncImportTableData"
                Exit Function
            End If

            ' CSVデータ格納用のテーブルを作成する
            Me.CmmRestoreCsvDataDS = New DataSet

            ' CSVファイルの数だけテーブルデータを作成する
            For CounterI = 0 To StrImportTxtFile.Length - 1
                ' CmmRestoreCsvDataDS must exist before this call, since each file is merged into
                ' it. The per-file status is not checked: a rejected file is only left out of the
                ' DataSet, and its status is overwritten by the next file and by the final
                ' SUCCESS.
                PrvFuncSetImportTxtTableData(StrImportTxtFile(CounterI))
            Next CounterI

            ' ロジックを呼び、インポート処理を行う
            Call CmmDataListProgressLogic.SetImportDataLogic(UserContext,
                                                             CmmRestoreCsvDataDS)

            PrvStrErrMsg = "SUCCESS"

        Catch ex1 As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncImportTableData"
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' CSV取込:指定フォルダのCSVファイルを取込
    ''' </summary>
    ''' <param name="FolderPath">データインポート対象のフォルダ</param>
    ''' <param name="NaibuID">内部ID</param>
    ''' <param name="UpdateNaibuID">更新後内部ID</param>
    ''' <remarks></remarks>
    Private Function ImportCSVData(ByVal FolderPath As String, ByVal NaibuID As String, ByVal UpdateNaibuID As String)

    End Function

    ''' <summary>
    ''' CSV取込:指定フォルダのCSVファイルをデータテーブルにセット
    ''' </summary>
    ''' <param name="ArgStrTxtFilePath">CSVファイル存在するフォルダ</param>
    ''' <remarks></remarks>
    Private Function PrvFuncSetImportTxtTableData(ByVal ArgStrTxtFilePath As String) As String

        ' CSV ライブラリ方式
        Dim ObjCsv As New CsvUtility
        Dim objSchme As New CsvFormat

        ' Turns one TXT file into a DataTable named after the file and merges it into
        ' CmmRestoreCsvDataDS.
        Try

            ' StrTableStr first holds the file name returned by Dir, which is empty when no file
            ' matches the path. It is then cut to the text before the last dot, so "ABC.TXT" gives
            ' "ABC": LastIndexOf is zero-based and equals the length passed to Mid.
            Dim StrTableStr As String       ' テーブル名（CSV取込時は英字1桁決め打ち）
            Dim ImportDataTable As DataTable

            'CSVファイルを読み込む
            StrTableStr = Dir(ArgStrTxtFilePath)

            'ファイルが存在しない場合
            If Trim(StrTableStr) = "" Then

                'エラーコードの削除
                Err.Clear()

                PrvStrErrMsg = "ERR_TXTFILE,PrvFuncSetImportTxtTableData"

                Exit Function
            End If

            'テーブル名の指定
            StrTableStr = Mid(StrTableStr, 1, StrTableStr.LastIndexOf("."))

            'CSV形式をデータテーブルに変換する
            ImportDataTable = ObjCsv.LoadCsv(ArgStrTxtFilePath, False, objSchme).CsvData

            'タイトルであり、データがない場合
            If ImportDataTable.Rows.Count < 2 Then

                ' The header line counts as a row here, so a count under two leaves this table out
                ' of the DataSet.
                PrvStrErrMsg = "ERR_IMP,PrvFuncSetImportTxtTableData"

                Exit Function

            End If

            ' テーブル名を設定する
            ImportDataTable.TableName = StrTableStr

            ' 対象のデータテーブルに設定する
            CmmRestoreCsvDataDS.Merge(ImportDataTable)


            ' Merge adds the table under its file-based name. A later table with the same name
            ' would have its rows merged into that table.
            PrvStrErrMsg = "SUCCESS"

        Catch ex1 As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncSetImportTxtTableData"
        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ' 2010/04/14 REPLACE END
#End Region

#Region "顧問先ごとの顧問先一覧表の内部ID再構成"
    '********************************************************************************
    '*  機能     : 顧問先一覧表の内部IDを再構成する
    '*  機能説明 : 顧問先IDを選択し、顧問先一覧表の内部IDを再構成する
    '*  戻り値   : メッセージコード,メソッド名
    '********************************************************************************
    Private Function ReConstructionKomonsakiInfoDB() As String

        ' Rebuilds parent/child links from the grid. For each row and each subsystem group, every
        ' parent listed for the row is registered first, then the row's own client is registered
        ' as child. Each registration is one call to PubFuncReConstParentChildLogic with strFrom,
        ' strFromTo, strFromt and a group ID. Client data for all clients and years is loaded once
        ' and used for every lookup.
        Dim StrKomonsakiID() As String = New String(0) {}
        Dim StrFromJigyoNendo() As String = New String(0) {}
        Dim StrKomonsakiInfoDB As New DataSet
        Dim StrNaibuID() As String
        Dim StrNaibuIDRow() As DataRow

        '　指定顧問先の再採番を行うため、顧問先一覧表ロジックのクラス定義を変更
        Dim objCmmKmnMeisaiKanriLogic As New ServiceGateway.CmmDataListProgressLogicGW

        ' 再採番に渡す顧問先ID・事業年度
        Dim StrSetKomonsakiID() As String = New String(0) {}
        ' These one-element arrays are the client/year arguments of every registration call. They
        ' are overwritten before each call.
        Dim StrSetFromJigyoNendo() As String = New String(0) {}

        Try
            Dim strNaibuIDArr() As String                   ' 内部IDを分解した時に格納する変数
            Dim StrNaibuIDArr2() As String                  ' 顧問先情報名を分解した時に格納する変数
            Dim strNaibuIDArr3() As String                  ' 事業年度を分解した時に格納する変数
            Dim strFrom As String                           ' 'FROM'の時に格納する変数
            Dim strFromt As String                          '  'FROM-TO' の"FROM"の時に格納する変数
            Dim strFromTo As String                         ' 'FROM-TO'の時に格納する変数
            Dim strParenGroupId As String
            Dim blnSuru As Boolean
            Dim strMojNaibuIDArr3() As String = Nothing

            ' 全顧問先・全事業年度を対象に取得する
            StrKomonsakiID(0) = "すべて"
            StrFromJigyoNendo(0) = "すべて"

            ' The first table of the result is used for all later Select lookups by KomonsakiID,
            ' FromJigyoNendo and NaibuID.
            StrKomonsakiInfoDB = CmmDataListProgressLogic.GetCmmKomonsakiInfoDBLogic(UserContext, StrKomonsakiID, StrFromJigyoNendo)

            ' Select without a filter returns all rows, so a length of 0 means there is no client
            ' to rebuild.
            If StrKomonsakiInfoDB.Tables(0).Select.Length = 0 Then

                UIUtil.ShowErrorMessage("処理の対象となる顧問先が存在しません。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
                PrvStrErrMsg = "ERR_EXISTKMN,ReConstructionKomonsakiInfoDB"
                Exit Function

            End If

            ' ループ用カウンタ
            Dim IntCounterI As Integer
            Dim IntCounterJ As Integer
            Dim IntCounterK As Integer
            Dim intMoj As Boolean

            ' blnSuru changes where parent entries come from: normally the group's fourth column,
            ' in forced mode grid columns 8 to 10 via GetZaiParentChild.
            blnSuru = False
            '　指定顧問IDの時は強制的に処理させる時
            If MyDataHolder.ExecKbn = 2 AndAlso MyDataHolder.ShoriKbn.Equals("RECEPTION_ZAI") Then
                blnSuru = True
            End If

            For IntCounterI = 0 To shtDataList.Rows.Count - 1
                ' Each subsystem occupies four columns, and IntCounterJ points at the last one.
                ' J-3 holds an underscore-separated ID, J-2 a period "from～to", and J a
                ' comma-separated list of parent entries. Example: with PrvIntSubSysStartCol 13
                ' and PrvIntSubSysMaxCol 24, J takes 16, 20 and 24.
                For IntCounterJ = Me.PrvIntSubSysStartCol + 3 To Me.PrvIntSubSysMaxCol Step 4
                    ' The first group with an empty ID or period ends the scan of this row, so
                    ' later groups are not read.
                    If Trim(shtDataList(IntCounterJ - 3, IntCounterI).Text) = "" Or Trim(shtDataList(IntCounterJ - 2, IntCounterI).Text) = "" Then
                        Exit For
                    Else
                        strNaibuIDArr = Split(shtDataList(IntCounterJ - 3, IntCounterI).Text, "_")
                        StrNaibuIDArr2 = Split(shtDataList(IntCounterJ - 2, IntCounterI).Text, "～")

                        ' Continue For continues the inner group loop, so a row with an empty
                        ' first column registers nothing for any of its groups.
                        If Trim(shtDataList(0, IntCounterI).Text) = "" Then Continue For

                        intMoj = False

                        ' Parent handling needs a non-empty parent list in normal mode, or
                        ' non-empty columns 8, 9 and 10 in forced mode. The child call further
                        ' down runs for the group either way.
                        If (blnSuru = False AndAlso Trim(shtDataList(IntCounterJ, IntCounterI).Text).Length > 0) _
                            OrElse (blnSuru = True AndAlso (Trim(shtDataList(8, IntCounterI).Text).Length > 0 AndAlso Trim(shtDataList(9, IntCounterI).Text).Length > 0 AndAlso Trim(shtDataList(10, IntCounterI).Text).Length > 0)) Then

                            ' 合併の復元データ取込処理
                            ' 顧問先内部ID
                            If blnSuru = True Then
                                StrNaibuID = GetZaiParentChild(IntCounterI)
                            Else
                                StrNaibuID = Split(shtDataList(IntCounterJ, IntCounterI).Text, ",")
                            End If
                            For IntCounterK = 0 To StrNaibuID.Length - 1
                                ' Each parent entry splits into a flag, KomonsakiID and
                                ' FromJigyoNendo. KomonsakiID goes into the filter without quotes,
                                ' while the year is quoted.
                                strNaibuIDArr3 = Split(StrNaibuID(IntCounterK), "_")        ' '_'で分解
                                ' すでに更新した親のIDの場合
                                StrNaibuIDRow = StrKomonsakiInfoDB.Tables(0).Select("KomonsakiID = " & strNaibuIDArr3(1) & " AND FromJigyoNendo = '" & strNaibuIDArr3(2) & "'")

                                ' Entries whose client/year pair is not in the loaded data are
                                ' skipped. intMoj records that at least one entry matched, and
                                ' strMojNaibuIDArr3 keeps the last match for the child step.
                                If StrNaibuIDRow.Length > 0 Then
                                    intMoj = True
                                    strMojNaibuIDArr3 = strNaibuIDArr3

                                    ' 顧問先を一旦退避する
                                    StrSetKomonsakiID(0) = strNaibuIDArr3(1)
                                    StrSetFromJigyoNendo(0) = strNaibuIDArr3(2)

                                    ' 再採番
                                    If strNaibuIDArr3(0) = "0" Then
                                        ' With flag "0" the parent gets no parent of its own, so
                                        ' FromTo is the literal "Null" and the group ID is empty.
                                        strFrom = "1"
                                        strFromt = "1"
                                        strFromTo = "Null"
                                        strParenGroupId = ""
                                    Else
                                        strFrom = "0"
                                        strFromt = "1"
                                        ' With any other flag the parent is placed under the
                                        ' NaibuID taken from the first part of the group's ID
                                        ' column (J-3).
                                        strFromTo = strNaibuIDArr(0)

                                        ' A precondition: that NaibuID must be present in the
                                        ' loaded data, because the GroupID is read from the first
                                        ' matching row.
                                        StrNaibuIDRow = StrKomonsakiInfoDB.Tables(0).Select("NaibuID = " & strFromTo)
                                        strParenGroupId = CStr(StrNaibuIDRow(0).Item("GroupID"))
                                    End If

                                    ' 再採番を行えるよう親会計情報をセット
                                    ' 親をセット
                                    Call objCmmKmnMeisaiKanriLogic.PubFuncReConstParentChildLogic(UserContext,
                                                                                                  strFrom,
                                                                                                  strFromTo,
                                                                                                  strFromt,
                                                                                                  strParenGroupId,
                                                                                                  StrSetKomonsakiID,
                                                                                                  StrSetFromJigyoNendo)
                                End If
                            Next
                        End If

                        ' 子供の最新の情報をセット
                        StrSetKomonsakiID(0) = shtDataList(1, IntCounterI).Text
                        ' The child is the row's client in column 1. Its year is the part of the
                        ' period before "～", passed through ChgSeireki.
                        StrSetFromJigyoNendo(0) = NullReplace.NStr(CmmCommon.ChgSeireki(StrNaibuIDArr2(0)))

                        ' strNaibuIDArr3 is set back to the last entry that matched in the
                        ' loop above. For the
                        ' child the flag meaning is reversed: "0" links it under the parent's
                        ' NaibuID and GroupID, and any other flag gives it no parent.
                        If intMoj = True Then
                            ' 顧問先を一旦退避するやつから再度取得
                            strNaibuIDArr3 = strMojNaibuIDArr3
                            If strNaibuIDArr3(0) = "0" Then
                                strFrom = "0"
                                strFromt = "1"

                                StrNaibuIDRow = StrKomonsakiInfoDB.Tables(0).Select("KomonsakiID = " & strNaibuIDArr3(1) & " AND FromJigyoNendo = '" & strNaibuIDArr3(2) & "'")
                                ' The child's FromTo is the NaibuID of the matched parent row,
                                ' looked up again by client and year, along with that row's
                                ' GroupID.
                                strFromTo = CStr(StrNaibuIDRow(0).Item("NaibuID"))
                                strParenGroupId = CStr(StrNaibuIDRow(0).Item("GroupID"))
                            Else
                                strFrom = "1"
                                strFromTo = "Null"
                                strFromt = "1"
                                strParenGroupId = ""
                            End If
                        Else
                            ' 再採番
                            strFrom = "1"
                            strFromTo = "Null"
                            ' A child with no matched parent is the only call in this method that
                            ' passes "0" as strFromt.
                            strFromt = "0"
                            strParenGroupId = ""
                        End If
                        ' 子供をセット
                        Call objCmmKmnMeisaiKanriLogic.PubFuncReConstParentChildLogic(UserContext,
                                                                                      strFrom,
                                                                                      strFromTo,
                                                                                      strFromt,
                                                                                      strParenGroupId,
                                                                                      StrSetKomonsakiID,
                                                                                      StrSetFromJigyoNendo)


                    End If

                Next IntCounterJ

                '前年度課税期情報の取込対応
                If Trim(shtDataList(0, IntCounterI).Text) <> "" Then
                    ' After all groups, the row's previous-year keys are collected. The first part
                    ' of each key is converted with CInt and passed to UpdateZennenNaibuIDLogic.
                    Dim strZenKazeiKeyArr() As String = Me.GetZennenInfo(IntCounterI)
                    Dim strZenKazeiKeyM() As String
                    Dim i As Integer
                    For i = 0 To strZenKazeiKeyArr.Length - 1
                        strZenKazeiKeyM = Split(strZenKazeiKeyArr(i), "_")

                        objCmmKmnMeisaiKanriLogic.UpdateZennenNaibuIDLogic(UserContext, CInt(strZenKazeiKeyM(0)))
                    Next i
                End If

            Next IntCounterI

            ' メモリの開放
            StrKomonsakiInfoDB = Nothing

            PrvStrErrMsg = "SUCCESS"

        Catch ex1 As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,ReConstructionKomonsakiInfoDB"

        Catch ex As Exception
            ' Unexpected errors are logged before being rethrown. The cancel exception is not
            ' logged.
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex

        End Try

    End Function
#End Region

#Region "【親子関係】親子の情報を取得するメソッド"
    ''' <summary>
    ''' 親子の情報を取得する
    ''' </summary>
    ''' <param name="ArgRowCnt">取得したい行のカウント</param>
    ''' <remarks></remarks>
    Public Function GetZaiParentChild(ByVal ArgRowCnt As Integer) As String()

        ' Builds forced-mode parent entries from grid columns 8, 9 and 10. They use the same
        ' three-part underscore form that ReConstructionKomonsakiInfoDB splits.
        Dim strParentChildInfoRow() As String
        Dim intCounterK As Integer
        Dim strNaibuIDArr() As String
        Dim strZaiSanNaibuIDArr() As String
        Dim strRes() As String = Nothing

        Dim strJgNendoData As String

        Try
            ' 空行の場合はNullで返す
            If NullReplace.NStr(shtDataList(8, ArgRowCnt).Text).Length <= 0 OrElse _
                NullReplace.NStr(shtDataList(9, ArgRowCnt).Text).Length <= 0 OrElse _
                NullReplace.NStr(shtDataList(10, ArgRowCnt).Text).Length <= 0 Then
                ' Returns Nothing when any of the three cells is empty.
                ' ReConstructionKomonsakiInfoDB checks the same three cells before calling.
                GetZaiParentChild = Nothing
                Exit Function
            End If

            strJgNendoData = NullReplace.NStr(shtDataList(8, ArgRowCnt).Text)
            strNaibuIDArr = Split(NullReplace.NStr(shtDataList(9, ArgRowCnt).Text), ",")
            strZaiSanNaibuIDArr = Split(NullReplace.NStr(shtDataList(10, ArgRowCnt).Text), ",")

            ' Produces one entry per comma-separated item of column 9, paired by index with column
            ' 10, with column 8 as the shared first part. Example: "0", "12,15" and "2020,2021"
            ' give {"0_12_2020","0_15_2021"}, with each part trimmed.
            ReDim Preserve strRes(strNaibuIDArr.Length - 1)

            For intCounterK = 0 To strNaibuIDArr.Length - 1
                strRes(intCounterK) = Trim(strJgNendoData) & "_" & _
                    Trim(strNaibuIDArr(intCounterK)) & "_" & _
                    Trim(strZaiSanNaibuIDArr(intCounterK))
            Next intCounterK
            strParentChildInfoRow = strRes
            Return strParentChildInfoRow
        Catch ex As Exception
            PrvObjCommon.PubSubWriteLog(ex, "")
            Throw ex
        End Try


    End Function
#End Region

#Region "前年度課税期情報の取込"
    ''' <summary>
    ''' 前年度課税期情報を取得
    ''' </summary>
    ''' <param name="ArgRowCnt">取得したい行カウント</param>
    ''' <remarks></remarks>
    Public Function GetZennenInfo(ByVal ArgRowCnt As Integer) As String()

        ' Preset so that Nothing is returned when the cancel exception is caught.
        GetZennenInfo = Nothing
        Dim strRes() As String = Nothing
        Dim IntCounterJ As Integer
        Dim IntCounterM As Integer
        Dim ArrStrNaibuIDArr As String()
        Dim ArrStrNaibuIDArr2 As String()

        Try
            ReDim Preserve strRes(0)
            ' The first key is built from columns 6, 11 and 12 of the row. Further keys come from
            ' the subsystem groups.
            strRes(0) = shtDataList(6, ArgRowCnt).Text & "_" & shtDataList(11, ArgRowCnt).Text & "_" & shtDataList(12, ArgRowCnt).Text

            ' Uses the same four-column stepping as ReConstructionKomonsakiInfoDB, but visits
            ' every group up to PrvIntSubSysMaxCol without stopping at an empty one.
            For IntCounterJ = Me.PrvIntSubSysStartCol + 3 To Me.PrvIntSubSysMaxCol Step 4

                ArrStrNaibuIDArr = Split(shtDataList(IntCounterJ - 3, ArgRowCnt).Text, "_")

                For IntCounterM = 0 To strRes.Length - 1

                    ArrStrNaibuIDArr2 = Split(strRes(IntCounterM), "_")

                    ' Keys are unique by first part. A group whose ID prefix already starts a
                    ' collected key adds nothing.
                    If ArrStrNaibuIDArr(0) = ArrStrNaibuIDArr2(0) Then

                        Exit For

                    End If

                    ' A new key is appended only after the last collected key has been compared.
                    ' The For bound was fixed when the loop started, so the added element ends the
                    ' inner loop. Example: with first key "5_a_b", a group with ID "7_3" and
                    ' period "2020～2021" appends "7_2020_2021".
                    If IntCounterM = strRes.Length - 1 Then
                        ' A group with an empty period in column J-1 adds no key.
                        If Trim(shtDataList(IntCounterJ - 1, ArgRowCnt).Text) = "" Then Exit For
                        ArrStrNaibuIDArr2 = Split(shtDataList(IntCounterJ - 1, ArgRowCnt).Text, "～")
                        ReDim Preserve strRes(strRes.Length)
                        strRes(strRes.Length - 1) = ArrStrNaibuIDArr(0) & "_" & ArrStrNaibuIDArr2(0) & "_" & ArrStrNaibuIDArr2(1)
                    End If
                Next

            Next

            GetZennenInfo = strRes

        Catch ex1 As Pap05InvalidOperationException
            PrvStrErrMsg = "CANCEL,PrvFuncSetImportTxtTableData"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
