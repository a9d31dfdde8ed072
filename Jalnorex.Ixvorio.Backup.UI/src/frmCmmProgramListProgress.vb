' Runs a program backup, restore or delete for a list of subsystems, one grid row per subsystem
' and data version, while a progress dialog runs on a second thread. Load reads the processing
' kind, the work list and the drive from the shared ProgramBackupDataHolder, sorts the list and
' fills the grid. The first Activated event then runs the chosen operation once. Later steps read
' each row's ID, version and names back from grid columns 1 to 7. Backups zip program DLLs, form
' files, help files and exported table text under PAPBACK\PROGRAM; restores unzip and re-import
' them; deletes remove them. Failures append a line to a situation text file and turn the row red,
' and the holder's Status carries the outcome out of the form.
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI.UIUtil
Imports Framework.Library.CSV
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports System.Threading
Imports System.ComponentModel

''' <summary>
''' プログラムの一覧・進捗
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("10.6.0")> _
Public Class frmCmmProgramListProgress
    Inherits FormBase

    Private WithEvents SheetController As JalnorexSheetController

    ''' <summary>
    ''' Work list as sorted by Load; element i always matches grid row i, so the operation loops
    ''' read the same subsystem from the array or from the grid.
    ''' </summary>
    Dim m_subsystem() As ProgramBackupDataHolder.ProgramBackupDataHolderStruct     ' サブシステム構造体
    ''' <summary>
    ''' Holds "BACKUP", "RESTORE" or "DELETE". Activated, FilePressMelt and PressMeltCmmPGAPP
    ''' compare it exactly; only PrvSubErrMsg trims and upper-cases it first.
    ''' </summary>
    Dim m_shorikbn As String        ' 処理区分
    ''' <summary>
    ''' Each operation sets this to 1 when it starts and back to 0 only if the holder's Status is
    ''' still 0 at its end. F12 maps it onto Status, and the catch blocks in Activated overwrite it.
    ''' </summary>
    Dim m_endkbn As Integer
    ''' <summary>
    ''' Set to 0 at the end of Load and to 1 on the first Activated, so the operation starts only
    ''' once.
    ''' </summary>
    Dim m_runflg As Integer
    ''' <summary>
    ''' Drive the operation works on. For a backup to a drive that is not a fixed disk, Load
    ''' replaces it with the install drive so that archives are built locally first.
    ''' </summary>
    Dim m_backupdrive As String
    ''' <summary>
    ''' Drive exactly as handed in, kept unchanged so that the backup history records the media the
    ''' user chose.
    ''' </summary>
    Dim m_backup As String
    ''' <summary>
    ''' Final destination when backups are staged: the original non-fixed drive, which ChkBackupSaki
    ''' checks before every copy.
    ''' </summary>
    Dim m_copydrive As String
    ''' <summary>
    ''' Japanese label for the drive type, written into every history record.
    ''' </summary>
    Dim m_driveKind As String
    ''' <summary>
    ''' Raw GetDriveType code; 3 means fixed disk, and any other value makes a backup copy its
    ''' archives on to m_copydrive.
    ''' </summary>
    Dim m_driveKindNumber As Integer
    ''' <summary>
    ''' Install folder read from the settings; its first two characters are used as a drive, such as
    ''' "C:".
    ''' </summary>
    Dim m_install_path As String
    Private Const REGULARPATH As String = "SOFTWARE\JalnorexSoftware\ePap"
    ''' <summary>
    ''' True only for a backup whose drive is not a fixed disk; archives then go to PAPBACK\PRESS
    ''' under the install path before being copied.
    ''' </summary>
    Dim IsDriveChanged As Boolean = False

    Private CmmProgramListProgressLogic As New CmmProgramListProgressLogicGW
    Private PrvObjCommon As New CmmCommon()

    ''' <summary>
    ''' Set when Load fails, so that Activated does nothing while the form closes.
    ''' </summary>
    Private m_loaderror As Boolean = False
    ''' <summary>
    ''' Worker thread that animates the progress dialog; the UI thread writes
    ''' PrvObjEsmPrgDlog.Message and the worker polls it.
    ''' </summary>
    Private PrvObjThread As Threading.Thread     'スレッド
    Private PrvObjEsmPrgDlog As JalnorexProgressDialog     'メッセージ表示用
    ''' <summary>
    ''' The Closing handler cancels every close request until this is True.
    ''' </summary>
    Private m_EndFlg As Boolean = False
    ''' <summary>ドライブの種類を取得するAPI</summary>
    Private Declare Auto Function GetDriveType Lib "KERNEL32.DLL" _
        (ByVal nDrive As String) As Integer

    ''' <summary>
    ''' Form_Loadイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmCmmProgressSituation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any failure while filling the grid ends the form with Status 2 before an operation can
        ' start.
        Try

            m_install_path = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")
            m_shorikbn = CType(DataHolder, ProgramBackupDataHolder).ShoriKbn        ' 処理区分
            m_subsystem = CType(DataHolder, ProgramBackupDataHolder).SubSystem      ' サブシステム構造体
            ' The list is sorted before the grid is sized, so grid row order equals array order.
            m_subsystem = PrvFuncSortProgramList(m_subsystem)
            m_backupdrive = CType(DataHolder, ProgramBackupDataHolder).BackupDrive  'バックアップ媒体などのドライブ情報取得
            ' m_backupdrive may be swapped below; this copy keeps the drive the user chose.
            m_backup = m_backupdrive
            Dim idx As Integer
            m_loaderror = False

            ' With no drive given, no drive type is read; m_driveKind stays Nothing and
            ' m_driveKindNumber stays 0.
            If m_backupdrive = Nothing Then
                m_backupdrive = ""
            Else
                m_driveKindNumber = GetDriveType(m_backupdrive)
                ' Maps the GetDriveType codes 0 to 6 to labels; any other code leaves m_driveKind
                ' unchanged.
                Select Case m_driveKindNumber
                    Case 0
                        m_driveKind = "不明なドライブ"
                    Case 1
                        m_driveKind = "ルートディレクトリが存在しません"
                    Case 2
                        m_driveKind = "リムーバブルディスク"
                    Case 3
                        m_driveKind = "固定ディスク"
                    Case 4
                        m_driveKind = "ネットワークドライブ"
                    Case 5
                        m_driveKind = "CD-ROMドライブ"
                    Case 6
                        m_driveKind = "RAMドライブ"
                End Select
                ' Example: a backup to removable drive "E:" with install path "C:\App\" sets
                ' m_copydrive to "E:" and m_backupdrive to "C:", and later steps then stage under
                ' C:.
                If m_driveKindNumber <> 3 And m_shorikbn = "BACKUP" Then
                    m_copydrive = m_backupdrive
                    m_backupdrive = m_install_path.Substring(0, 2)
                    IsDriveChanged = True
                End If
            End If

            '### 2016-04-28 専一呼び出し標準装備制御 Start
            shtProgramList.Rows.SetAllRowsHeight(21)
            '### 2016-04-28 専一呼び出し標準装備制御 End

            'シート表示設定
            shtProgramList.MaxRows = m_subsystem.Length
            ' Column use: 0 is the done mark, 1 the name, 2 the display version with the revision
            ' in brackets, 3 the era date of the data version, 4 the subsystem ID, 5 the raw data
            ' version, 6 the display version and 7 the revision.
            shtProgramList.MaxColumns = 8

            Dim du As New DateUtil

            For idx = 0 To m_subsystem.Length - 1

                ' One system lookup per row. Rows(0) throws if the lookup returns no row, and the
                ' catch then closes the form.
                Dim SysResult As FwkVersionSystemData = CmmProgramListProgressLogic.GetFwkVersionSystemLogic(UserContext, m_subsystem(idx).SubSystemID, m_subsystem(idx).DataVersion)
                Dim drow As DataRow = SysResult.SystemListDs.Tables("SystemListDs").Rows(0)

                '1列目(チェック欄) を設定する。
                shtProgramList.Item(0, idx).Value = ""

                'サブシステム名称を対象データから取得する
                shtProgramList.Item(1, idx).Value = NullReplace.NStr(drow("SubSystemName"))

                'プログラム版数を対象データから取得する
                shtProgramList.Item(2, idx).Value = NullReplace.NStr(drow("DisplayVersion")) & "(" & NullReplace.NStr(drow("Revision")) & ")"

                ' Version 0 marks data with no year, and such rows show a blank date. Otherwise a
                ' version such as "2015" is passed on as "2015/01/01" with format 1.
                If CDbl(m_subsystem(idx).DataVersion) = 0 Then
                    shtProgramList.Item(3, idx).Value = ""
                Else
                    shtProgramList.Item(3, idx).Value = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(m_subsystem(idx).DataVersion & "/01/01"), 1)
                End If

                ' SubSystemID
                shtProgramList.Item(4, idx).Value = m_subsystem(idx).SubSystemID


                ' Column 5 keeps the version as text; later steps treat "0" as no version and
                ' leave it out of file names.
                shtProgramList.Item(5, idx).Value = NullReplace.NStr(CObj(m_subsystem(idx).DataVersion))

                shtProgramList.Item(6, idx).Value = NullReplace.NStr(drow("DisplayVersion"))
                shtProgramList.Item(7, idx).Value = NullReplace.NStr(drow("Revision"))

            Next

            ' Borders cover only columns A to D; for example, five rows give "A1:D5".
            Dim col As String = "A1:D" & m_subsystem.Length

            shtProgramList.SetBorder(New Range(col), New BorderLine(Color.Black, BorderLineStyle.Thin), Borders.All)

            ' Each of the first four columns takes the font of its first cell.
            shtProgramList.Columns(0).Font = shtProgramList(0, 0).Font
            shtProgramList.Columns(0).AlignHorizontal = AlignHorizontal.Center
            shtProgramList.Columns(1).Font = shtProgramList(1, 0).Font
            shtProgramList.Columns(1).AlignHorizontal = AlignHorizontal.General
            shtProgramList.Columns(2).Font = shtProgramList(2, 0).Font
            shtProgramList.Columns(2).AlignHorizontal = AlignHorizontal.Center
            shtProgramList.Columns(3).Font = shtProgramList(3, 0).Font
            shtProgramList.Columns(3).AlignHorizontal = AlignHorizontal.Center

            ' Arms the one-time start in Activated; it is reached only if the whole load
            ' succeeded.
            m_runflg = 0

        Catch oExcept As Exception

            m_loaderror = True
            '"処理中にエラーが発生しました。"
            ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(oExcept, "")
            oExcept = Nothing
            ' Status 2 marks a failed run for whoever reads the holder. m_EndFlg lets the
            ' following Close pass the Closing handler.
            CType(DataHolder, ProgramBackupDataHolder).Status = 2
            m_EndFlg = True
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' ArgStrSubSysCode順にソートする処理
    ''' </summary>
    ''' <param name="ArgObjSubSys">サブシステム構造体の配列</param>
    ''' <returns>サブシステム構造体の配列</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncSortProgramList(ByVal ArgObjSubSys() As ProgramBackupDataHolder.ProgramBackupDataHolderStruct) As ProgramBackupDataHolder.ProgramBackupDataHolderStruct()

        ' Reorders the array in place by a numeric key and returns the same array.
        Dim intLoops As Integer
        Dim IdxSub As Integer

        ' The work arrays are sized from m_subsystem. Load assigns it from the same array just
        ' before this call, so the lengths match ArgObjSubSys.
        Dim arrInt(m_subsystem.Length - 1) As Integer
        Dim arrBasInt(m_subsystem.Length - 1) As Integer
        Dim arrStr() As String
        Dim arrBack(m_subsystem.Length - 1) As String

        'サブシステムをテーブルのソート順に整列
        For intLoops = 0 To ArgObjSubSys.Length - 1
            ' The key is DataVersion times 1000 plus the subsystem rank, or 900 plus the rank for
            ' version 0. Example: "2015" with ZAI gives 2015012, "2015" with SZK gives 2015000,
            ' and version 0 with ZAI gives 912. After the descending sort, dated rows come first,
            ' newest year first, and within a year ZAI leads and SZK ends.
            If Val(ArgObjSubSys(intLoops).DataVersion) = 0 Then
                arrInt(intLoops) = 900
            Else
                arrInt(intLoops) = CInt(Val(ArgObjSubSys(intLoops).DataVersion) * 1000)
            End If
            arrInt(intLoops) += PrvFuncChgSubSysNum(ArgObjSubSys(intLoops).SubSystemID)
            arrBasInt(intLoops) = arrInt(intLoops)
        Next intLoops

        ' An ascending sort followed by a reverse gives descending key order.
        Array.Sort(arrInt)
        Array.Reverse(arrInt)

        ' Each sorted key is mapped back to the first unused original entry with the same key and carried
        ' as "ID_DataVersion", e.g. "ZAI_2015".
        For intLoops = 0 To arrInt.Length - 1
            For IdxSub = 0 To arrBasInt.Length - 1
                If arrInt(intLoops) = arrBasInt(IdxSub) Then
                    arrBack(intLoops) = ArgObjSubSys(IdxSub).SubSystemID
                    arrBack(intLoops) &= "_" & ArgObjSubSys(IdxSub).DataVersion
                    ' Ranks and versions are never negative, so no real key can equal
                    ' Integer.MinValue, and a used entry cannot match again.
                    arrBasInt(IdxSub) = Integer.MinValue
                    Exit For
                End If
            Next IdxSub
        Next intLoops

        For intLoops = 0 To arrBack.Length - 1
            ' Splits the "ID_version" pair back into its two parts; only these two fields are
            ' written at each position of the passed array.
            arrStr = Split(arrBack(intLoops), "_")
            ArgObjSubSys(intLoops).SubSystemID = arrStr(0)
            ArgObjSubSys(intLoops).DataVersion = arrStr(1)
        Next intLoops

        Return ArgObjSubSys

    End Function

    ''' <summary>プログラムの一覧表示を数値に変換するメソッド</summary>
    ''' <param name="ArgStrSubSysCode">対象サブシステムコード</param>
    ''' <returns>変換数値</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncChgSubSysNum(ByVal ArgStrSubSysCode As String) As Integer

        ' Ranks subsystem codes for the sort, trimmed and case-insensitive. A code that is not
        ' listed falls through and the function returns 0, the same rank as SZK.
        Select Case Trim(UCase(ArgStrSubSysCode))
            Case "ZAI"
                Return 12
            Case "GSK"
                Return 11
            Case "HTS"
                Return 10
            Case "KUS"
                Return 9
            Case "JGS"
                Return 8
            Case "HTT"
                Return 7
            Case "KOJ"
                Return 6
            Case "KKT"
                Return 5
            Case "SHZ"
                Return 4
            Case "NEN"
                Return 3
            Case "HCS"
                Return 2
            Case "NKY"
                Return 1
            Case "SZK"
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' シートをクリックした時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub shtProgramList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles shtProgramList.Click
        '-------------------------------------------------------------------------------
        'シートをクリックした時の処理
        '-------------------------------------------------------------------------------
        If HelpController.Instance.IsItemHelp = True Then

            '項目ヘルプであれば
            shtProgramList.Controller.ShowCellHelp("shtProgramList")  '呼び出し元スプレッドシートの任意のセルをクリック

        End If

    End Sub

    ''' <summary>
    ''' F12 sets Status 0 if the last run finished (m_endkbn 0) and 1 otherwise. The Closing handler
    ''' still cancels the close unless m_EndFlg is set.
    ''' </summary>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
        If m_endkbn = 0 Then
            CType(DataHolder, ProgramBackupDataHolder).Status = 0
        Else
            CType(DataHolder, ProgramBackupDataHolder).Status = 1
        End If
        Me.Close()
    End Sub

    Private Sub frmCmmProgramListProgress_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If m_loaderror = True Then
            Exit Sub
        End If

        Try
            ' Activated fires on every return of focus, for example after a message box. The flag
            ' keeps the operation from starting again.
            If m_runflg = 0 Then
                m_runflg = 1
                ' The dialog thread is started before the operation so that the first Message
                ' written has a dialog to show it.
                PrvSubStartProgressThread()
                If m_shorikbn = "BACKUP" Then

                    ProgramListBackup()

                End If
                If m_shorikbn = "RESTORE" Then

                    ProgramListRestore()

                End If
                If m_shorikbn = "DELETE" Then

                    ProgramListDelete()

                End If
                ' Closes the dialog on success; both catch blocks do the same before anything
                ' else.
                PrvSubClsoeProgressThread()
            End If

        Catch oExcept As Pap05InvalidOperationException

            ' ChkBackupSaki throws this exception when the user cancels the media prompt. It ends
            ' the run with Status 1 and no error message.
            PrvSubClsoeProgressThread()
            CType(DataHolder, ProgramBackupDataHolder).Status = 1
            m_endkbn = 1

        Catch oExcept As Exception

            PrvSubClsoeProgressThread()
            '"処理中にエラーが発生しました。"
            ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(oExcept, "")
            oExcept = Nothing
            CType(DataHolder, ProgramBackupDataHolder).Status = 2
            m_endkbn = 0

        End Try
        ' Reached after success and after both kinds of failure, so the form always closes after
        ' its single run.
        m_EndFlg = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Builds the Japanese message for an error code and appends it to the situation file with the
    ''' row's name (column 1) and data version (column 5), then paints the row red. Codes: 1 source
    ''' folder missing, 2 destination folder missing, 3 target file missing, 4 archive step failed,
    ''' 41 backup without the version marker, 5 exception, 6 to 9 table text export or import
    ''' failures.
    ''' </summary>
    Private Sub PrvSubErrMsg(ByVal ArgIntErrNum As Integer, _
                             ByVal ArgStrErrMsg As String, _
                             ByVal ArgIntRow As Integer)

        Dim errmsg As String
        Dim shorikbn As String

        ' Picks the label for the operation kind; it becomes the subject of most messages.
        Select Case Trim(UCase(m_shorikbn))
            Case Trim(UCase("BACKUP"))
                shorikbn = "バックアップ"
            Case Trim(UCase("RESTORE"))
                shorikbn = "復旧"
            Case Trim(UCase("DELETE"))
                shorikbn = "削除"
        End Select

        Select Case ArgIntErrNum

            Case 1
                errmsg = shorikbn & "の対象となるデータが保管されているフォルダが存在しません。[" & ArgStrErrMsg & "]"
            Case 2
                'バックアップ先のフォルダが存在しません。
                errmsg = shorikbn & "先のフォルダが存在しません。[" & ArgStrErrMsg & "]"
            Case 3
                errmsg = shorikbn & "対象のファイルが存在しません。[" & ArgStrErrMsg & "]"
            Case 4
                errmsg = shorikbn & "に失敗しました。[" & ArgStrErrMsg & "]"
            Case 41
                errmsg = "2014年10月サービスパック以前のバックアップデータのため復旧できません。[" & ArgStrErrMsg & "]"

            Case 5
                errmsg = shorikbn & "中にエラーが発生しました。"
            Case 6
                errmsg = "TXTファイルのエクスポート処理に失敗しました。"
            Case 7
                errmsg = "エクスポートするテーブルが存在しません。"
            Case 8
                errmsg = "インポートするTXTファイルが存在しません。"
            Case 9
                errmsg = "TXTファイルのインポート処理に失敗しました。"
        End Select

        ' ArgStrErrMsg is the path or name added in brackets; for example, code 3 with
        ' "PGZAIAPP.ZIP" ends the message with "[PGZAIAPP.ZIP]".
        Call ProgramListSituationCreate(errmsg, CType(shtProgramList.Item(1, ArgIntRow).Value, String), CType(shtProgramList.Item(5, ArgIntRow).Value, String))
        shtProgramList.Rows(ArgIntRow).BackColor = Color.Red

    End Sub

    ''' <summary>
    ''' プログラム情報一覧のバックアップ処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ProgramListBackup() As Integer

        Dim FwkSaibanLogic As New FwkSaibanLogicGW
        Dim inputFolder, inputFile, outFolder, dir As String
        Dim stxtFileNameAP, inputSpecFolder As String
        Dim intResult As Integer
        Dim i, j As Integer
        Dim ArrFName() As String
        Dim CopyBackduppathPrograme, CopyBackduppathForm, CopyBackduppathPressCMMPG As String
        Dim SubSysID() As String = Nothing
        ' m_endkbn stays 1 unless the whole backup ends with Status still 0.
        m_endkbn = 1

        ' プログラムテーブルから件数分ループする
        For i = 0 To m_subsystem.Length - 1
            Dim intlog As Integer

            Try

                ' A row is processed only while the holder's Status is 0; rows reached after it
                ' changes are skipped with no mark.
                If CType(DataHolder, ProgramBackupDataHolder).Status = 0 Then
                    CopyBackduppathPrograme = ""
                    ' DoEvents lets the grid repaint the highlighted row, because all of this work
                    ' runs on the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    '1行目を操作対象とする
                    shtProgramList.ActivePosition = New Position(0, i)
                    ' 操作対象行に色を設定する
                    shtProgramList.Rows(i).BackColor = Color.FromArgb(RGB(175, 230, 230))
                    System.Windows.Forms.Application.DoEvents()

                    ' The staging folder is emptied of ZIP and TXT files for each row, so the TXT
                    ' copy later in this row picks up only this row's exports.
                    If IsDriveChanged Then
                        CopyBackduppathPressCMMPG = m_install_path & "\PAPBACK\PRESS\"
                        Directory.CreateDirectory(CopyBackduppathPressCMMPG)
                        PrvFuncDelFile(CopyBackduppathPressCMMPG, "*.ZIP")
                        PrvFuncDelFile(CopyBackduppathPressCMMPG, "*.TXT")
                    End If

                    '------------------アプリケーションファイル圧縮処理------------------
                    PrvObjEsmPrgDlog.Message = "プログラムファイルのバックアップ中"
                    ' In the backup path of FilePressMelt, the first two arguments are the source
                    ' folder and file pattern and the third is the archive folder. Here outFolder
                    ' is the source and inputFolder the destination.
                    outFolder = m_install_path & "Application\"
                    ' Pattern example: ID "ZAI" and version "2015" give "*ZAI*2015*.DLL"; version
                    ' "0" gives "*ZAI**.DLL", which matches any DLL with ZAI in its name.
                    inputFile = "*" & CStr(shtProgramList.Item(4, i).Value) & "*" & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) & "*.DLL"

                    If IsDriveChanged Then
                        inputFolder = m_install_path & "\PAPBACK\PRESS\"
                    Else
                        inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                    End If

                    ' Name example: "ZAI", "2015" and a column 2 value of "3.1(7)" give
                    ' "PGZAI20153.1(7)APP.ZIP". Restore and delete rebuild the same name from the
                    ' same columns.
                    stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                      & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) _
                                      & CStr(shtProgramList.Item(2, i).Value) & "APP.ZIP"

                    ' True adds the version marker file to the archive; a later restore checks for
                    ' it.
                    intResult = FilePressMelt(outFolder, inputFile, inputFolder, stxtFileNameAP, True)

                    ' Full path kept for the copy to m_copydrive.
                    CopyBackduppathPrograme = inputFolder & stxtFileNameAP

                    If intResult = 0 Then

                        ' Only subsystems whose program archive succeeded are collected, each ID
                        ' once, for the common archive after the loop.
                        SubSysID = SetSubSusID(CType((shtProgramList.Item(4, i).Value), String), SubSysID)

                        '------------------フォームファイルのPRESSを実行する------------------
                        PrvObjEsmPrgDlog.Message = "フォームファイルのバックアップ中"
                        ' The form archive takes every file in Application2\ID\version\.
                        outFolder = m_install_path & "Application2\" & CStr(shtProgramList.Item(4, i).Value) & "\" & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) & "\"
                        inputFile = "*.*"
                        If IsDriveChanged Then
                            inputFolder = m_install_path & "\PAPBACK\PRESS\"
                        Else
                            inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                        End If
                        stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                          & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) _
                                          & "APP2.ZIP"
                        intResult = FilePressMelt(outFolder, inputFile, inputFolder, stxtFileNameAP, False)
                        CopyBackduppathForm = inputFolder & stxtFileNameAP
                    End If

                    '------------------ヘルプファイルのPRESSを実行する------------------
                    If intResult = 0 Then
                        PrvObjEsmPrgDlog.Message = "ヘルプファイルのバックアップ中"
                        outFolder = m_install_path & "Help\"
                        ' The help pattern is built like the DLL pattern but allows any extension.
                        inputFile = "*" & CStr(shtProgramList.Item(4, i).Value) & "*" & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) & "*.*"
                        If IsDriveChanged Then
                            inputFolder = m_install_path & "\PAPBACK\PRESS\"
                        Else
                            inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                        End If

                        stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                          & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) _
                                          & "HELP.ZIP"

                        intResult = FilePressMelt(outFolder, inputFile, inputFolder, stxtFileNameAP, False)

                        ' This variable now holds the help archive path, which the copy step below
                        ' uses.
                        CopyBackduppathPressCMMPG = inputFolder & stxtFileNameAP
                    End If

                    If intResult = 0 Then
                        PrvObjEsmPrgDlog.Message = "プログラムに関係する情報の取得中"
                        'プログラムに関係する情報の取得

                        If IsDriveChanged Then
                            inputSpecFolder = m_install_path & "\PAPBACK\PRESS\"
                        Else
                            inputSpecFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                        End If

                        ' Writes this subsystem's table text files into the same archive folder; a
                        ' failure returns 6 or 7.
                        intResult = SpecialAttrCreateTextFile(inputSpecFolder, m_subsystem(i).SubSystemID, CInt(m_subsystem(i).DataVersion))
                    End If

                    If intResult = 0 Then
                        ' For any drive that is not a fixed disk, the archives built here are
                        ' copied to the media.
                        If m_driveKindNumber <> 3 Then

                            PrvObjEsmPrgDlog.Message = "バックアップデータの移動中"
                            ChkBackupSaki()

                            dir = m_copydrive & "\PAPBACK\PROGRAM\"
                            ' This step runs only when every earlier stage returned 0, so all
                            ' three archive paths are set. Existing files on the media are
                            ' overwritten.
                            File.Copy(CopyBackduppathPrograme, dir & Path.GetFileName(CopyBackduppathPrograme), True)
                            File.Copy(CopyBackduppathForm, dir & Path.GetFileName(CopyBackduppathForm), True)
                            File.Copy(CopyBackduppathPressCMMPG, dir & Path.GetFileName(CopyBackduppathPressCMMPG), True)

                            ' The staging folder was emptied at the start of the row, so these TXT
                            ' files are only this row's exports.
                            ArrFName = Directory.GetFiles(inputSpecFolder, "*.TXT")

                            For j = 0 To ArrFName.Length - 1
                                File.Copy(ArrFName(j), dir & Path.GetFileName(ArrFName(j)), True)
                            Next

                            ' Clears the staging folder after the copy, so the next row starts
                            ' empty.
                            outFolder = m_install_path & "\PAPBACK\PRESS\"
                            ' 一時フォルダにあるZIP,TXTを削除する
                            PrvFuncDelFile(outFolder, "*.ZIP")
                            PrvFuncDelFile(outFolder, "*.TXT")
                        End If

                        PrvObjEsmPrgDlog.Message = "履歴の更新中"
                        '------------------履歴の追加更新------------------
                        intlog = FwkSaibanLogic.GetLogNumber(UserContext, "ProgramHistoryID")
                        ' History kind "0" marks a backup. It records the drive as given
                        ' (m_backup) together with the drive label.
                        CmmProgramListProgressLogic.InsertBackupProgramHistory(UserContext, UserContext.JimushoID, intlog, "0", CType(shtProgramList.Item(1, i).Value, String), CType(shtProgramList.Item(6, i).Value, String), CType(shtProgramList.Item(7, i).Value, String), CType(shtProgramList.Item(5, i).Value, Integer), m_backup, m_driveKind, UserContext.User.UserID)

                        'ステータスを変更する”済”
                        shtProgramList.Item(0, i).Value = "済"
                        shtProgramList.Rows(i).BackColor = Color.White
                    Else
                        ' The bracketed detail for each code: 1 the source folder, 2 the archive
                        ' folder, 3 the file pattern, 4 the archive name. Other codes, such as 6
                        ' or 7 from the export, get no detail.
                        Select Case intResult
                            Case 1
                                Call PrvSubErrMsg(intResult, outFolder, i)
                            Case 2
                                Call PrvSubErrMsg(intResult, inputFolder, i)
                            Case 3
                                Call PrvSubErrMsg(intResult, inputFile, i)
                            Case 4
                                'PRESS処理
                                Call PrvSubErrMsg(intResult, stxtFileNameAP, i)
                            Case Else
                                Call PrvSubErrMsg(intResult, "", i)
                        End Select

                    End If

                    System.Windows.Forms.Application.DoEvents()

                End If

            Catch oExcept As Pap05InvalidOperationException
                ' A cancel from ChkBackupSaki is rethrown to stop the whole run. Any other
                ' exception is logged as "name:version" and fails only this row with code 5.
                Throw oExcept
            Catch IqExcept As Exception
                PrvObjCommon.PubSubWriteLog(IqExcept, CStr(shtProgramList.Item(1, i).Value & ":" & CStr(shtProgramList.Item(5, i).Value)))
                Call PrvSubErrMsg(5, "", i)
                IqExcept = Nothing
            End Try

        Next i

        Try
            ' 共通処理のバックアップ
            PrvObjEsmPrgDlog.Message = "共通バックアップデータのバックアップ中"
            ' Builds one CMMPG archive per collected subsystem. PressMeltCmmPGAPP reports its own
            ' failures on the rows, and its return value is not checked here.
            intResult = PressMeltCmmPGAPP(SubSysID)

            If m_driveKindNumber <> 3 Then

                ' 共通バックアップデータの内、バックアップ対象のサブシステムのみを取得

                ChkBackupSaki()

                ' Copies every CMMPG*APP.ZIP file in the staging folder to the media's
                ' PAPBACK\PROGRAM.
                Dim CMMPGFiles As String() = Directory.GetFiles(m_install_path & "\PAPBACK\PRESS\", "CMMPG*APP.ZIP")

                For Each fName As String In CMMPGFiles

                    Dim nFName As String = Microsoft.VisualBasic.Dir(fName)
                    File.Copy(m_install_path & "\PAPBACK\PRESS\" & nFName, m_copydrive & "\PAPBACK\PROGRAM\" & nFName, True)

                Next

            End If

            If IsDriveChanged Then

                ' With the drive switched, this empties the staging folder PAPBACK\PRESS under the
                ' install path.
                inputSpecFolder = m_install_path & "\PAPBACK\PRESS\"

                If Directory.Exists(inputSpecFolder) Then

                    Dim CMMPGFiles() As String = Directory.GetFiles(inputSpecFolder)
                    For Each fName As String In CMMPGFiles
                        File.Delete(fName)
                    Next
                End If

            End If

            ' The run counts as finished (m_endkbn 0) only if Status stayed 0 through all rows.
            If CType(DataHolder, ProgramBackupDataHolder).Status = 0 Then
                m_endkbn = 0
            End If

        Catch oExcept As Pap05InvalidOperationException
            Throw oExcept
        Catch oExcept As Exception
            Throw oExcept
        End Try

    End Function

    ''' <summary>
    ''' プログラム情報一覧の復旧処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ProgramListRestore() As Integer

        Dim FwkSaibanLogic As New FwkSaibanLogicGW

        Dim outFolder, inputFolder, inputSpecFolder As String
        Dim stxtFileNameAP As String
        Dim intResult As Integer
        Dim i As Integer
        Dim intLog As Integer
        Dim SubSysID() As String = Nothing

        ' Unlike the backup loop, restore does not check Status for each row; every row is
        ' attempted.
        m_endkbn = 1

        For i = 0 To m_subsystem.Length - 1

            Try

                '1行目を操作対象とする
                System.Windows.Forms.Application.DoEvents()
                shtProgramList.ActivePosition = New Position(0, i)
                ' 操作対象行に色を設定する
                shtProgramList.Rows(i).BackColor = Color.FromArgb(RGB(175, 230, 230))
                System.Windows.Forms.Application.DoEvents()
                '------------------アプリケーションファイルのPRESSを実行する------------------

                outFolder = m_install_path & "\Application\"
                ' Sets read-only files in the target folder back to Normal before extracting over
                ' them.
                PrvSubChgFileAttribute(outFolder)

                PrvObjEsmPrgDlog.Message = "プログラムファイルの復旧中"
                inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                  & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) _
                                  & CStr(shtProgramList.Item(2, i).Value) & "APP.ZIP"

                ' The arguments are reversed from backup: archive folder and name first, target
                ' folder third. True checks the archive for the version marker and may return 41.
                intResult = FilePressMelt(inputFolder, stxtFileNameAP, outFolder, Nothing, True)

                If intResult = 0 Then
                    SubSysID = SetSubSusID(CType(shtProgramList.Item(4, i).Value, String), SubSysID)

                    '------------------フォームファイルのPRESSを実行する------------------
                    PrvObjEsmPrgDlog.Message = "フォームファイルの復旧中"
                    outFolder = m_install_path & "\Application2\" & CStr(shtProgramList.Item(4, i).Value) & "\" & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) & "\"
                    PrvSubChgFileAttribute(outFolder)
                    inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                    stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                      & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) _
                                      & "APP2.ZIP"
                    ' No marker check for the form and help archives, because backup adds the
                    ' marker only to program archives.
                    intResult = FilePressMelt(inputFolder, stxtFileNameAP, outFolder)
                End If

                '------------------ヘルプファイルのPRESSを実行する------------------
                If intResult = 0 Then
                    PrvObjEsmPrgDlog.Message = "ヘルプファイルの復旧中"
                    outFolder = m_install_path & "\Help\"
                    PrvSubChgFileAttribute(outFolder)
                    inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                    stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                      & ZeroConv(CType((shtProgramList.Item(5, i).Value), String)) _
                                      & "HELP.ZIP"
                    intResult = FilePressMelt(inputFolder, stxtFileNameAP, outFolder)
                End If

                If intResult = 0 Then
                    PrvObjEsmPrgDlog.Message = "プログラムに関係する情報の復旧中"
                    'プログラムに関係する情報の復旧
                    inputSpecFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                    ' Imports this subsystem's table text files; a failure returns 8 or 9.
                    intResult = SpecialAttrImportTextFile(inputSpecFolder, m_subsystem(i).SubSystemID, CInt(m_subsystem(i).DataVersion))
                End If


                If intResult = 0 Then
                    PrvObjEsmPrgDlog.Message = "履歴の更新中"
                    '------------------履歴の追加更新------------------
                    intLog = FwkSaibanLogic.GetLogNumber(UserContext, "ProgramHistoryID")
                    ' History kind "1" marks a restore. m_backupdrive is never swapped for a
                    ' restore, so it is the drive given.
                    CmmProgramListProgressLogic.InsertBackupProgramHistory(UserContext, UserContext.JimushoID, intLog, "1", CType(shtProgramList.Item(1, i).Value, String), CType(shtProgramList.Item(6, i).Value, String), CType(shtProgramList.Item(7, i).Value, String), CType(shtProgramList.Item(5, i).Value, Integer), m_backupdrive, m_driveKind, UserContext.User.UserID)

                    'ステータスを変更する”済”
                    shtProgramList.Item(0, i).Value = "済"
                    shtProgramList.Rows(i).BackColor = Color.White
                Else
                    ' Code 3 reports the archive name here, because restore checks for the archive
                    ' itself.
                    Select Case intResult
                        Case 1
                            Call PrvSubErrMsg(intResult, outFolder, i)
                        Case 2
                            Call PrvSubErrMsg(intResult, inputFolder, i)
                        Case 3
                            Call PrvSubErrMsg(intResult, stxtFileNameAP, i)
                        Case 4
                            'PRESS処理
                            Call PrvSubErrMsg(intResult, stxtFileNameAP, i)
                        Case 41
                            '2014年10月サービスパック以前のデータのため
                            Call PrvSubErrMsg(intResult, stxtFileNameAP, i)
                        Case Else
                            Call PrvSubErrMsg(intResult, "", i)
                    End Select

                End If

                System.Windows.Forms.Application.DoEvents()

            Catch IqExcept As Exception
                PrvObjCommon.PubSubWriteLog(IqExcept, CStr(shtProgramList.Item(1, i).Value & ":" & CStr(shtProgramList.Item(5, i).Value)))
                Call PrvSubErrMsg(5, "", i)
                IqExcept = Nothing
            End Try

        Next i

        PrvObjEsmPrgDlog.Message = "共通バックアップデータの復旧中"
        ' Restores the common archives of the subsystems whose program archive was extracted; its
        ' return value is not checked.
        intResult = PressMeltCmmPGAPP(SubSysID)

        If CType(DataHolder, ProgramBackupDataHolder).Status = 0 Then
            m_endkbn = 0
        End If

    End Function

    ''' <summary>
    ''' プログラム情報一覧の削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ProgramListDelete() As Integer

        Dim FwkSaibanLogic As New FwkSaibanLogicGW
        Dim outFolder, inputFolder As String
        Dim stxtFileNameAP, stxtFileNameHP, dir As String
        Dim i As Integer
        Dim intResult As Integer
        Dim intLog As Integer
        Dim arrFName() As String
        Dim name As FileInfo
        ' Delete uses the same row flow but only removes files from PAPBACK\PROGRAM on
        ' m_backupdrive.
        m_endkbn = 1

        For i = 0 To m_subsystem.Length - 1

            Try

                ' Reset for each row, because the nested checks below set only failure codes.
                intResult = 0

                '1行目を操作対象とする
                System.Windows.Forms.Application.DoEvents()
                shtProgramList.ActivePosition = New Position(0, i)
                ' 操作対象行に色を設定する
                shtProgramList.Rows(i).BackColor = Color.FromArgb(RGB(175, 230, 230))
                System.Windows.Forms.Application.DoEvents()

                PrvObjEsmPrgDlog.Message = "プログラムファイルの削除中"
                '------------------対象ファイルの存在チェック----------------------

                'バックアップ媒体内のフォームファイル圧縮ファイルを削除する
                inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"

                ' 媒体の存在チェック
                If Not IO.Directory.Exists(inputFolder) Then
                    ' Without the folder, no file is touched and code 1 reports the folder.
                    intResult = 1
                Else

                    '------------------アプリケーションファイルの削除------------------
                    If CStr(shtProgramList.Item(5, i).Value) = "0" Then
                        stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                          & CStr(shtProgramList.Item(2, i).Value) & "APP.ZIP"
                    Else
                        stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                          & CStr(shtProgramList.Item(5, i).Value) _
                                          & CStr(shtProgramList.Item(2, i).Value) & "APP.ZIP"
                    End If
                    dir = inputFolder & stxtFileNameAP
                    ' A missing archive counts as deleted. Existence is checked again afterwards,
                    ' and a file still present gives code 4 and skips the later stages.
                    If IO.File.Exists(dir) Then
                        File.Delete(dir)
                    End If

                    ' 削除確認を行う
                    If IO.File.Exists(dir) Then

                        intResult = 4

                    Else

                        'フォームファイルの削除
                        PrvObjEsmPrgDlog.Message = "フォームファイルの削除中"
                        inputFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
                        If CStr(shtProgramList.Item(5, i).Value) = "0" Then
                            stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                              & "APP2.ZIP"
                        Else
                            stxtFileNameAP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                              & CStr(shtProgramList.Item(5, i).Value) _
                                              & "APP2.ZIP"
                        End If

                        dir = inputFolder & stxtFileNameAP
                        If IO.File.Exists(dir) Then
                            File.Delete(dir)
                        End If

                        ' 削除確認を行う
                        If IO.File.Exists(dir) Then

                            intResult = 4

                        Else

                            'ヘルプファイルの削除
                            PrvObjEsmPrgDlog.Message = "ヘルプファイルの削除中"
                            If CStr(shtProgramList.Item(5, i).Value) = "0" Then
                                stxtFileNameHP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                                  & "HELP.ZIP"
                            Else
                                stxtFileNameHP = "PG" & CStr(shtProgramList.Item(4, i).Value) _
                                                  & CStr(shtProgramList.Item(5, i).Value) _
                                                  & "HELP.ZIP"
                            End If

                            dir = inputFolder & stxtFileNameHP
                            If IO.File.Exists(dir) Then
                                File.Delete(dir)
                            End If

                            ' 削除確認を行う
                            If IO.File.Exists(dir) Then

                                intResult = 4

                            Else

                                'プログラムに関する情報ファイルの削除
                                If CStr(shtProgramList.Item(5, i).Value) = "0" Then
                                    ' Suffix of the exported text files; for example,
                                    ' "ZAI_2015.TXT" matches "M_X_ZAI_2015.TXT".
                                    stxtFileNameHP = CStr(shtProgramList.Item(4, i).Value) & ".TXT"
                                Else
                                    stxtFileNameHP = CStr(shtProgramList.Item(4, i).Value) & "_" & CStr(shtProgramList.Item(5, i).Value) & ".TXT"
                                End If

                                Dim d As New DirectoryInfo(inputFolder)
                                Dim fls As FileInfo() = d.GetFiles()

                                For Each name In fls  'fls配列に含まれるファイル名を取得
                                    ' IndexOf > 0 requires at least one character before the
                                    ' suffix, that is, a table-name prefix. A file named exactly
                                    ' "ZAI_2015.TXT" is left alone.
                                    If name.Name.IndexOf(stxtFileNameHP) > 0 Then
                                        File.Delete(inputFolder & name.Name)

                                        ' 削除確認を行う
                                        If IO.File.Exists(inputFolder & name.Name) Then

                                            intResult = 4
                                            Exit For

                                        End If

                                    End If
                                Next

                                If intResult = 0 Then
                                    PrvObjEsmPrgDlog.Message = "履歴の更新中"
                                    '------------------履歴の追加更新------------------
                                    intLog = FwkSaibanLogic.GetLogNumber(UserContext, "ProgramHistoryID")
                                    ' History kind "2" marks a delete, written only after every
                                    ' file step succeeded.
                                    CmmProgramListProgressLogic.InsertBackupProgramHistory(UserContext, UserContext.JimushoID, intLog, "2", CType(shtProgramList.Item(1, i).Value, String), CType(shtProgramList.Item(6, i).Value, String), CType(shtProgramList.Item(7, i).Value, String), CType(shtProgramList.Item(5, i).Value, Integer), m_backupdrive, m_driveKind, UserContext.User.UserID)
                                End If

                            End If
                        End If
                    End If
                End If

                System.Windows.Forms.Application.DoEvents()

                If intResult = 0 Then
                    'ステータスを変更する”済”
                    shtProgramList.Item(0, i).Value = "済"
                    System.Windows.Forms.Application.DoEvents()
                    shtProgramList.Rows(i).BackColor = Color.White
                Else
                    ' Outside the catch, only codes 1 and 4 can arise here.
                    Select Case intResult
                        Case 1
                            Call PrvSubErrMsg(intResult, inputFolder, i)
                        Case 4
                            Call PrvSubErrMsg(intResult, dir, i)
                    End Select

                End If

                System.Windows.Forms.Application.DoEvents()

            Catch IqExcept As Exception
                PrvObjCommon.PubSubWriteLog(IqExcept, CStr(shtProgramList.Item(1, i).Value & ":" & CStr(shtProgramList.Item(5, i).Value)))
                Call PrvSubErrMsg(5, "", i)
                IqExcept = Nothing
            End Try

        Next i

        ' 使用されなくなったCMMPG_APP.zipファイルを削除する
        DeleteCMMPGFile()

        outFolder = m_backupdrive & "\PAPBACK\PROGRAM\"
        arrFName = System.IO.Directory.GetFiles(outFolder, "PG*.ZIP")

        ' As in the other operations, m_endkbn returns to 0 only if Status stayed 0.
        If CType(DataHolder, ProgramBackupDataHolder).Status = 0 Then
            m_endkbn = 0
        End If

    End Function

    ''' <summary>
    ''' プログラム情報一覧処理を終了した場合
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ProgramListSituationCreate( _
                                                  ByVal Mes As String, _
                                                  ByVal SystemName As String, _
                                                  ByVal Nendo As String) As Integer

        ' Appends "message,name,version," as one line to Backup\TEMP\ProgramListSituation.TXT
        ' under the install path, creating the folder if needed. FileMode.Append creates the file
        ' when it is missing. The return value is never assigned, so it is always 0.
        Dim OutputFolder As String
        OutputFolder = m_install_path & "\Backup" & "\" & "TEMP"
        Dim OutputFileName As String
        If Not System.IO.Directory.Exists(OutputFolder) Then
            System.IO.Directory.CreateDirectory(OutputFolder)
        End If

        Dim StrData As String
        OutputFileName = OutputFolder & "\" & "ProgramListSituation" & ".TXT"
        Dim fsData As New System.IO.FileStream(OutputFileName, System.IO.FileMode.Append)

        'StreamWriterオブジェクトの作成
        Dim SWData As New System.IO.StreamWriter(fsData)
        StrData = Mes _
                  & "," _
                  & SystemName _
                  & "," _
                  & Nendo _
                  & ","

        SWData.WriteLine(StrData)
        ' Closing the writer flushes the line before the stream is closed.
        SWData.Close()
        fsData.Close()

    End Function

    ''' <summary>
    ''' PRESSメソッドの呼び出し部分を共通化する
    ''' </summary>
    ''' <param name="InFolder">入力フォルダ</param>
    ''' <param name="InFile">入力ファイル</param>
    ''' <param name="OutFolder">出力フォルダ</param>
    ''' <param name="OutFile">出力ファイル</param>
    ''' <returns>0:成功, 1:入力フォルダが存在しない, 2:出力フォルダが存在しない</returns>
    ''' <remarks></remarks>
    Private Function FilePressMelt(ByVal InFolder As String, _
                                   ByVal InFile As String, _
                                   ByVal OutFolder As String, _
                                   Optional ByVal OutFile As String = Nothing, _
                                   Optional ByVal checkOldBackup As Boolean = False) As Integer

        ' Returns 0 on success, 1 when the source folder is missing, 2 when the destination folder
        ' cannot be created, 3 when nothing matches or the archive is missing, 4 when zipping or
        ' unzipping fails, and 41 when a restore archive lacks the marker. The direction follows
        ' m_shorikbn: BACKUP zips InFolder\InFile into OutFolder\OutFile, and RESTORE extracts the
        ' archive InFolder\InFile into OutFolder. Any other kind leaves errCd False and returns 4.
        Dim errCd As Boolean
        Dim filList() As String
        Dim zipUtil As New ZipUtil()
        Dim infile2() As String = New String() {""}

        If Not IO.Directory.Exists(InFolder) Then
            Return 1
        End If

        ' フォルダの存在チェックだけ行う
        Directory.CreateDirectory(OutFolder.Substring(0, OutFolder.Length - 1))
        If Not IO.Directory.Exists(OutFolder) Then
            Return 2
        End If

        If m_shorikbn = "BACKUP" Then
            ' The pattern is checked first, so a pattern that matches nothing returns 3 before any
            ' archive is written.
            filList = Directory.GetFiles(InFolder, InFile)
            If filList.Length = 0 Then
                Return 3
            End If
            ' Folder and wildcard pattern go to ZipUtil as one path entry.
            infile2(0) = InFolder & InFile
            If checkOldBackup Then

                ' 戻り居の配列長を１つ追加する
                ReDim Preserve infile2(1)

                ' The marker lives in the user's application data folder. It is written once in
                ' code page 932 (Shift_JIS) and reused after that.
                Dim vercheckdir As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\JalnorexSoftware\ePAP"
                Dim vercheckfile As String = System.IO.Path.Combine(vercheckdir, "{NET35}.vercheckinfo")
                If Not File.Exists(vercheckfile) Then
                    Using tw As StreamWriter = New StreamWriter(vercheckfile, False, System.Text.Encoding.GetEncoding(932))
                        tw.WriteLine("バージョンチェック用のファイルです。")
                        tw.Close()
                    End Using
                End If

                infile2(1) = vercheckfile

            End If
            errCd = zipUtil.FilePress(infile2, OutFolder & OutFile)
        End If

        If m_shorikbn = "RESTORE" Then
            '復旧の場合、存在チェックは個別行う
            If Not File.Exists(InFolder & InFile) Then
                Return 3
            End If

            ' サービスパック以前の復旧をチェックする
            If checkOldBackup Then
                ' Opens the archive with SharpZipLib and scans every entry for the marker name,
                ' ignoring case.
                Dim zc As ZipFile = New ZipFile(InFolder & InFile)
                Dim flg As Boolean = False
                For Each z As ZipEntry In zc
                    If z.IsFile AndAlso z.Name.ToLower() = "{NET35}.vercheckinfo".ToLower() Then
                        flg = True
                    End If
                Next
                zc.Close()

                If Not flg Then
                    Logger.Instance.WriteLine(Framework.Library.LogLevel.Warn, "2014年10月サービスパック以前のバックアップデータのため復旧できません。" & vbCrLf & InFolder & InFile)
                    Return 41
                End If
            End If

            Try
                ' Any exception during extraction becomes errCd False, which returns 4.
                errCd = zipUtil.Melt(InFolder & InFile, OutFolder)

                ' バージョンチェック用のファイルを削除する
                Try
                    ' The marker is extracted with the program files and removed here; a failure
                    ' to delete it is ignored.
                    If File.Exists(System.IO.Path.Combine(OutFolder, "{NET35}.vercheckinfo")) Then
                        File.Delete(System.IO.Path.Combine(OutFolder, "{NET35}.vercheckinfo"))
                    End If
                Catch ex As Exception

                End Try

            Catch ex As Exception
                errCd = False
            End Try

        End If

        If Not errCd Then
            Return 4
        End If

        Return 0

    End Function

    ''' <summary>
    ''' close処理
    ''' </summary>
    ''' <param name="sender"> As System.Object</param>
    ''' <param name="e"> As System.ComponentModel.CancelEventArgs</param>
    ''' <remarks></remarks>
    Private Sub frmCmmProgramListProgress_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing

        ' Every close before m_EndFlg is set is cancelled, whether from the window button or F12.
        ' Load's error path and the end of Activated set the flag before calling Close.
        If m_EndFlg Then
        Else
            e.Cancel = True
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' 特殊テーブルの出力
    ''' </summary>
    ''' <returns>0:成功, 1~:失敗</returns>
    ''' <remarks></remarks>
    Private Function SpecialAttrCreateTextFile(ByVal SaveFolderPath As String, ByVal SubSystemID As String, ByVal DataVersion As Integer) As Integer

        Dim DataListLogic As New DataListLogicGW
        Dim DataListDatas As Framework.Data.DataListResultData.DataListData
        Dim CmmDataListProgressLogic As New CmmDataListProgressLogicGW
        Dim CmmDataListProgress As CmmDataListProgressData
        Dim csv As New CsvFormat
        Dim util As New CsvUtility
        Dim dt As New DataTable
        Dim FoundRow() As DataRow
        Dim i As Integer
        Dim sSaveFilePath As String
        Dim result As CsvSaveResultData
        Dim sFindWord As String

        ' Asks for the table list with NendoKbn -1 and Option3 "3", leaving the other filters
        ' empty.
        With DataListDatas
            .TableName = Nothing
            .TableAttribute = Nothing
            .SubSystemID = Nothing
            .NendoKbn = -1
            .Option2 = Nothing
            .Option3 = "3"   '「3」は特殊テーブル
            .Option4 = Nothing
            .Option5 = Nothing
        End With
        ' Builds a row filter with single quotes doubled; for example, "SubSystemID = 'ZAI' and
        ' DataVersion = 2015".
        sFindWord = "SubSystemID = '" & Replace(SubSystemID, "'", "''") & "' and DataVersion = " & DataVersion.ToString

        Dim DataListResult As Framework.Data.DataListResultData = DataListLogic.GetDataListDatas(UserContext, DataListDatas)

        If Not DataListResult Is Nothing AndAlso Not DataListResult.DataListDatas Is Nothing Then

            For i = 0 To DataListResult.DataListDatas.Length - 1          ' テーブル一覧データをループ

                ' Fetches each table's full export data and filters it locally with sFindWord.
                CmmDataListProgress = CmmDataListProgressLogic.GetExportDataLogic(UserContext, DataListResult.DataListDatas(i).TableName, Nothing)

                FoundRow = CmmDataListProgress.CmmExportDataDS.Tables(0).Select(sFindWord)
                ' Tables with no rows for this subsystem and version are skipped, and the result
                ' can still be 0.
                If FoundRow.Length = 0 Then
                    Continue For
                End If

                ' Converts the rows into an all-string table whose first row is a header.
                dt = CreatDataTable(FoundRow, CmmDataListProgress.CmmExportDataDS.Tables(0))

                ' EndRow is the last row index, with the header row counted.
                csv.EndRow = dt.Rows.Count - 1

                ' Name example: table "M_X", ID "ZAI", version 2015 gives "M_X_ZAI_2015.TXT";
                ' version 0 gives "M_X_ZAI.TXT". SpecialAttrImportTextFile and the delete loop
                ' rely on this pattern.
                If DataVersion = 0 Then
                    sSaveFilePath = SaveFolderPath & DataListResult.DataListDatas(i).TableName & "_" & SubSystemID & ".TXT"
                Else
                    sSaveFilePath = SaveFolderPath & DataListResult.DataListDatas(i).TableName & "_" & SubSystemID & "_" & DataVersion & ".TXT"
                End If
                ' SaveCsv writes to the path with ".csv" added. On success that file is moved to
                ' the .TXT name, and an existing target is deleted first because File.Move fails
                ' if the target exists.
                result = util.SaveCsv(sSaveFilePath, csv, dt)

                If result.Result = False Then
                    Return 6
                Else
                    If System.IO.File.Exists(sSaveFilePath) Then
                        System.IO.File.Delete(sSaveFilePath)
                    End If

                    System.IO.File.Move(sSaveFilePath & ".csv", sSaveFilePath)
                End If
            Next
        Else
            ' Code 7 arises only when the table list itself is missing, not when a table has no
            ' matching rows.
            Return 7 ' エクスポートするテーブルが存在しない
        End If
        '成功した場合
        Return 0

    End Function

    ''' <summary>
    ''' Builds an all-string table whose columns are named "0", "1" and so on. Row 0 holds
    ''' layoutTable's column names and rows 1 to n hold the found rows' values. Example: three found
    ''' rows give four rows.
    ''' </summary>
    Private Function CreatDataTable(ByVal findRow() As DataRow, ByVal layoutTable As DataTable) As DataTable

        Dim i As Integer
        Dim C As Integer
        Dim createRow As DataRow
        Dim creatTable As New DataTable

        Try
            ' The column count comes from layoutTable's first row; that table has rows, because
            ' findRow was selected from it and the caller skips an empty selection.
            For C = 0 To layoutTable.Rows(0).ItemArray.Length - 1
                creatTable.Columns.Add(CStr(C), Type.GetType("System.String"))
            Next

            ' Runs findRow.Length + 1 times: one header row plus one row per found row.
            For i = 0 To findRow.Length
                createRow = creatTable.NewRow()
                creatTable.Rows.Add(createRow)
            Next

            ' ヘッダー行を設定する
            For C = 0 To findRow(0).ItemArray.Length - 1
                creatTable.Rows(0)(C) = layoutTable.Columns(C).ColumnName
            Next

            '値設定
            For i = 0 To findRow.Length - 1               ' データをループ

                For C = 0 To findRow(0).ItemArray.Length - 1
                    ' Binary columns and null values become empty strings, so every cell is text.
                    If layoutTable.Columns(C).DataType.Name = "Byte[]" Or _
                       IsDBNull(findRow(i)(C)) = True Then
                        creatTable.Rows(i + 1)(C) = ""
                    Else
                        creatTable.Rows(i + 1)(C) = CType(findRow(i)(C), String)
                    End If
                Next
            Next

            CreatDataTable = creatTable

        Catch oExcept As Exception

            Throw oExcept

        End Try

    End Function

    ''' <summary>
    ''' 特殊テーブルの復旧
    ''' </summary>
    ''' <returns>0:成功, 1~:失敗</returns>
    ''' <remarks></remarks>
    Private Function SpecialAttrImportTextFile(ByVal ImportFolderPath As String, ByVal SubSystemID As String, ByVal DataVersion As Integer) As Integer

        Dim CsvDataSet As New DataSet
        Dim CmmDataListProgressLogic As New CmmDataListProgressLogicGW
        Dim result As String
        Dim ImportFile() As String
        Dim i As Integer

        ' Uses the same pattern as the export names; for example, "*_ZAI_2015.TXT", or "*_ZAI.TXT"
        ' for version 0.
        If DataVersion = 0 Then
            ImportFile = System.IO.Directory.GetFiles(ImportFolderPath, "*_" & SubSystemID & ".TXT")
        Else
            ImportFile = System.IO.Directory.GetFiles(ImportFolderPath, "*_" & SubSystemID & "_" & DataVersion.ToString & ".TXT")
        End If

        If ImportFile.Length = 0 Then
            Return 8  'ファイルが無い場合
        End If

        ' Every matching file goes into one DataSet, one table per database table, which is then
        ' sent in a single call.
        For i = 0 To ImportFile.Length - 1
            CsvDataSet = SetImportTxtTableData(ImportFile(i), CsvDataSet, SubSystemID, DataVersion)
        Next

        ' 正常の場合、"SUCCESS"が返る
        result = CmmDataListProgressLogic.SetImportDataLogic2(UserContext, CsvDataSet, UserContext.JimushoID, SubSystemID, DataVersion)
        ' Any result other than "SUCCESS" gives code 9.
        If Not result = "SUCCESS" Then
            Return 9
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Loads one exported text file as a table named after its database table and merges it into
    ''' the DataSet. A missing file or a file with only a header row leaves the set unchanged.
    ''' </summary>
    Private Function SetImportTxtTableData(ByVal importFile As String, _
                                           ByVal CsvDataSet As System.Data.DataSet, _
                                           ByVal SubSystemID As String, _
                                           ByVal DataVersion As Integer) As System.Data.DataSet

        Dim util As New CsvUtility
        Dim csv As New CsvFormat
        Dim CsvData As DataTable
        Dim fName As String

        ' Dir returns the file name, or an empty string when the file does not exist.
        fName = Dir(importFile)
        If Trim(fName) = "" Then
            Return CsvDataSet
        End If
        ' Both cuts use the 0-based index as a 1-based length, which keeps everything before the
        ' found text. Example: "M_X_ZAI_2015.TXT" is first cut to "M_X_ZAI_2015"; the index of
        ' "_ZAI" is 3, so the name becomes "M_X".
        fName = Mid(Mid(fName, 1, fName.LastIndexOf(".")), 1, fName.LastIndexOf("_" & SubSystemID))


        CsvData = util.LoadCsv(importFile, False, csv).CsvData

        ' The export always writes a header row, so fewer than two rows means no data.
        If CsvData.Rows.Count < 2 Then
            Return CsvDataSet
        End If

        CsvData.TableName = fName

        ' Merge adds the table, or merges it into an existing table with the same name.
        CsvDataSet.Merge(CsvData)

        Return CsvDataSet

    End Function

    ''' <summary>
    ''' A version of "0" is dropped from names and folder paths; for example, "PG" &amp; "ZAI" &amp;
    ''' ZeroConv("0") gives "PGZAI".
    ''' </summary>
    Private Function ZeroConv(ByVal Value As String) As String
        '--------------------------------------------------------------------------------
        '定数の "0" はファイル名に含めない
        '--------------------------------------------------------------------------------

        If Value = "0" Then

            ZeroConv = ""

        Else

            ZeroConv = Value

        End If

    End Function

    ''' <summary>対象フォルダ内ファイルを削除する関数</summary>
    ''' <param name="ArgStrFolder">対象フォルダ</param>
    ''' <param name="ArgStrFile">対象ファイル</param>
    ''' <returns>なし</returns>
    ''' <remarks></remarks>
    Private Function PrvFuncDelFile(ByVal ArgStrFolder As String, ByVal ArgStrFile As String)

        ' Resets each matching file to Normal before deleting it, so read-only files do not block
        ' the delete. The folder must exist, or Directory.GetFiles throws.
        Dim intLoops As Integer
        Dim Files() As String = Directory.GetFiles(ArgStrFolder, ArgStrFile)

        If Files.Length > 0 Then
            For intLoops = 0 To Files.Length - 1
                File.SetAttributes(Files(intLoops), FileAttributes.Normal)
                File.Delete(Files(intLoops))
            Next

        End If

    End Function

    ''' <summary>プログレスバーを表示するためのメソッドをインスタンス化</summary>
    ''' <remarks></remarks>
    Private Sub PrvSubProgressThread()

        ' Runs on the worker thread: it shows the dialog, then loops forever, stepping Value every
        ' half second. Whenever the UI thread changes Message, the steps restart from the
        ' beginning. It ends only when PrvSubClsoeProgressThread aborts the thread.
        Dim intLoops As Integer
        Dim strDummy As String
        strDummy = ""

        PrvObjEsmPrgDlog.Maximum = 10
        PrvObjEsmPrgDlog.Minimum = 1

        PrvObjEsmPrgDlog.Show()


        Try
            While True
                For intLoops = 0 To 10

                    ' A new message is detected by comparing it with the last text seen.
                    If strDummy <> PrvObjEsmPrgDlog.Message Then

                        strDummy = PrvObjEsmPrgDlog.Message

                        Exit For

                    Else

                        ' Each step waits 500 ms, so one pass of 11 steps takes about 5.5 seconds
                        ' before the loop starts over.
                        PrvObjEsmPrgDlog.Value = intLoops + 1
                        Application.DoEvents()
                        Thread.Sleep(500)


                    End If

                Next

            End While
        Finally
            ' The dialog is disposed on the thread that showed it.
            PrvObjEsmPrgDlog.Dispose()
        End Try
    End Sub

    ''' <summary>プログレスバーを表示するためのメソッドをスレッドで開始</summary>
    ''' <remarks></remarks>
    Private Sub PrvSubStartProgressThread()

        ' Starts at most one worker at a time.
        If Not PrvObjThread Is Nothing AndAlso _
            PrvObjThread.IsAlive Then
            Exit Sub
        End If

        ' The dialog is created on the UI thread before the worker starts, so the operation can
        ' set Message at once.
        PrvObjEsmPrgDlog = New JalnorexProgressDialog
        ' These pauses hold the UI thread before and after the worker starts.
        Thread.Sleep(1000)

        PrvObjThread = New System.Threading.Thread(AddressOf PrvSubProgressThread)
        PrvObjThread.Start()

        Thread.Sleep(500)
        Application.DoEvents()

    End Sub

    ''' <summary>プログレスバーを表示するためのメソッドを終了</summary>
    ''' <remarks></remarks>
    Private Sub PrvSubClsoeProgressThread()

        ' Does nothing if the worker was never started or has already ended.
        If PrvObjThread Is Nothing Then
            Exit Sub
        End If

        If PrvObjThread.IsAlive Then
            ' Abort raises ThreadAbortException in the worker, which runs its Finally block; Join
            ' waits for that block to finish.
            PrvObjThread.Abort()
            PrvObjThread.Join()
            PrvObjEsmPrgDlog.Dispose()
        End If

    End Sub

    ''' <summary>フォルダ内ファイルの属性を変更する処理</summary>
    ''' <param name="ArgStrFolPath">対象フォルダパス</param>
    ''' <remarks></remarks>
    Private Sub PrvSubChgFileAttribute(ByVal ArgStrFolPath As String)

        ' Handles only top-level files in the folder, not subfolders. Setting Normal clears
        ' read-only and any other attributes the file had.
        Dim FileAttr As FileAttributes
        Dim GetFolders() As String
        Dim intLoop As Integer


        If Not System.IO.Directory.Exists(ArgStrFolPath) Then
            Exit Sub
        End If

        If System.IO.Directory.GetFiles(ArgStrFolPath).Length = 0 Then
            Exit Sub
        End If

        GetFolders = System.IO.Directory.GetFiles(ArgStrFolPath)

        For intLoop = 0 To GetFolders.Length - 1

            FileAttr = System.IO.File.GetAttributes(GetFolders(intLoop))
            If (FileAttr And FileAttributes.ReadOnly) <> 0 Then

                File.SetAttributes(GetFolders(intLoop), FileAttributes.Normal)

            End If
        Next

    End Sub

    ''' <summary>同一のファイル名があるか？チェックし配列に設定する</summary>
    ''' <param name="ArgChkSubSusID">設定サブシステム名</param>
    ''' <param name="ArgSctSubSysID">設定サブシステムコード名配列</param>
    ''' <returns>設定サブシステムコード名配列</returns>
    Public Function SetSubSusID(ByVal ArgChkSubSusID As String, _
                                ByVal ArgSctSubSysID() As String) As String()

        ' Appends ArgChkSubSusID unless it is already present, ignoring case. Example: Nothing
        ' with "ZAI" gives {"ZAI"}; adding "zai" returns the array unchanged; adding "GSK" gives
        ' {"ZAI","GSK"}.
        Dim Idx As String
        Dim intIdx As Integer

        If ArgSctSubSysID Is Nothing Then
            intIdx = 0
        Else
            For Each Idx In ArgSctSubSysID
                If UCase(ArgChkSubSusID) = UCase(Idx) Then
                    Return ArgSctSubSysID
                End If
            Next

            intIdx = UBound(ArgSctSubSysID) + 1
        End If

        ' ReDim Preserve at index 0 creates a one-element array when the input was Nothing.
        ReDim Preserve ArgSctSubSysID(intIdx)

        ArgSctSubSysID(intIdx) = ArgChkSubSusID

        Return ArgSctSubSysID

    End Function

    ''' <summary>プログラムの一覧で指定されたプログラムの共通分のバックアップ処理を行う</summary>
    ''' <param name="ArgSctSubSysID">サブシステムコード名配列</param>
    ''' <returns>処理状況コード</returns>
    Public Function PressMeltCmmPGAPP(ByVal ArgSctSubSysID() As String) As Integer

        ' For each ID, archives "{ID}.Convert.BusinessLogic.dll" from Application as
        ' "CMMPG{ID}APP.ZIP", or extracts that archive back on restore. For example, "ZAI" gives
        ' "ZAI.Convert.BusinessLogic.dll" and "CMMPGZAIAPP.ZIP". The result is 0 unless a failure
        ' assigns its code, and a later failure overwrites an earlier one.
        Dim FileRoute As String
        Dim BackupRoute As String
        Dim FileNameFrom As String
        Dim FileNameTo As String
        Dim ResultCode As Integer
        Dim staSubSuspotFrom As String

        ' The list is Nothing when no row's program archive succeeded; nothing is done and 0 is
        ' returned.
        If Not ArgSctSubSysID Is Nothing Then

            ' inputFolder[in]格納するフォルダ
            FileRoute = m_install_path & "\Application\"
            ' In a staged backup, m_backupdrive has already been swapped to the install drive, and
            ' installPresspath is used instead of BackupRoute.
            BackupRoute = m_backupdrive & "\PAPBACK\PROGRAM\"
            Dim installPresspath As String = m_install_path & "\PAPBACK\PRESS\"

            For Each staSubSuspotFrom In ArgSctSubSysID

                ' inputFile[in]格納ファイル
                FileNameFrom = staSubSuspotFrom & ".Convert.BusinessLogic.dll"
                ' stxtFileNameAP[out]格納ファイル（ZIP）
                FileNameTo = "CMMPG" & staSubSuspotFrom & "APP.ZIP"
                ' Any other kind, such as DELETE, matches no branch, and ResultCode keeps its
                ' previous value (0 at the start).
                Select Case m_shorikbn
                    Case "BACKUP"
                        If IsDriveChanged Then
                            ResultCode = FilePressMelt(FileRoute, FileNameFrom, installPresspath, FileNameTo, True)
                        Else
                            ResultCode = FilePressMelt(FileRoute, FileNameFrom, BackupRoute, FileNameTo, True)
                        End If

                    Case "RESTORE"
                        ResultCode = FilePressMelt(BackupRoute, FileNameTo, FileRoute, Nothing, True)
                End Select

                ' A failed common archive is returned and reported on its subsystem's rows, as a
                ' row's own failure is. A missing file is named as in the rows' reports: the DLL
                ' for a backup, the archive for a restore.
                If ResultCode <> 0 Then
                    PressMeltCmmPGAPP = ResultCode
                    For intRow As Integer = 0 To m_subsystem.Length - 1
                        If UCase(CStr(shtProgramList.Item(4, intRow).Value)) = UCase(staSubSuspotFrom) Then
                            Call PrvSubErrMsg(ResultCode, If(ResultCode = 3 AndAlso m_shorikbn = "BACKUP", FileNameFrom, FileNameTo), intRow)
                        End If
                    Next
                End If
            Next
        End If

    End Function

    ''' <summary>不要なCMMPG圧縮ファイルの削除処理</summary>
    ''' <remarks>CMMPG圧縮ファイルは、CMMPG#.APP#...ZIPがあるとき、PG#.ZIPファイルが存在しないとき、捨てるファイルとする</remarks>
    Public Function DeleteCMMPGFile()

        ' Deletes common archives whose subsystem has no PG archive left in the folder. It runs
        ' after the delete loop has removed the rows' archives.
        Dim inputFolder As String = m_backupdrive & "\PAPBACK\PROGRAM\"
        Dim FileNameTo As String
        Dim FileList() As String = Directory.GetFiles(inputFolder, "CMMPG*.ZIP")
        Dim dirName, CheckFileName As String
        Dim ArrFName() As String

        For Each FileNameTo In FileList
            dirName = Microsoft.VisualBasic.Dir(FileNameTo)

            ' Takes the three characters after "CMMPG"; for example, "CMMPGZAIAPP.ZIP" gives
            ' "ZAI". This assumes three-character IDs.
            CheckFileName = Mid(dirName, 6, 3)
            ' The pattern "PGZAI*.ZIP" matches only names that start with PG, so the CMMPG files
            ' themselves never count.
            ArrFName = Directory.GetFiles(inputFolder, "PG" & CheckFileName & "*.ZIP")

            If ArrFName.Length = 0 Then
                ' 必要なプログラムが存在しないため削除
                File.Delete(FileNameTo)
            End If
        Next

    End Function

    ''' <summary>
    ''' Blocks with a Retry/Cancel prompt until m_copydrive exists, then makes sure PAPBACK\PROGRAM
    ''' exists on it. Cancel throws Pap05InvalidOperationException, which the backup rethrows and
    ''' Activated turns into Status 1.
    ''' </summary>
    Private Sub ChkBackupSaki()
        Dim Msg As String
        Dim dir As String

        Try

            Msg = "バックアップ先ドライブに媒体をセットしてください。"

            ' Retry simply checks the drive again; the loop has no other way out.
            Do While Directory.Exists(m_copydrive) = False

                Select Case ShowConfirmMessage(Msg,
                                               MessageBoxButtons.RetryCancel,
                                               MessageBoxIcon.Question,
                                               False)
                    Case DialogResult.Cancel
                        Throw New Pap05InvalidOperationException("バックアップはユーザにより中断されました。")
                End Select

            Loop

            dir = m_copydrive & "\PAPBACK\PROGRAM\"
            If Not Directory.Exists(dir) Then
                Directory.CreateDirectory(dir)
            End If

        Catch oExcept As Pap05InvalidOperationException
            Throw oExcept
        Catch oExcept As Exception
            Throw oExcept
        End Try

    End Sub

End Class
