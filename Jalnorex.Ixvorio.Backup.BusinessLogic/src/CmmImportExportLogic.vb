' Imports backup data from per-table .TXT files into database tables and exports tables to files,
' handing the per-table SQL work to CmmImportExportDac and wrapping each import in one
' transaction. CsvImport walks the ImportData entries and picks where each file is read from: a
' zip uploaded to the cloud, a per-user staging copy, or the original path. Depending on
' ArgZaiChkData, it first deletes existing rows and reorders the files, then imports them one by
' one. CsvImportMyNumber uses the same staging pattern against a second database, with
' chgFileOrder fixing the order of two tables. The export methods call the data access layer and
' turn the resulting file into a ResultData. ReplaceKomonsakiNozeishaKazokuNumberID switches one
' connection between two databases to match family rows to number IDs through GetKmnMyNumberID.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.DataAccess
Imports Jalnorex.Ixvorio.Framework.BusinessLogic
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Holds no fields of its own: every public method creates its own CmmImportExportDac, and the
''' import methods open their own connection and transaction, so calls do not share state through
''' the instance.
''' </summary>
Public Class CmmImportExportLogic


    Inherits BusinessLogicBase

    ''' <summary>
    ''' CSVデータのImportを行う
    ''' </summary>
    ''' <param name="user"></param>
    ''' <param name="ShoriKbn">処理選択区分</param>
    ''' <param name="ImportData"></param>
    ''' <remarks></remarks>
    Public Function CsvImport(ByVal user As UserContextData _
                            , ByVal ShoriKbn As String _
                            , ByVal ImportData As CmmImportInfoCollection _
                            , ByVal ArgZaiChkData As CmmZaimuCheckData _
                            ) As Integer

        ' One data-access instance serves every delete, import, restore and replace call below,
        ' all of them on the same connection and transaction.
        Dim daImportData As New CmmImportExportDac

        ' Counts files handed to an import call, not rows. It is incremented only after that
        ' file's import call returns, and it is the return value.
        Dim ImportCount As Integer = 0

        ' 配信チームCloud対応
        Dim blnSystemConfig As Boolean = (RegUtil.GetSettingString("LocalType", "SystemInfo") = "0" _
                                       Or RegUtil.GetSettingString("LocalType", "SystemInfo") = "4")
        ' blnSystemConfig is true when the LocalType setting is "0" or "4"; blnCloud comes from
        ' isCloud. The staging branch below checks blnCloud first, so the cloud path wins when
        ' both are true.
        Dim blnCloud As Boolean = (New FwkAccessControllerLogic).isCloud(user)

        ' dsNaibu is filled only when MstSwkKbn is "1". dsSwk holds the rows saved by
        ' DeleteSwkData before deletion. dsSwkImportInfo is produced by CsvImportSwk and passed to
        ' every later CsvImportFusen call, so the table that produces it must be imported first.
        Dim dsNaibu As DataSet = Nothing
        Dim dsSwk As DataSet = Nothing
        Dim dsSwkImportInfo As DataSet = Nothing

        ' Declared outside the Try so the Catch blocks can roll back and the Finally can close,
        ' whatever step failed.
        Dim oraCon As SqlClient.SqlConnection = Nothing
        Dim oraTrans As SqlClient.SqlTransaction = Nothing

        '指定されたテーブルのデータをCSVデータで置換える
        Dim tableName As String = Nothing
        ' Shared loop index. Several loops below reuse i, and the Catch blocks read whatever value
        ' the latest loop left in it to pick the entry that failed.
        Dim i As Integer = 0

        Try
            Dim CmmKomonsakiInfoExists As Boolean = False
            ' A non-blank DelKomonsakiID switches to whole-client deletion through
            ' DeleteAllKomonData. It also turns off the per-entry deletions and reordering inside
            ' the main loop.
            If Not ImportData.DelKomonsakiID Is Nothing _
                AndAlso Trim(ImportData.DelKomonsakiID).Length > 0 Then
                CmmKomonsakiInfoExists = True
            End If

            Dim blnCmmData As Boolean = False
            Dim iLen As Integer = ImportData.Count - 1
            ' blnCmmData becomes true as soon as any entry's trimmed, upper-cased SubSystemID is
            ' "CMM". Later it decides whether M_CMMKOMONSAKIINFO goes through CsvImportKmn or the
            ' generic CsvImport.
            For i = 0 To iLen
                If Trim(UCase(ImportData(i).SubSystemID)).Equals("CMM") Then
                    blnCmmData = True
                    Exit For
                End If
            Next


            Dim blnZaimu As Boolean = False
            ' blnZaimu requires both a supplied ArgZaiChkData and a non-blank MstSwkKbn. Every
            ' MstSwkKbn-specific branch below tests it first, so a blank MstSwkKbn falls back to
            ' plain CsvImport.
            If Not ArgZaiChkData Is Nothing _
                AndAlso Trim(ArgZaiChkData.MstSwkKbn).Length > 0 Then
                blnZaimu = True
            End If

            ' Everything from here to the Commit runs in one transaction on the "Pap05DB"
            ' connection, so a failure undoes all deletions and imports. File-system steps such as
            ' staging and the cloud upload are not part of it.
            oraCon = Connection.Create("Pap05DB")

            oraCon.Open()

            oraTrans = oraCon.BeginTransaction()


            ' The table list must be loaded before the loop, because the MstSwkKbn "1" import
            ' branch reads dsNaibu.Tables(0) for every file.
            If blnZaimu = True _
                AndAlso Trim(ArgZaiChkData.MstSwkKbn) = "1" Then
                ' 対象テーブルの一覧を一度DataSetへ
                dsNaibu = daImportData.GetDataListData(oraCon, oraTrans)
            End If

            ' ----- 顧問先ごとのエポックインフォメーションインポートの場合は顧問先固有に使用しているデータを削除する
            If CmmKomonsakiInfoExists Then
                ' The client's data is deleted once, up front, using the ID and ShoriKbn from the
                ' caller.
                daImportData.DeleteAllKomonData(user, ImportData.DelKomonsakiID, ShoriKbn, oraCon, oraTrans)
            Else
                ' When there is neither a client ID nor ArgZaiChkData data, a single general
                ' delete runs with no table list and mode "0". With blnZaimu set, deletion is
                ' deferred to the per-entry Select inside the loop.
                If blnZaimu = False Then
                    daImportData.DeleteKomonData(user, oraCon, oraTrans, Nothing, "", "0", "")
                End If
            End If

            Dim bulkPath As String
            Dim newLocal As String
            ' strMeltLocal is a path prefix. In the cloud case it is stripped from local file
            ' paths to build folder and server names. In the staging case it is the per-user
            ' folder that CreateBulkFile copies into and that is deleted before the commit.
            Dim strMeltLocal As String
            Dim cloudFolPath As String

            If blnCloud Then
                ' Keeps the application path up to the last "\EPAP" (matched case-insensitively)
                ' and appends "\ePAPCloud\COM\RCP\". For "C:\Prog\ePAP\Bin", LastIndexOf gives 7
                ' and Mid(…,1,7) gives "C:\Prog", so the result is "C:\Prog\ePAPCloud\COM\RCP\".
                ' If "\EPAP" is absent, the length is -1 and Mid throws.
                strMeltLocal = Mid(My.Application.Info.DirectoryPath, 1, _
                             UCase(My.Application.Info.DirectoryPath).LastIndexOf("\EPAP")) _
                             & "\ePAPCloud\COM\RCP\"

                Dim tempLocal As String
                Dim zipFilePath As String

                '--一時取込フォルダ作成
                Try
                    '一時フォルダを作成
                    tempLocal = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) _
                               , "JalnorexSoftware\ePAP\Temp\Work\CloudBackup")
                    ' Any earlier CloudBackup folder is wiped first, so the zip holds only this
                    ' call's entries.
                    If Directory.Exists(tempLocal) Then
                        Directory.Delete(tempLocal, True)
                    End If
                    Directory.CreateDirectory(tempLocal)

                    '一時フォルダに顧問先分のデータをコピー
                    For i = 0 To ImportData.Count - 1
                        ' The folder name is the entry's MeltFolPath with the strMeltLocal prefix
                        ' and every backslash removed. strMeltLocal & "K01" gives "K01", but
                        ' strMeltLocal & "A\B" gives "AB", so entries whose stripped paths
                        ' collapse to the same text share one folder.
                        Dim tmpKomonsaki As String = IO.Path.Combine(tempLocal, ImportData(i).MeltFolPath.Replace(strMeltLocal, "").Replace("\", ""))
                        Directory.CreateDirectory(tmpKomonsaki)
                        ' OnlyErrorDialogs lets the copy show a dialog on error, and DoNothing
                        ' makes a cancel there leave the copy incomplete without throwing.
                        My.Computer.FileSystem.CopyDirectory(ImportData(i).MeltFolPath, tmpKomonsaki, FileIO.UIOption.OnlyErrorDialogs, FileIO.UICancelOption.DoNothing)
                    Next

                    '一旦ファイルに出力
                    zipFilePath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) _
                               , "JalnorexSoftware\ePAP\Temp\Work\Komonsaki.ZIP")
                    'ZIPファイル作成
                    Dim fz As New FastZip
                    fz.CreateEmptyDirectories = True
                    fz.RestoreDateTimeOnExtract = True
                    ' Recurse is True and both filters are Nothing, so the whole temporary tree,
                    ' empty folders included, goes into one zip.
                    fz.CreateZip(zipFilePath, tempLocal, True, CStr(Nothing), CStr(Nothing))

                    ' Only Files(0) of the upload response is read. Its FullName becomes
                    ' cloudFolPath, the server-side base for every file path built in the import
                    ' loop.
                    Dim responseInfo As New Jalnorex.EpapCloud.EpapWebapi.Model.FileListModel

                    'クラウドにZipファイルをUP
                    responseInfo = New CloudUtil().ZipFileUpload(user.AuthKey, zipFilePath)

                    '顧問先データパス取得
                    cloudFolPath = responseInfo.Files(0).FullName

                Finally
                    ' Runs whether or not the upload succeeded. If an exception came before the
                    ' paths were assigned, Exists on Nothing returns False and nothing is deleted.
                    If Directory.Exists(tempLocal) Then
                        Directory.Delete(tempLocal, True)
                    End If
                    If File.Exists(zipFilePath) Then
                        File.Delete(zipFilePath)
                    End If
                End Try

            ElseIf blnSystemConfig Then
                ' The ePAPFolder setting is concatenated, not combined, so it must end with a
                ' backslash. newLocal ends with one too, which CreateBulkFile relies on when it
                ' appends a file name.
                bulkPath = RegUtil.GetSettingString("ePAPFolder", "SystemInfo") & "COM\RCP\TMP\"
                ' ----- 汎用ファイル保存先フォルダ作成
                newLocal = bulkPath & user.User.UserID & "\"
                strMeltLocal = newLocal

                ' Only top-level files are removed, not subfolders. Clearing is needed because
                ' CreateBulkFile copies without overwrite and would throw on a leftover file.
                If Not Directory.Exists(newLocal) Then
                    Directory.CreateDirectory(newLocal)
                Else
                    Dim files = Directory.GetFiles(newLocal)

                    '既にファイルがある場合は削除する
                    If Not files Is Nothing Then
                        If files.Length > 0 Then
                            For i = 0 To files.Length - 1
                                File.Delete(files(i))
                            Next
                        End If
                    End If
                End If
            End If

            Dim txtFile() As String
            For i = 0 To ImportData.Count - 1
                Dim ImportDataWork As CmmImportInfoCollection.CmmImportInfo = ImportData(i)

                ' インポートフォルダに対象テーブルのファイルが存在するか調べる
                If Directory.Exists(ImportDataWork.MeltFolPath) Then

                    ' Takes only top-level *.TXT files in whatever order GetFiles returns them.
                    ' The reordering below is what puts the table that must come first at the
                    ' front.
                    txtFile = Directory.GetFiles(ImportDataWork.MeltFolPath, "*.TXT")

                    ' 閉鎖日が指定されている場合は、顧問先マスタ以外の閉鎖データを削除する
                    If blnZaimu = True _
                        AndAlso CmmKomonsakiInfoExists = False Then

                        ' Writes into the caller's user context. The value always comes from the
                        ' first element of ImportData(0).UpdateNaibuID, whichever entry is
                        ' current, and CInt throws if it is not numeric.
                        user.Komonsaki.NaibuID = CInt(ImportData(0).UpdateNaibuID(0))

                        Select Case Trim(ArgZaiChkData.MstSwkKbn)
                            ' Runs once for each entry whose folder exists, with mode "1" and the
                            ' single table name M_CmmKomonsakiInfo.
                            Case "0"
                                ' ----- 指定顧問先の全てのデータを削除する
                                daImportData.DeleteKomonData(user, oraCon, oraTrans, _
                                                               New String() {"M_CmmKomonsakiInfo"}, _
                                                               "Zai", "", "1")

                            ' dsSwk is replaced on every entry. Its tables are consumed one per
                            ' table by CsvImportFusen, and whatever is left is restored by
                            ' RestoreFusen after the loop.
                            Case "1"
                                ' ----- 指定した閉鎖範囲内のデータを削除する

                                ' 付箋データの退避
                                dsSwk = daImportData.DeleteSwkData(user, _
                                                                    ArgZaiChkData.SwkStartNengappi, _
                                                                    ArgZaiChkData.SwkEndNengappi, _
                                                                    ArgZaiChkData.SwkStartKbn, _
                                                                    ArgZaiChkData.SwkEndKbn, _
                                                                    ArgZaiChkData.KessanKbn, _
                                                                    dsNaibu, _
                                                                    ArgZaiChkData.isZaiVerR04Over, _
                                                                    oraCon, oraTrans)

                                ' For isZaiVerR04Over, two tables are deleted and the M_ZAIHISTORY
                                ' file is moved first, because that table is the one CsvImportSwk
                                ' handles in this version.
                                If ArgZaiChkData.isZaiVerR04Over = True Then
                                    ' 申請書書家R04バージョニング適用
                                    ' 仕分伝票データおよび履歴データを削除する
                                    daImportData.DeleteKomonData(user, oraCon, oraTrans, _
                                                                   New String() {"M_ZaiShiwakeDenpyo", "M_ZaiHistory"}, _
                                                                   "Zai", "", "2")


                                    ' 履歴データを先頭にして取込順を入れ替える
                                    Dim txtFileList As New List(Of String)

                                    ' Matching is case-insensitive on the file-name ending, and
                                    ' Take(1) keeps only the first history file. {ShiwakeDenpyo,
                                    ' History, X} becomes {History, ShiwakeDenpyo, X}, and the
                                    ' other files keep their relative order.
                                    txtFileList.AddRange(txtFile.Where(Function(x) x.ToUpper.EndsWith("M_ZAIHISTORY.TXT")).Take(1))
                                    txtFileList.AddRange(txtFile.Where(Function(x) Not x.ToUpper.EndsWith("M_ZAIHISTORY.TXT")).ToList())

                                    '配列変換
                                    txtFile = txtFileList.ToArray()

                                Else
                                    ' 申請書書家R03以前バージョン適用
                                    ' 仕分伝票データを削除する
                                    daImportData.DeleteKomonData(user, oraCon, oraTrans, _
                                                                   New String() {"M_ZaiShiwakeDenpyo"}, _
                                                                   "Zai", "", "2")

                                    '配列取得後退避
                                    Dim txtFileList As New List(Of String)
                                    ' Here every M_ZAISHIWAKEDENPYO match goes first, with no
                                    ' Take(1), followed by the rest in their original order. In
                                    ' this version that table feeds CsvImportSwk and so must
                                    ' produce dsSwkImportInfo before the others import.
                                    Dim od = From f In txtFile
                                             Where f.ToUpper().EndsWith("M_ZAISHIWAKEDENPYO.TXT")


                                    For Each filePath In od
                                        txtFileList.Add(filePath)
                                    Next

                                    Dim other = From f In txtFile
                                                Where Not f.ToUpper().EndsWith("M_ZAISHIWAKEDENPYO.TXT")
                                    For Each filePath In other
                                        txtFileList.Add(filePath)
                                    Next

                                    '配列に戻す
                                    txtFile = txtFileList.ToArray()
                                End If

                        End Select

                    End If


                    ' An entry with no .TXT files skips both the imports and UpdateSwkHojoBumon.
                    If txtFile.Length > 0 Then
                        ' The table name is the file name without extension, and it stays in
                        ' tableName for the error handler to use.
                        For Loop_j As Integer = 0 To txtFile.Length - 1
                            ' テーブル名称を取得
                            tableName = Path.GetFileNameWithoutExtension(txtFile(Loop_j))

                            'Cloud対応
                            If blnCloud Then
                                ' In the cloud, the server path is cloudFolPath plus the local
                                ' path with strMeltLocal removed. For "…\RCP\K01\M_A.TXT" that is
                                ' cloudFolPath\K01\M_A.TXT, which matches the zipped folder when
                                ' the relative folder is one level deep.
                                newLocal = Path.Combine(cloudFolPath, (txtFile(Loop_j).Replace(strMeltLocal, "")))
                            Else
                                '＊クライアントサーバーシステムのみ汎用ファイル作成＊
                                If blnSystemConfig Then
                                    '汎用ファイル作成
                                    newLocal = CreateBulkFile(txtFile(Loop_j), strMeltLocal)
                                Else
                                    ' With neither cloud nor staging, the file is imported from
                                    ' its original path and is not deleted afterwards.
                                    newLocal = txtFile(Loop_j)
                                End If
                            End If
                            If blnZaimu = True Then
                                Select Case Trim(ArgZaiChkData.MstSwkKbn)
                                    ' M_CMMKOMONSAKIINFO uses CsvImportKmn only when no entry is
                                    ' CMM. Otherwise it, like every other table, goes through the
                                    ' generic CsvImport.
                                    Case "0"
                                        ' 顧問先マスタ
                                        If Trim(UCase(tableName)).Equals("M_CMMKOMONSAKIINFO") _
                                            AndAlso blnCmmData = False Then
                                            daImportData.CsvImportKmn(tableName, user.JimushoID, _
                                                                      ImportDataWork.BackupNaibuID, _
                                                                      ImportDataWork.UpdateNaibuID, _
                                                                      newLocal, _
                                                                      oraCon, _
                                                                      oraTrans)
                                        Else
                                            daImportData.CsvImport(ShoriKbn, tableName, user.JimushoID, _
                                                                   ImportDataWork.BackupNaibuID, _
                                                                   ImportDataWork.UpdateNaibuID, _
                                                                   newLocal, _
                                                                   oraCon, _
                                                                   oraTrans)
                                        End If

                                    ' dsNaibu rows are matched on TableName case-insensitively. A
                                    ' match whose Option5 is "2" takes the Fusen route; no match
                                    ' or another value takes plain CsvImport.
                                    Case "1"

                                        '対象テーブルのスキーマ情報取得
                                        Dim SchemaDsFilter = From f In dsNaibu.Tables.Item(0)
                                                             Where f.Field(Of String)("TableName").ToUpper() = tableName.ToUpper()


                                        ' Version-dependent table (M_ZAISHIWAKEDENPYO before R04,
                                        ' M_ZAIHISTORY from R04) goes to CsvImportSwk, which
                                        ' yields dsSwkImportInfo. R04's M_ZAISHIWAKEDENPYO goes to
                                        ' CsvImportFusen with no saved table. Every other table
                                        ' goes to CsvImportFusen with its saved dsSwk table, and
                                        ' then that table is removed. Remove throws
                                        ' ArgumentException if DeleteSwkData returned no table of
                                        ' that name.
                                        If SchemaDsFilter.Count <> 0 AndAlso _
                                      NStr(SchemaDsFilter(0)("Option5")) = "2" Then
                                            ' 取込み対象テーブルが期間指定区分の顧問先なら
                                            If (ArgZaiChkData.isZaiVerR04Over = False AndAlso Trim(UCase(tableName)) = "M_ZAISHIWAKEDENPYO") _
                                                OrElse (ArgZaiChkData.isZaiVerR04Over = True AndAlso Trim(UCase(tableName)) = "M_ZAIHISTORY") Then

                                                ' ----- 付箋領域データの取込
                                                dsSwkImportInfo = _
                                                    daImportData.CsvImportSwk(newLocal, tableName, user.JimushoID, _
                                                                                  ImportDataWork.BackupNaibuID, _
                                                                                  ImportDataWork.UpdateNaibuID, _
                                                                                  oraCon, oraTrans)
                                            Else

                                                ' ----- 通常のデータ取込時に付箋をすり抜ける

                                                If ArgZaiChkData.isZaiVerR04Over = True AndAlso Trim(UCase(tableName)) = "M_ZAISHIWAKEDENPYO" Then
                                                    ' 仕訳伝票が対象の時は直接、付箋列を更新
                                                    daImportData.CsvImportFusen(newLocal, tableName, user.JimushoID, _
                                                                                ImportDataWork.BackupNaibuID, _
                                                                                ImportDataWork.UpdateNaibuID, _
                                                                                Nothing, dsSwkImportInfo, _
                                                                                oraCon, oraTrans)
                                                Else
                                                    ' 上記以外は取込して、付箋列をコピー
                                                    daImportData.CsvImportFusen(newLocal, tableName, user.JimushoID, _
                                                                                ImportDataWork.BackupNaibuID, _
                                                                                ImportDataWork.UpdateNaibuID, _
                                                                                dsSwk.Tables(tableName), dsSwkImportInfo, _
                                                                                oraCon, oraTrans)

                                                    ' トランケート前の付箋データを初期化
                                                    dsSwk.Tables.Remove(tableName)
                                                End If
                                            End If
                                        Else
                                            ' 対象テーブルが期間指定区分の顧問先でない場合(通常取込)
                                            daImportData.CsvImport(ShoriKbn, tableName, user.JimushoID, _
                                               ImportDataWork.BackupNaibuID, _
                                               ImportDataWork.UpdateNaibuID, _
                                               newLocal, _
                                               oraCon, _
                                               oraTrans)

                                        End If

                                End Select
                            Else
                                ' 通常取込処理
                                daImportData.CsvImport(ShoriKbn, tableName, user.JimushoID, _
                                       ImportDataWork.BackupNaibuID, _
                                       ImportDataWork.UpdateNaibuID, _
                                       newLocal, _
                                       oraCon, _
                                       oraTrans)

                            End If

                            '汎用ファイルの削除
                            If blnSystemConfig AndAlso blnCloud = False Then
                                '取込終了後指定フォルダ内のファイルを削除
                                File.Delete(newLocal)
                            End If

                            ' Counted only after the import call and the optional staging-file
                            ' delete both succeed.
                            ImportCount += 1
                        Next

                        ' Runs once per entry that had files. The AndAlso keeps CDbl from seeing a
                        ' blank MstSwkKbn, and SwkWhere stays "" unless MstSwkKbn is 1. It also
                        ' runs when ArgZaiChkData exists but blnZaimu is false.
                        If ArgZaiChkData IsNot Nothing Then
                            Dim SwkWhere As String = ""
                            If blnZaimu AndAlso CDbl(ArgZaiChkData.MstSwkKbn) = 1 Then
                                '指定範囲が年度内(月指定の月数取得)
                                SwkWhere = daImportData.SetSwkTsukiRange(ArgZaiChkData)
                            End If

                            '補助科目、部門の置換を実行する
                            daImportData.UpdateSwkHojoBumon(user.JimushoID _
                                                            , ImportDataWork.UpdateNaibuID _
                                                            , CType(ArgZaiChkData, CmmZaimuCheckData).HojoDS _
                                                            , CType(ArgZaiChkData, CmmZaimuCheckData).BumonDS _
                                                            , SwkWhere, oraCon, oraTrans)
                        End If

                    End If
                End If

                ' Clears only the local reference; the collection entry is unchanged.
                ImportDataWork = Nothing
            Next

            ' トランケート前の付箋データがある場合、付箋を復旧する
            If dsSwk IsNot Nothing Then
                ' Restores only the saved tables that CsvImportFusen did not consume. Because
                ' dsSwk is reassigned per entry, these are the leftovers of the last entry that
                ' ran DeleteSwkData.
                If dsSwk.Tables.Count > 0 Then
                    ' ----- トランケート前の付箋データを復旧する
                    daImportData.RestoreFusen(user.JimushoID, _
                                              dsSwk, _
                                              oraCon, oraTrans)
                End If
            End If

            '一時フォルダ削除
            If blnSystemConfig AndAlso blnCloud = False Then
                ' Recursively removes the whole per-user staging folder, even when no file was
                ' copied into it.
                Dim di As New DirectoryInfo(strMeltLocal)
                di.Delete(True)
            End If


            ' Commits only after every entry, the restore and the folder cleanup have succeeded.
            oraTrans.Commit()

        Catch ex As Pap05DBException
            ' Records which subsystem failed. It prefers the current entry's SubSystemID; once a
            ' loop has left i at ImportData.Count, it takes characters 3–5 of the table name, so
            ' "M_CmmKomonsakiInfo" gives "Cmm". Substring needs a name of at least five
            ' characters.
            If i < ImportData.Count AndAlso ImportData(i).SubSystemID.Trim().Length > 0 Then
                '対象テーブル列よりサブシステムを取得
                ImportData.ErrSubSystemID = ImportData(i).SubSystemID()
            ElseIf tableName IsNot Nothing Then
                ' 対象のSubSystemを取得
                ImportData.ErrSubSystemID = tableName.Substring(2, 3)
            End If

            If oraTrans IsNot Nothing Then oraTrans.Rollback()

            ' Pap05DBException is rethrown as it is, while every other exception type is wrapped
            ' in a new Pap05DBException below.
            Throw ex

        Catch ex As Exception
            If i < ImportData.Count AndAlso ImportData(i).SubSystemID.Trim().Length > 0 Then
                '対象テーブル列よりサブシステムを取得
                ImportData.ErrSubSystemID = ImportData(i).SubSystemID()
            ElseIf tableName IsNot Nothing Then
                ' 対象のSubSystemを取得
                ImportData.ErrSubSystemID = tableName.Substring(2, 3)
            End If

            If oraTrans IsNot Nothing Then oraTrans.Rollback()

            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        Finally
            ' Runs after commit or rollback, so the connection, transaction and table-list DataSet
            ' are released on every path.
            If oraCon IsNot Nothing Then
                oraCon.Close()
                oraCon.Dispose()

            End If

            If oraTrans IsNot Nothing Then
                oraTrans.Dispose()
            End If
            If dsNaibu IsNot Nothing Then
                dsNaibu.Dispose()
            End If

            dsNaibu = Nothing

        End Try

        Return ImportCount

    End Function

#Region "マイ・ナンバー"

    ''' <summary>
    ''' マイ・ナンバー処理の場合CSVデータのImportを行う
    ''' </summary>
    ''' <param name="userContext">ログインユーザ情報</param>
    ''' <param name="komonsakiID">顧問先内部ID</param>
    ''' <param name="UpdNaibuIDList">顧問先内部ID</param>
    ''' <param name="isDataKbnAri">取込データ区分あり</param>
    ''' <param name="txtFileHolderPath">auiファイルが格納されているフォルダパス括弧</param>
    ''' <remarks></remarks>
    Public Function CsvImportMyNumber(ByVal userContext As UserContextData _
                                    , ByVal komonsakiID As String _
                                    , ByVal UpdNaibuIDList As List(Of String) _
                                    , ByVal isDataKbnAri As Boolean _
                                    , ByVal txtFileHolderPath As String _
                                    ) As String
        ' Kept in scope for the whole method because its mNumberShoriID is the return value, read
        ' after the Try.
        Dim importExportDac As New CmmImportExportDac
        Dim ImportCount As Integer = 0

        Dim dbConnection As SqlClient.SqlConnection = Nothing
        Dim transaction As SqlClient.SqlTransaction = Nothing

        '配信チームCloud対応
        Dim strCloudPath As String ' Cloud用一時パス
        Dim zipFilePath As String

        Try
            ' A missing folder makes GetFiles throw, and that exception is wrapped as
            ' Pap05DBException by the Catch. With no files, nothing is opened and the method
            ' returns mNumberShoriID unchanged.
            Dim files() As String = Directory.GetFiles(txtFileHolderPath, "*.txt")
            Dim strTableName As String = String.Empty
            Dim bulkDirectory As String = String.Empty

            ' ファイルが一つでも存在するか。
            If Not files Is Nothing AndAlso files.Length > 0 Then
                '配信チームCloud対応
                Dim blnSystemConfig As Boolean = (RegUtil.GetSettingString("LocalType", "SystemInfo") = "0" _
                                           Or RegUtil.GetSettingString("LocalType", "SystemInfo") = "4")
                Dim blnCloud As Boolean = (New FwkAccessControllerLogic).isCloud(userContext)

                If blnCloud Then

                    Try
                        '一時フォルダを作成
                        strCloudPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) _
                                   , "JalnorexSoftware\ePAP\Temp\Work\CloudBackup")
                        ' The same CloudBackup folder as CsvImport uses is wiped, so the copies
                        ' below never collide and File.Copy needs no overwrite.
                        If Directory.Exists(strCloudPath) Then
                            Directory.Delete(strCloudPath, True)
                        End If
                        Directory.CreateDirectory(strCloudPath)

                        '一時フォルダにファイルをコピー
                        For Each strFilePath As String In files
                            File.Copy(strFilePath, Path.Combine(strCloudPath, New FileInfo(strFilePath).Name))
                        Next

                        '一旦ファイルに出力
                        zipFilePath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) _
                                   , "JalnorexSoftware\ePAP\Temp\Work\Komonsaki.ZIP")
                        'ZIPファイル作成
                        Dim fz As New FastZip
                        fz.CreateEmptyDirectories = True
                        fz.RestoreDateTimeOnExtract = True
                        ' Zips the flat folder of copied files.
                        fz.CreateZip(zipFilePath, strCloudPath, True, CStr(Nothing), CStr(Nothing))

                        Dim responseInfo As New Jalnorex.EpapCloud.EpapWebapi.Model.FileListModel

                        'クラウドにZipファイルをUP
                        responseInfo = New CloudUtil().ZipFileUpload(userContext.AuthKey, zipFilePath)

                        'Cloudサーバーのフォルダパスに変更
                        For i As Integer = 0 To files.Length - 1
                            ' Each array entry is rewritten to the server path: Files(0).FullName
                            ' plus the bare file name, e.g. FullName\M_CmmNumberInfo.txt.
                            files(i) = Path.Combine(responseInfo.Files(0).FullName _
                                       , New FileInfo(files(i)).Name)
                        Next

                    Finally
                        ' If an exception came before the paths were set, Exists on Nothing
                        ' returns False, so cleanup is skipped.
                        If Directory.Exists(strCloudPath) Then
                            Directory.Delete(strCloudPath, True)
                        End If
                        If File.Exists(zipFilePath) Then
                            File.Delete(zipFilePath)
                        End If
                    End Try

                ElseIf blnSystemConfig Then
                    ' Path.Combine is used here, so the ePAPFolder setting needs no trailing
                    ' backslash. Unlike CsvImport, the whole folder, subfolders included, is
                    ' deleted and recreated.
                    bulkDirectory = Path.Combine(RegUtil.GetSettingString("ePAPFolder", "SystemInfo"), "COM\RCP\TMP\" & userContext.User.UserID) & "\"
                    ' ファイルを一時置き場となる汎用ファイル保存先フォルダへ移動する。
                    ' 汎用ファイル保存先フォルダが存在するなら削除する
                    If Directory.Exists(bulkDirectory) Then
                        Directory.Delete(bulkDirectory, True)
                    End If
                    ' 汎用ファイル保存先フォルダを作成する。
                    Directory.CreateDirectory(bulkDirectory)
                    ' 一時置き場となる汎用ファイル保存先フォルダへファイルをコピー
                    For Loop_j As Integer = 0 To files.Length - 1
                        ' Each copy replaces its source in files, so the import and the later
                        ' delete act on the staged copy and the original folder is left untouched.
                        Dim copyFilePath As String = Path.Combine(bulkDirectory, New FileInfo(files(Loop_j)).Name)
                        ' コピーする
                        File.Copy(files(Loop_j), copyFilePath)
                        ' 取り込み対象ファイルのパスを汎用ファイル保存先フォルダのパスへ差し替える。
                        files(Loop_j) = copyFilePath
                    Next
                End If

                ' 準備したデータを元にマイ・ナンバー以外を取り込む
                ' ファイルの取込順序を入れ替え
                files = chgFileOrder(files)

                ' The cloud uses the fixed connection name "nmdb"; otherwise the name comes from
                ' the DataBase registry setting.
                If blnCloud Then
                    dbConnection = Connection.Create("nmdb")
                Else
                    dbConnection = Connection.Create(RegUtil.GetSettingString("DataBase", "\DataBase\NMDB"))
                End If

                dbConnection.Open()

                transaction = dbConnection.BeginTransaction()

                For Loop_j As Integer = 0 To files.Length - 1
                    strTableName = Path.GetFileNameWithoutExtension(files(Loop_j))

                    ' マイ・ナンバー処理をインポートする
                    importExportDac.CsvImportMyNumber(userContext, _
                                                        strTableName, _
                                                        komonsakiID, _
                                                        files(Loop_j), _
                                                        isDataKbnAri, _
                                                        dbConnection, transaction)
                    'Cloud対応
                    '汎用ファイルの削除(クラウドはまだ)
                    If blnSystemConfig AndAlso blnCloud = False Then
                        ' 取込終了後汎用ファイルを削除
                        File.Delete(files(Loop_j))
                    End If

                    ' One count per file, but the method returns mNumberShoriID, so this counter
                    ' is not part of the result.
                    ImportCount += 1

                Next
                ' Every file is imported in this one transaction, so a failure on any file rolls
                ' all of them back.
                transaction.Commit()

            End If

        Catch ex As Exception

            If transaction IsNot Nothing Then transaction.Rollback()

            Throw New Pap05DBException("データベースアクセス時にエラーが発生しました。", ex)

        Finally
            ' Dispose of the transaction comes before the connection is closed, and both run
            ' whether or not the commit happened.
            If transaction IsNot Nothing Then
                transaction.Dispose()
            End If
            If dbConnection IsNot Nothing Then
                dbConnection.Close()
                dbConnection.Dispose()
            End If
        End Try

        ' マイ・ナンバーの処理IDを戻り値にする
        Return importExportDac.mNumberShoriID
    End Function

    ''' <summary>
    ''' 対象フォルダ内のファイルを調査し、ファイルの取込順を入れ替える
    ''' </summary>
    ''' <param name="dirFiles">ファイルの配列</param>
    ''' <remarks></remarks>
    Private Function chgFileOrder(ByVal dirFiles() As String) As String()
        ' -1 means not found. If two paths share a table name, the later index wins.
        Dim iNumInfo As Integer = -1
        Dim iNumBasic As Integer = -1

        Dim idx As Integer

        For idx = 0 To dirFiles.Length - 1
            ' Compares the upper-cased file name without extension, so case and extension do not
            ' matter.
            Select Case Path.GetFileNameWithoutExtension(dirFiles(idx)).ToUpper()
                Case "M_CMMNUMBERBASICINFO"
                    iNumBasic = idx
                Case "M_CMMNUMBERINFO"
                    iNumInfo = idx
                Case Else

            End Select
        Next

        ' マイナンバー基本情報の方が番号情報より前にある場合、入れ替える（番号情報を先に取り込む）
        If iNumBasic >= 0 AndAlso iNumInfo >= 0 AndAlso iNumBasic < iNumInfo Then
            Dim strTemp As String = dirFiles(iNumBasic)
            dirFiles(iNumBasic) = dirFiles(iNumInfo)
            dirFiles(iNumInfo) = strTemp
        End If

        Return dirFiles
    End Function

#End Region

    ''' <summary>
    ''' CSVのExportを行う
    ''' </summary>
    ''' <param name="user"></param>
    ''' <param name="tableName"></param>
    ''' <param name="naibuID"></param>
    ''' <param name="fileName"></param>
    ''' <remarks></remarks>
    Public Function CsvExport(ByVal user As UserContextData _
                            , ByVal ShoriKbn As String _
                            , ByVal tableName As String _
                            , ByVal naibuID() As String _
                            , ByVal fileName As String _
                            ) As ResultData

        ' The DAC export runs before the Try, so its exceptions reach the caller directly. The Try
        ' and its Catch blocks cover only the file check.
        Dim daImportData As New CmmImportExportDac
        Dim result As New ResultData

        daImportData.CsvExport(ShoriKbn, tableName, user.JimushoID, naibuID, fileName)

        Try
            Dim fi As FileInfo = New FileInfo(fileName)
            ' Code 1 means no file was written. A zero-length file is deleted but still reports
            ' Code 0, so callers cannot use Code 0 to assume a file exists.
            If Not fi.Exists Then
                ' ----- ファイルが存在しない場合
                result.Code = 1
                result.Message = "ファイルが存在しません。"
                Exit Try
            End If
            ' ----- ファイルサイズが0バイトならファイル削除
            If fi.Length = 0 Then
                fi.Delete()
            End If
            ' ----- ファイル存在OK
            result.Code = 0
            result.Message = "正常。"

        Catch ex As SqlClient.SqlException
            ' ----- DBエラー
            result.Code = 1
            result.Message = "データベースアクセス時にエラーが発生しました。"

        Catch ex As Exception
            ' ----- その他エラー
            result.Code = 1
            result.Message = "データエクスポート時にエラーが発生しました。"

        End Try

        Return result

    End Function

    ''' <summary>
    ''' マイ・ナンバーのデータのCSV書き込み
    ''' </summary>
    ''' <param name="user">ユーザー情報</param>
    ''' <param name="tableName">対象テーブル名</param>
    ''' <param name="komonsakiID">顧問先ID</param>
    ''' <param name="fileName">保存先ファイル名</param>
    ''' <param name="dataKbn">該当データ対象区分</param>
    ''' <remarks></remarks>
    Public Function CsvExportMyNumber(ByVal user As UserContextData _
                                    , ByVal tableName As String _
                                    , ByVal komonsakiID() As String _
                                    , ByVal fileName As String _
                                    , ByVal dataKbn() As String _
                                    ) As ResultData

        Dim daImportData As New CmmImportExportDac
        Dim result As New ResultData

        ' As in CsvExport, this call sits outside the Try, so its exceptions propagate instead of
        ' becoming Code 1.
        daImportData.CsvExportMyNumber(tableName, user.JimushoID, komonsakiID, fileName, dataKbn)

        Try
            Dim fi As FileInfo = New FileInfo(fileName)
            If Not fi.Exists Then
                ' ----- ファイルが存在しない場合
                result.Code = 1
                result.Message = "ファイルが存在しません。"
                Exit Try
            End If
            ' ----- ファイルサイズが0バイトならファイル削除
            If fi.Length = 0 Then
                fi.Delete()
            End If
            ' ----- ファイル存在OK
            result.Code = 0
            result.Message = "正常。"

        Catch ex As SqlClient.SqlException
            ' ----- DBエラー
            result.Code = 1
            result.Message = "データベースアクセス時にエラーが発生しました。"

        Catch ex As Exception
            ' ----- その他エラー
            result.Code = 1
            result.Message = "データエクスポート時にエラーが発生しました。"

        End Try

        Return result

    End Function

    ''' <summary>
    ''' 素のCSVが格納されているフォルダから汎用ファイル保存先へファイルをコピーし、パスを返す
    ''' </summary>
    ''' <param name="SourceFilePath">元ファイルのパス</param>
    ''' <param name="BulkFolPath">汎用ファイルのパス</param>
    ''' <remarks></remarks>
    Private Function CreateBulkFile(ByVal SourceFilePath As String, ByVal BulkFolPath As String) As String
        Dim result As String

        Dim work As New FileInfo(SourceFilePath)
        ' Plain concatenation, so BulkFolPath must end with a backslash; the staging folder built
        ' in CsvImport does.
        result = BulkFolPath & work.Name

        ' CSV格納フォルダ内のCSVファイルを汎用ファイル保存先フォルダへコピー
        work.CopyTo(result)

        ' チェック
        If Not File.Exists(result) Then
            ' CopyTo without overwrite throws if the target exists. This check turns a copy that
            ' produced no file into a Pap05DBException.
            Throw New Pap05DBException("復旧するデータが存在しません。", New Exception)
        End If

        Return result
    End Function

    Public Sub ReplaceKomonsakiNozeishaKazokuNumberID(ByVal userContext As UserContextData)
        Dim fwkAC As New FwkAccessControllerLogic
        Dim cmmExDac As New CmmImportExportDac
        Dim pap05dbName As String = String.Empty
        Dim nmdbName As String = String.Empty
        ' The database names come from ServerConfiguration in the cloud and from registry settings
        ' otherwise. Both databases are later reached through one connection with ChangeDatabase,
        ' so they must be on the same server.
        If fwkAC.isCloud(userContext) Then
            pap05dbName = ServerConfiguration.Instance.Pap05DBName
            nmdbName = ServerConfiguration.Instance.NMDBName
        Else
            pap05dbName = RegUtil.GetSettingString("DataBase", "\DataBase\Pap05DB")
            nmdbName = RegUtil.GetSettingString("DataBase", "\DataBase\NMDB")
        End If

        Dim numberExDac As New MyNumberUtilDac
        Dim fwk As New FwkKomonsakiUtilLogic

        ' One connection and one transaction cover both databases, so the group lookup, number
        ' lookups and every update commit or roll back together.
        Dim dbConnection As SqlClient.SqlConnection = Connection.Create("Pap05DB")
        Dim transaction As SqlClient.SqlTransaction = Nothing

        Try
            dbConnection.Open()
            transaction = dbConnection.BeginTransaction
            dbConnection.ChangeDatabase(pap05dbName)

            '顧問先内部IDから選択顧問先の顧問先グループを取得
            Dim groupList As KomonsakiGroupListCollection = fwk.GetKomonsakiGroupListWithConnection(userContext _
                                                                 , userContext.Komonsaki.NaibuID _
                                                                 , dbConnection _
                                                                 , transaction)
            'マイナンバー基本情報、番号情報取得
            dbConnection.ChangeDatabase(nmdbName)
            ' The number data is loaded once and reused to match the family rows of every group
            ' member.
            Dim dsNumberInfo As DataSet = numberExDac.GetCmmNumberInfo(userContext, dbConnection, transaction)

            Dim groupInfo As KomonsakiGroupList
            Dim row As DataRow
            Dim numberID As Integer

            '顧問先グループ情報ループ
            For loopKomonsaki As Integer = 0 To groupList.Count - 1
                ' Each group member's family rows are loaded, matched and written back separately,
                ' and all of them are inside the one transaction.
                groupInfo = groupList.GetKomonsakiGroupListData(loopKomonsaki)
                '納税者家族情報取得
                dbConnection.ChangeDatabase(pap05dbName)
                Dim dsNozei As DataSet = cmmExDac.GetKomonsakiNozeishaKazoku(dbConnection, transaction, userContext.JimushoID, groupInfo.NaibuID)
                '納税者家族情報ループ
                For Each row In dsNozei.Tables(0).Rows
                    '納税者家族名称と続柄から有効なマイ・ナンバー基本情報IDを調べる
                    numberID = GetKmnMyNumberID(NStr(row("KazokuName")), NStr(row("Tsudukigara")), dsNumberInfo)
                    ' Every row is overwritten, including with 0 when no unique match is found, so
                    ' a stored NumberID is cleared when the name no longer matches.
                    row("NumberID") = numberID
                Next

                dbConnection.ChangeDatabase(pap05dbName)
                ' Writes back the whole modified DataSet for this group member.
                cmmExDac.UpdateKomonsakiNozeishaKazokuNumberID(dbConnection, transaction, dsNozei)
            Next

            transaction.Commit()

        Catch ex As Exception
            If transaction IsNot Nothing Then transaction.Rollback()
            Throw ex
        Finally
            If transaction IsNot Nothing Then
                transaction.Dispose()
            End If
            ' Dispose closes the connection, whether or not the commit happened.
            If dbConnection IsNot Nothing Then
                dbConnection.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 家族の区分、名称からマイ・ナンバーIDを取得する
    ''' </summary>
    ''' <param name="name"></param>
    ''' <param name="tsudukigara"></param>
    ''' <param name="numberInfoDs"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKmnMyNumberID(ByVal name As String, ByVal tsudukigara As String, ByVal numberInfoDs As DataSet) As Integer
        ' 0 is the result for no match, for an ambiguous match and for the default.
        Dim result As Integer = 0
        Dim dataKbn As Integer = 0

        ' Self maps to DataKubun 9, wife or husband maps to 1, and any other relation, including
        ' blank, maps to 2.
        Select Case tsudukigara
            Case "本人"
                dataKbn = 9
            Case "妻", "夫"
                dataKbn = 1
            Case Else
                dataKbn = 2
        End Select

        Try

            Dim rowList As New List(Of DataRow)

            ' Only NumberShoriID 'Kmn' rows of the chosen DataKubun are read. Names are compared
            ' after RemoveSpace, upper-casing and StrConv to wide characters, so "taro" and "ＴＡＲＯ"
            ' compare equal.
            For Each row As DataRow In numberInfoDs.Tables("M_CmmNumberInfo").Select("NumberShoriID='Kmn' AND DataKubun=" & dataKbn)
                If StrConv(RemoveSpace(NStr(row("Name"))).ToUpper(), VbStrConv.Wide) _
                    <> StrConv(RemoveSpace(name).ToUpper(), VbStrConv.Wide) Then Continue For
                rowList.Add(row)
            Next

            'マイナンバー基本情報を元に取得できる番号IDを取得
            Select Case rowList.Count
                Case 0
                    result = 0
                Case 1
                    result = NInt(rowList(0)("NumberID"))
                Case Else
                    result = 0
            End Select

        Catch ex As Exception
            Throw New Pap05Exception("マイナンバー設定状態チェック時にエラーが発生しました。", ex)
        End Try

        Return result
    End Function
End Class
