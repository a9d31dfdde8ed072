' Lets the user pick subsystem programs to back up, restore or delete, then passes the picked rows
' to a progress dialog. On load, the form reads the mode from the data holder and pulls four
' master tables through the logic gateway. In restore or delete mode it also scans the backup
' drive for program archives whose names carry a system ID, a year, a version and a revision. The
' sheet is filled from the system list in backup mode or from the file list in restore and delete
' mode. The year combo is then built from the sheet or the file list, and each combo change
' refills the sheet. The start key turns the selected rows into subsystem ID and year pairs for
' the progress form and, after a delete, rescans the drive and rebuilds the combo and sheet.
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway

''' <summary>
''' The m_ fields carry state between the handlers. In restore and delete mode, m_BackupFiles,
''' m_BackupNendo and m_ComboNendo are parallel arrays indexed by file position. m_Nendo holds the
''' current year filter: one of the two fixed combo texts or a year text. m_SheetRowCount tells
''' SetSheetList how many entries to walk. Only row 0 of the backup info master is ever read, so
''' each path using m_BackupInfoRow expects that master to hold at least one row.
''' </summary>
<Global.Jalnorex.Ixvorio.Framework.Library.Attribute.ClassVersionAttribute("1.0.2")> _
Public Class frmCmmProgramListSelect
    Inherits FormBase

#Region "定数宣言"
    ''' <summary>括弧閉じ
    ''' </summary>
    ''' <remarks></remarks>
    Private Const parenthesisRight As String = ")"

    ''' <summary>括弧開き
    ''' </summary>
    ''' <remarks></remarks>
    Private Const parenthesisLeft As String = "("

    ''' <summary>処理年度（すべての年度）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const allNendo As String = "すべての年度"

    ''' <summary>処理年度（最新年度）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const freshNendo As String = "最新年度"

    ''' <summary>処理種別（バックアップ）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const processBackup As String = "BACKUP"

    ''' <summary>処理種別（復旧）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const processRestore As String = "RESTORE"

    ''' <summary>処理種別（削除）
    ''' </summary>
    ''' <remarks></remarks>
    Private Const processDelete As String = "DELETE"
#End Region 'Const

    'ヘルプ用コントローラー
    Private help As HelpController
    'メッセージ情報用ロジックゲートウェイ
    Private messageInfo As New FwkMessageInfoLogicGW
    'CommonActionクラス
    Private CommonAction As New CommonAction

    ' シート編集用コントローラ
    Private WithEvents SheetController As JalnorexSheetController

#Region "メンバ変数"

    ''' <summary>バックアップ情報マスタ情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BackupInfoRow() As DataRow
    ''' <summary>データバージョン管理マスタ情報
    ''' </summary>
    ''' <remarks></remarks>
    Private m_VersionControlRow() As DataRow
    ''' <summary>サブシステム一覧マスタ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SystemListDT As DataTable
    ''' <summary>サブシステムコントロールマスタ
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SystemControlDT As DataTable
    ''' <summary>年度
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Nendo As String
    ''' <summary>データ提供開始日付のリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BackupNendo() As String
    ''' <summary>年度コンボボックスのリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ComboNendo() As String
    ''' <summary>最新年度
    ''' </summary>
    ''' <remarks></remarks>
    Private m_FreshNendo As String
    ''' <summary>バックアップファイルのリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private m_BackupFiles() As String
    ''' <summary>処理種別
    ''' </summary>
    ''' <remarks></remarks>
    Private m_ProcessShubetu As String
    ''' <summary>処理種別名
    ''' </summary>
    ''' <remarks></remarks>
    Private m_processShubetuName As String
    ''' <summary>シートのカラム数
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SheetColumnCount As Integer
    ''' <summary>シートの行数
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SheetRowCount As Integer

    'Obj Common 
    Private PrvObjCommon As New CmmCommon()

#End Region

    ''' <summary>
    ''' Win32 GetDriveType takes a root path such as the BackupDrive text and returns a drive kind
    ''' code, which the load handler turns into label text. CharSet.Auto with LPTStr lets the
    ''' marshaller pick the ANSI or Unicode entry point.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("KERNEL32.DLL", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function GetDriveType( _
               <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> _
               ByVal nDrive As String) As Integer
    End Function

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 画面ロード時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FrmCmmProgramListSelect_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' These drive variables are filled only on the success path below, after the sheet is
        ' built, and are used only for the device label.
        Dim DriveTypeName As String
        Dim ErrCheck As Boolean
        Dim Drive As String
        Dim DriveChk As Long

        ' Any exception during loading shows a generic error, writes the exception to the log and
        ' closes the form, so the form does not stay open after a load failure.
        Try
            ' 処理種別とレイアウト
            m_ProcessShubetu = CType(DataHolder, CommonBackupDataHolder).ShoriKbn
            ' ShoriKbn must equal one of the three process constants. Any other value leaves the
            ' mode name empty and skips both the error check and the sheet fill below.
            Select Case m_ProcessShubetu
                Case processBackup
                    m_processShubetuName = "バックアップ"
                Case processRestore
                    m_processShubetuName = "復旧"
                Case processDelete
                    m_processShubetuName = "削除"
            End Select
            ' The mode name appears twice in the prompt: once as the action to pick programs for,
            ' and once as the action that can be applied to several programs together.
            JalnorexLabel1.Text = m_processShubetuName & _
                               "するプログラムを選択してください。複数の" & _
                               "プログラムをまとめて" & m_processShubetuName & "することもできます。"

            '画面データ取得
            GetData()

            ' This local flag hides the ErrCheck function inside this handler. It starts False, so
            ' a mode matching no case is treated as error free.
            ErrCheck = False
            ' 画面表示制御
            Select Case m_ProcessShubetu
                ' Backup mode only checks the drive flag and the version control rows already
                ' loaded by GetData. Restore and delete modes scan the backup drive inside
                ' RestoreDeleteErrCheck, which fills m_BackupFiles and m_BackupNendo before the
                ' row counts below read them.
                Case processBackup
                    ' エラーチェック
                    ErrCheck = BackupErrCheck()

                Case processRestore
                    ' エラーチェック
                    ErrCheck = RestoreDeleteErrCheck()

                Case processDelete
                    ' エラーチェック
                    ErrCheck = RestoreDeleteErrCheck()

            End Select

            ' A True result means an error message was shown and the form may already be closing,
            ' so no sheet, combo or drive label is built.
            If ErrCheck = False Then
                Select Case m_ProcessShubetu
                    ' Backup row count comes from the version control master, whereas restore and
                    ' delete row counts come from the number of archive files found on the drive.
                    Case processBackup
                        '件数
                        m_SheetRowCount = m_VersionControlRow.Length
                        '業務名
                        JalnorexHeaderControl1.GyomuName = "バックアップ"
                        '一覧設定
                        SetSheetListBackup()

                    ' SetSheetList walks m_SheetRowCount entries of the file arrays, so the count
                    ' must be set from m_BackupFiles before the call.
                    Case processRestore
                        '件数
                        m_SheetRowCount = m_BackupFiles.Length
                        '業務名
                        JalnorexHeaderControl1.GyomuName = "復旧"
                        '一覧設定
                        SetSheetList()

                    Case processDelete
                        '件数
                        m_SheetRowCount = m_BackupFiles.Length
                        '業務名
                        JalnorexHeaderControl1.GyomuName = "削除"
                        '一覧設定
                        SetSheetList()

                End Select

                'ドライブの種類の取得
                Drive = NullReplace.NStr(m_BackupInfoRow(0).Item("BackupDrive"))
                ' The BackupDrive text is passed as the root path. The codes 0 to 6 follow the
                ' Win32 drive kinds and map to the Japanese labels below.
                DriveChk = GetDriveType(Drive)
                Select Case DriveChk
                    Case 0
                        DriveTypeName = "不明なドライブ"
                    Case 1
                        DriveTypeName = "ルートディレクトリが存在しません"
                    Case 2
                        DriveTypeName = "リムーバブルディスク"
                    Case 3
                        DriveTypeName = "ハードディスク"
                    Case 4
                        DriveTypeName = "ネットワークドライブ"
                    Case 5
                        DriveTypeName = "CD-ROMドライブ"
                    Case 6
                        DriveTypeName = "RAMドライブ"
                End Select

                '処理年度コンボ設定
                GetNendoCombo()

                'ドライブ表示
                lblDeviceName.Text = DriveTypeName & parenthesisLeft & Drive & parenthesisRight


                ' Focus ends on the sheet once loading has finished.
                shtSystemList.Select()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' システムリスト クリック発生時の処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクトから渡される値を格納する変数</param>
    ''' <param name="e">イベントデータを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub shtSystemList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles shtSystemList.Click

        ' In item help mode, a click on the sheet also shows the cell help registered for
        ' shtSystemList.
        If HelpController.Instance.IsItemHelp = True Then
            shtSystemList.Controller.ShowCellHelp("shtSystemList")
        End If

    End Sub

    ''' <summary>
    ''' システムリスト ダブルクリック
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクトから渡される値を格納する変数</param>
    ''' <param name="e">イベントデータを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub shtSystemList_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) Handles shtSystemList.CellDoubleClick
        ' Double clicking a cell runs the same start flow as the F10 key, acting on whatever block
        ' selection the sheet holds at that moment.
        JalnorexFunctionControl1_F10KeyDown()
    End Sub

    ''' <summary>
    ''' 画面表示データ取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetData()

        'バックアップ情報マスタ取得
        GetCmmBackupInfoData()
        'データバージョン管理マスタ取得
        GetFwkVersionControl()
        'サブシステム一覧マスタ取得
        GetFwkSystemListData()
        'サブシステムコントロールマスタ情報
        GetFwkSystemControlData()
        'シート最大カラム数
        m_SheetColumnCount = shtSystemList.Columns.Count - 1
        '初期年度（すべての年度）
        m_Nendo = allNendo

    End Sub

    ''' <summary>
    ''' バックアップ情報マスタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetCmmBackupInfoData()
        ' Each loader creates its own gateway, calls one query with UserContext and keeps only the
        ' first table of the returned data set.
        Dim rtnds As Data.CmmBackupInfoData
        Dim gw As New CmmProgramListSelectLogicGW

        ' The backup info result supplies BackupDrive and BackupSakiDriveChk, which other methods
        ' read from row 0.
        rtnds = gw.GetCmmBackupInfoLogic(UserContext)

        Dim dt As DataTable
        ' Select with no filter copies every row of the table into an array, so later code can
        ' index rows by position.
        dt = rtnds.CmmBackupInfoDataDs.Tables(0)

        '配列に格納
        m_BackupInfoRow = dt.Select

        ' Clearing these locals leaves m_BackupInfoRow intact, because the array still refers to
        ' the table's rows.
        gw = Nothing
        dt = Nothing
        rtnds = Nothing

    End Sub

    ''' <summary>
    ''' データバージョン管理マスタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFwkVersionControl()
        ' The version control rows give the backup row count and the empty check in
        ' BackupErrCheck.
        Dim rtnds As Data.FwkVersionControlData
        Dim gw As New CmmProgramListSelectLogicGW

        ' UserContext is passed so the gateway queries in the signed-in user's context.
        rtnds = gw.SelectDataVersion(UserContext)

        Dim dt As DataTable
        dt = rtnds.FwkVersionControlDs.Tables(0)

        '配列に格納
        m_VersionControlRow = dt.Select

        gw = Nothing
        dt = Nothing
        rtnds = Nothing

    End Sub

    ''' <summary>
    ''' サブシステム一覧マスタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFwkSystemListData()
        ' This table feeds the backup sheet in SetSheetListBackup and the name-to-ID lookup in
        ' GetSituationData.
        Dim rtnds As Data.FwkSystemControlData
        Dim gw As New CmmProgramListSelectLogicGW

        rtnds = gw.SelectSystemList(UserContext)

        ' The whole table is kept, because each sheet refill filters it again with
        ' DataTable.Select.
        m_SystemListDT = rtnds.SystemControlDs.Tables(0)

        gw = Nothing
        rtnds = Nothing

    End Sub

    ''' <summary>
    ''' サブシステムコントロールマスタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFwkSystemControlData()
        ' This table is searched by SubSystemID in SetSheetList to give each archive file a
        ' subsystem name and SortNumber.
        Dim rtnds As Data.FwkSystemControlData
        Dim gw As New CmmProgramListSelectLogicGW

        rtnds = gw.GetSystemControl(UserContext)

        m_SystemControlDT = rtnds.SystemControlDs.Tables(0)

        gw = Nothing
        rtnds = Nothing

    End Sub

    ''' <summary>
    ''' 最新年度取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFreshNendo()
        Dim DateUtil As New Framework.Library.DateUtil
        Dim japanEra As JapaneseEra
        Dim i As Integer
        Dim fileStr As String
        Dim datedata As DateTime
        Dim verdata As Integer

        verdata = CInt(m_VersionControlRow(0).Item("DataVersion"))
        fileStr = verdata & "/04/01"
        datedata = DateTime.Parse(fileStr, System.Globalization.DateTimeFormatInfo.InvariantInfo)

        For i = 1 To m_SheetRowCount - 1
            verdata = CInt(m_VersionControlRow(i).Item("DataVersion"))
            If datedata.Year < verdata Then
                fileStr = verdata & "/04/01"
                datedata = DateTime.Parse(fileStr, System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        Next

        japanEra = DateUtil.ToJapaneseEra(datedata)
        m_FreshNendo = japanEra.Symbol & "." & japanEra.Year


        DateUtil = Nothing

    End Sub

    ''' <summary>
    ''' 処理年度（コンボボックス）取得・表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetNendoCombo()
        ' Builds the year combo and m_ComboNendo. It must run after the sheet is filled, because
        ' backup mode reads each row's year text from sheet column 2. Restore and delete modes
        ' read m_BackupNendo at the same index instead, so the sheet row count there must match
        ' the file count.
        Dim NendoDate As DateTime
        ' Keys are western years, so rows sharing a year collapse into one combo item. Key 0
        ' stands for rows without a year.
        Dim NendoDictionary As New Dictionary(Of Integer, String)
        Dim kvp As New KeyValuePair(Of Integer, String)
        Dim nendoSeireki As String
        Dim index As Integer
        Dim itemData As String

        For i As Integer = 0 To shtSystemList.Rows.Count - 1

            ' データシートにキーの値がセットされている前提でデータ取得
            If m_ProcessShubetu = processBackup Then
                ' Backup mode takes the text the sheet already shows in column 2. That text is
                ' empty when the row's DataVersion was 0.
                itemData = shtSystemList(2, i).Text
            ElseIf m_BackupNendo(i) = "0" Then
                itemData = ""
            Else
                ' Other entries are "yyyy/04/01" strings, turned into era text by ChgWareki with
                ' format 2. SetSheetList uses the same conversion for column 2, so the combo text
                ' equals the cell text.
                itemData = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(m_BackupNendo(i)), 2)
            End If

            ' 保持数を1項目分増加
            ReDim Preserve m_ComboNendo(i)
            ' Keeps the year text of each row, taken in m_BackupFiles order for restore and delete.
            ' SetSheetList compares m_Nendo with this array at the same index it uses for m_BackupFiles.
            m_ComboNendo(i) = itemData
            ' データが存在する場合（NULLま未入力でない場合）
            If Not itemData Is Nothing AndAlso itemData.Trim().Length > 0 Then
                ' Any text from "(" onward is cut off, and ".1.1" is appended so ChgSeireki
                ' receives a full date; its Year then gives the dictionary key.
                nendoSeireki = itemData
                If itemData.Contains("(") Then
                    nendoSeireki = itemData.Substring(0, itemData.IndexOf("("))
                End If
                NendoDate = CmmCommon.ChgSeireki(nendoSeireki & ".1.1")
                index = NendoDate.Year
                ' The first text seen for a year is the one shown; later rows of the same year
                ' only confirm the key.
                If Not NendoDictionary.ContainsKey(index) Then
                    NendoDictionary.Add(index, itemData)
                End If

            Else
                ' Every blank row shares key 0 with an empty text, so at most one blank item is
                ' added.
                If Not NendoDictionary.ContainsKey(0) Then
                    ' （すべての年度）
                    NendoDictionary.Add(0, "")
                End If
            End If

        Next

        ' The two fixed entries come first, followed by the years from newest to oldest; the blank
        ' entry (key 0) comes last. Example: rows of 2019, 2021 and a blank give すべての年度, 最新年度, the
        ' 2021 text, the 2019 text, then the empty item.
        cboNendoSelect.Items.Add(allNendo)
        cboNendoSelect.Items.Add(freshNendo)

        ' 年度リスト設定
        For Each kvp In NendoDictionary.OrderByDescending(Function(x) x.Key)
            cboNendoSelect.Items.Add(kvp.Value)
        Next

        ' m_Nendo already holds すべての年度 from GetData. If the change handler runs here, it finds the
        ' two equal and does not refill the sheet.
        cboNendoSelect.Text = allNendo
    End Sub

    ''' <summary>
    ''' 処理年度（コンボボックス）取得・表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteReGetNendoCombo()
        ' Rebuilds the combo after a delete from the freshly rescanned m_BackupNendo, keeping the
        ' user's year choice when that year still has files.
        Dim DateUtil As New Framework.Library.DateUtil
        Dim SearchNendoCombo() As String
        Dim AddItem As Boolean
        Dim AddNendo As String
        Dim SelectNendo As String
        Dim searchItem As String
        Dim LastIndex As Integer
        Dim i As Integer

        SearchNendoCombo = Nothing
        ' The current text is saved before Clear so it can be put back at the end.
        searchItem = cboNendoSelect.Text
        cboNendoSelect.Items.Clear()

        ' m_ComboNendo is resized from m_BackupNendo's length before being refilled by index, so
        ' it stays aligned with the new file list.
        ReDim Preserve m_ComboNendo(m_BackupNendo.Length)
        cboNendoSelect.Items.Add(allNendo)
        cboNendoSelect.Items.Add(freshNendo)

        For i = 0 To m_BackupNendo.Length - 1

            ' Blank and "0" entries are stored as Nothing and add no combo item. Visual Basic
            ' string comparison treats Nothing as equal to "", so SetSheetList still matches them
            ' against an empty m_Nendo.
            If CBool(Trim(m_BackupNendo(i)) <> "0") And CBool(Trim(m_BackupNendo(i)) <> "") Then
                m_ComboNendo(i) = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(m_BackupNendo(i)), 2)

                ' SearchNendoCombo grows by one slot per dated file and may hold duplicates; they
                ' are filtered out when items are added below.
                If SearchNendoCombo Is Nothing Then
                    ReDim Preserve SearchNendoCombo(0)
                    SearchNendoCombo(0) = m_ComboNendo(i)
                Else
                    ReDim Preserve SearchNendoCombo(SearchNendoCombo.Length)
                    SearchNendoCombo(SearchNendoCombo.Length - 1) = m_ComboNendo(i)
                End If
            Else
                m_ComboNendo(i) = Nothing
            End If

        Next

        cboNendoSelect.Text = allNendo

        ' 年度リスト設定
        If Not SearchNendoCombo Is Nothing Then

            ' Each candidate is compared, after trimming, with every existing item's Content, so a
            ' year already listed is not added twice. m_BackupFiles is sorted newest first, so the
            ' items keep that order.
            For Each AddNendo In SearchNendoCombo

                AddItem = True
                For index As Integer = 0 To cboNendoSelect.Items.Count - 1
                    SelectNendo = CStr(cboNendoSelect.Items(index).Content)
                    If CBool(Trim(AddNendo) = Trim(SelectNendo)) Then
                        AddItem = False
                        Exit For
                    End If
                Next

                If AddItem = True Then
                    cboNendoSelect.Items.Add(AddNendo)
                End If
                cboNendoSelect.Refresh()
            Next

            ' The saved text is put back only if an item with that text still exists. Otherwise
            ' the combo stays on すべての年度.
            For LastIndex = 0 To cboNendoSelect.Items.Count - 1
                If CBool(Trim(searchItem) = Trim(CStr(cboNendoSelect.Items(LastIndex).Content))) Then
                    cboNendoSelect.Text = searchItem
                    Exit For
                End If
            Next
        End If

        ' m_Nendo is synced with the final combo text so that the SetSheetList call that follows
        ' filters by it.
        m_Nendo = cboNendoSelect.Text

        DateUtil = Nothing
    End Sub

    ''' <summary>
    ''' 処理年度コンボボックス変更イベント
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクトから渡される値を格納する変数</param>
    ''' <param name="e">イベントデータを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub CboNendoSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNendoSelect.SelectedIndexChanged
        Try
            ' The sheet is refilled only when the text differs from the current filter, which also
            ' suppresses a refill when code sets the text to the value already held.
            If m_Nendo <> cboNendoSelect.Text Then

                ' Both fixed texts and any year text are stored unchanged. The sheet builders tell
                ' them apart by comparing with allNendo and freshNendo.
                Select Case cboNendoSelect.Text
                    Case allNendo
                        m_Nendo = allNendo
                    Case freshNendo
                        m_Nendo = freshNendo
                    Case Else
                        m_Nendo = cboNendoSelect.Text
                End Select

                ' Backup mode filters the system list table, while the other modes filter the
                ' scanned file arrays.
                If m_ProcessShubetu = processBackup Then
                    SetSheetListBackup()
                Else
                    SetSheetList()
                End If

            End If
        Catch ex As Exception
            ' Errors from a refill are shown and logged, but the form stays open with whatever
            ' rows the sheet holds.
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' 処理年度コンボボックスドロップダウンを閉じた時の処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクトから渡される値を格納する変数</param>
    ''' <param name="e">イベントデータを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub cboNendoSelect_DropDownClose(ByVal sender As Object, _
                                             ByVal e As System.EventArgs) Handles cboNendoSelect.DropDownClose

        Try
            ' Focus goes back to the sheet after the drop-down closes.
            shtSystemList.Select()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' 全て選択ボタンを押下時の処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクトから渡される値を格納する変数</param>
    ''' <param name="e">イベントデータを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub BtnAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllSelect.Click
        Try
            ' An empty sheet is left alone.
            If 0 < shtSystemList.Rows.Count Then
                ' The range text is "1:" followed by the row count, e.g. "1:5" for five rows.
                ' BlockSelect makes it a block selection, which GetBlocks later hands to the start
                ' key.
                shtSystemList.CellRange = New GrapeCity.Win.ElTabelle.Range("1:" & shtSystemList.Rows.Count)
                shtSystemList.UIAction = GrapeCity.Win.ElTabelle.UIAction.BlockSelect
                shtSystemList.Select()
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' ヘルプ表示ボタンを押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FrmCmmDataListHistry_F1KeyDown() Handles JalnorexFunctionControl1.F1KeyDown
        Try
            Dim help As HelpController
            ' Form-level help comes from the shared HelpController instance. This local variable
            ' hides the field of the same name.
            help = HelpController.Instance
            help.ShowFormHelp(Me)
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' 開始ボタンを押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F10KeyDown() Handles JalnorexFunctionControl1.F10KeyDown

        Dim CellBlock() As GrapeCity.Win.ElTabelle.Range
        Dim Result As System.Windows.Forms.DialogResult
        Dim chkDeletereget As Boolean = True

        Try
            ' 処理進捗状況画面へ
            CellBlock = shtSystemList.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Rows)

            If CellBlock.Length = 0 Then
                ' PLS_ERR_004 receives the mode name as SYORINAME.
                CmmCommon.ShowMessage(UserContext, "PLS_ERR_004", "SYORINAME", m_processShubetuName)

                Exit Sub
            End If

            ' メッセージ
            Result = CmmCommon.ShowMessage(UserContext, "PLS_CONFIRM_001", "SYORINAME", m_processShubetuName)

            ' Only OK runs the job; any other answer skips the progress form.
            If Result = System.Windows.Forms.DialogResult.OK Then
                OpenProgramListProgress(CellBlock)
            End If

            ' The delete refresh runs after the confirm dialog whatever the answer, rescanning the
            ' drive so deleted archives drop out of the list.
            If m_ProcessShubetu = processDelete Then
                ' True means the backup folder was not found and the form was closed after the
                ' message, so nothing is rebuilt.
                chkDeletereget = GetBackupFile()
                If chkDeletereget = True Then
                    Exit Sub
                End If
                ' Order matters here. The row count must follow the new file list before
                ' DeleteReGetNendoCombo resets m_ComboNendo and m_Nendo, and SetSheetList reads
                ' all three.
                m_SheetRowCount = m_BackupFiles.Length
                DeleteReGetNendoCombo()
                SetSheetList()
            End If
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' 閉じるボタン押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown

        Try
            ' F12 closes the form. A failure while closing is logged, and the close is tried once
            ' more.
            Me.Close()
        Catch ex As Exception
            UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Hand, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' 初期エラーチェック
    ''' </summary>
    ''' <returns>[True]:エラーあり
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ErrCheck() As Boolean
        Dim Result As System.Windows.Forms.DialogResult

        ' This drive check is shared by every mode. When BackupSakiDriveChk in row 0 is not true,
        ' PLS_ERR_001 is shown, the form is closed and True is returned whatever the dialog
        ' answer.
        If Not NullReplace.NBool(m_BackupInfoRow(0).Item("BackupSakiDriveChk")) Then

            Result = CmmCommon.ShowMessage(UserContext, "PLS_ERR_001", Nothing, Nothing)
            Me.Close()
            Return True

        End If

        Return False
    End Function

    ''' <summary>
    ''' バックアップのエラーチェック
    ''' </summary>
    ''' <returns>[True]:エラーあり
    ''' </returns>
    ''' <remarks></remarks>
    Private Function BackupErrCheck() As Boolean
        Dim Result As System.Windows.Forms.DialogResult
        Dim CheckErr As Boolean

        ' The drive check runs first and its error ends the check at once.
        CheckErr = ErrCheck()
        If CheckErr = True Then
            Return True
        End If

        ' With no version control rows, PLS_ERR_002 is shown and True is returned. The form closes
        ' only on OK, so another answer leaves the form open with nothing built.
        If m_VersionControlRow.Length = 0 Then
            Result = CmmCommon.ShowMessage(UserContext, "PLS_ERR_002", Nothing, Nothing)
            If Result = Windows.Forms.DialogResult.OK Then
                Me.Close()
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' 復旧・削除のエラーチェック
    ''' </summary>
    ''' <returns>[True]:エラーあり
    ''' </returns>
    ''' <remarks></remarks>
    Private Function RestoreDeleteErrCheck() As Boolean
        Dim Result As System.Windows.Forms.DialogResult
        Dim CheckErr As Boolean

        ' The checks run in a fixed order: drive flag, then the archive scan (which can itself
        ' close the form), then the empty-list test.
        CheckErr = ErrCheck()
        If CheckErr = True Then
            Return True
        End If

        CheckErr = GetBackupFile()
        If CheckErr = True Then
            Return True
        End If

        ' A readable folder with no matching archive shows PLS_ERR_003, the same message as a
        ' missing folder.
        If m_BackupFiles.Length = 0 Then
            Result = CmmCommon.ShowMessage(UserContext, "PLS_ERR_003", Nothing, Nothing)
            If Result = Windows.Forms.DialogResult.OK Then
                Me.Close()
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' バックアップファイル読み込み
    ''' </summary>
    ''' <returns>[True]:エラーあり
    ''' </returns>
    ''' <remarks></remarks>
    Private Function GetBackupFile() As Boolean
        Dim backupFileList As String
        Dim fileNames As String
        Dim BackupFiles1() As String
        Dim StringNum As Integer
        Dim iBorderLine As String
        Dim result As Boolean
        Dim oneIdentity As DialogResult
        Dim i As Integer

        ' Archives live in PAPBACK\PROGRAM under the BackupDrive text; e.g. a drive of "E:" gives
        ' "E:\PAPBACK\PROGRAM\".
        backupFileList = CStr(m_BackupInfoRow(0).Item("BackupDrive")) & "\PAPBACK\PROGRAM\"
        ' The wildcard matches names that start with PG and end with APP.ZIP.
        fileNames = "PG*APP.ZIP"
        result = False

        result = IO.Directory.Exists(backupFileList)

        ' When the folder is missing, True is returned only if the message is closed with OK.
        ' Otherwise execution continues to the listing below.
        If result = False Then
            oneIdentity = CmmCommon.ShowMessage(UserContext, "PLS_ERR_003", Nothing, Nothing)
            If oneIdentity = DialogResult.OK Then
                Me.Close()
                Return True
            End If
        End If

        BackupFiles1 = IO.Directory.GetFiles(backupFileList, fileNames)

        ' Keep only the file name after the last "\" or "/" (Mono joins the name with "/"), since
        ' the name offsets count from its first character.
        For i = 0 To BackupFiles1.Length - 1
            StringNum = BackupFiles1(i).LastIndexOfAny("\/".ToCharArray())
            BackupFiles1(i) = BackupFiles1(i).Substring(StringNum + 1)
        Next

        ' The names are sorted before m_BackupNendo is built so that both arrays share one order.
        m_BackupFiles = backupFileSort(BackupFiles1)

        ' m_BackupNendo gets an upper bound equal to the file count; only slots 0 to count - 1 are
        ' filled below.
        ReDim m_BackupNendo(m_BackupFiles.Length)
        For i = 0 To m_BackupFiles.Length - 1

            ' Example: "PGXYZ2020V2(5)APP.ZIP" yields "2020", stored as "2020/04/01". A name with
            ' no digits at offset 5 yields "0", stored unchanged.
            iBorderLine = GetBackupFileNendo(m_BackupFiles(i))

            If iBorderLine = "0" Then
                m_BackupNendo(i) = iBorderLine
            Else
                m_BackupNendo(i) = iBorderLine & "/04/01"
            End If

        Next

        Return False
    End Function

    ''' <summary>
    ''' バックアップファイルリビジョン取得
    ''' </summary>
    ''' <param name="backupFileName">バックアップファイル名</param>
    ''' <returns>取得したデータ</returns>
    ''' <remarks></remarks>
    Private Function GetBackupFileRevision(ByVal backupFileName As String) As String
        Dim strRevision As Integer
        Dim dataRevision As String
        Dim intlength As Integer

        ' Takes the text between the first "(" and the last ")". The start is the index after "(",
        ' and the length is the index of the last ")" minus that start. E.g.
        ' "PGXYZ2020V2(5)APP.ZIP" gives "5".
        strRevision = backupFileName.IndexOf(parenthesisLeft)
        strRevision = strRevision + 1
        intlength = backupFileName.LastIndexOf(parenthesisRight)
        intlength = intlength - strRevision
        dataRevision = backupFileName.Substring(strRevision, intlength)

        GetBackupFileRevision = dataRevision

    End Function

    ''' <summary>
    ''' バックアップファイル年度取得
    ''' </summary>
    ''' <param name="backupFileName">バックアップファイル名</param>
    ''' <returns>取得したデータ</returns>
    ''' <remarks></remarks>
    Private Function GetBackupFileNendo(ByVal backupFileName As String) As String
        ' The year is the four characters at offset 5, right after "PG" and the three-character
        ' system ID. Non-numeric text there gives "0"; e.g. "PGXYZV2(5)APP.ZIP" has "V2(5" at that
        ' offset, so the result is "0".
        Dim strStrEnd As Integer = 5
        Dim intLength As Integer = 4

        If Not IsNumeric(backupFileName.Substring(strStrEnd, intLength)) Then
            Return "0"
        Else
            Return backupFileName.Substring(strStrEnd, intLength)
        End If
    End Function

    ''' <summary>
    ''' バックアップファイルシステムID取得
    ''' </summary>
    ''' <param name="backupFileName">バックアップファイル名</param>
    ''' <returns>取得したデータ</returns>
    ''' <remarks></remarks>
    Private Function GetBackupFileSystemID(ByVal backupFileName As String) As String
        ' The system ID is the three characters at offset 2, after "PG"; e.g.
        ' "PGXYZ2020V2(5)APP.ZIP" gives "XYZ". SetSheetList puts it into a DataTable filter.
        Dim strStrEnd As Integer = 2
        Dim intLength As Integer = 3

        Return backupFileName.Substring(strStrEnd, intLength)

    End Function

    ''' <summary>
    ''' バックアップファイルバージョン取得
    ''' </summary>
    ''' <param name="backupFileName">バックアップファイル名</param>
    ''' <returns>バージョン</returns>
    ''' <remarks></remarks>
    Private Function GetBackupFileVersion(ByVal backupFileName As String) As String
        Dim strStrEnd As Integer = 0
        ' The version is everything before the first "(". Callers pass the name already cut at
        ' offset 5 or 9, e.g. "V2(5)APP.ZIP" gives "V2".
        Dim intLength As Integer = backupFileName.IndexOf(parenthesisLeft)

        Return backupFileName.Substring(strStrEnd, intLength)

    End Function

    ''' <summary>
    ''' シートリストの作成(バックアップ）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSheetListBackup()

        Dim intRow As Integer
        Dim datarow() As DataRow
        Dim DateUtil As New Framework.Library.DateUtil
        Dim nendoData As DateTime
        Dim cultureInfo As New System.Globalization.CultureInfo("ja-JP", True)
        Try
            cultureInfo.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
            ' Redraw is turned off while rows are added and turned back on in Finally, even when
            ' an exception is rethrown.
            shtSystemList.Redraw = False
            ' MaxRows 0 empties the sheet. Rows are then added one at a time by raising MaxRows.
            shtSystemList.MaxRows = 0

            Dim filterStr As String
            Dim sortStr As String

            filterStr = ""
            sortStr = ""

            ' Rows with SubSystemID 'Kyu' are left out in every branch.
            If m_Nendo = allNendo Then
                filterStr = "SubSystemID <> 'Kyu'"
            ElseIf m_Nendo = freshNendo Then
                filterStr = "SubSystemID <> 'Kyu'"
                ' The newest view sorts by ID, then DataVersion descending, so the first row of
                ' each ID is its newest version, which NendoSearch keeps.
                sortStr = "SubSystemID ASC, DataVersion DESC"
            Else
                ' An empty year text is the combo's blank entry and selects the DataVersion 0
                ' rows.
                If m_Nendo.Trim.Length <= 0 Then
                    filterStr = "SubSystemID <> 'Kyu' AND DataVersion = 0"
                Else
                    ' The year text is turned back into a western year: DelOldEra is applied,
                    ' ".1.1" is appended, ChgSeireki makes a date, and its Year goes into the
                    ' filter.
                    nendoData = CmmCommon.NullReplaceDate(CmmCommon.ChgSeireki(CmmCommon.DelOldEra(m_Nendo) & ".1.1"))

                    filterStr = "SubSystemID <> 'Kyu' AND DataVersion = " & nendoData.Year

                End If
            End If

            ' Rows arrive in the table's own order unless the newest view supplied a sort.
            datarow = m_SystemListDT.Select(filterStr, sortStr)


            For intRow = 0 To datarow.Length - 1
                shtSystemList.MaxRows += 1
                'サブシステム名
                shtSystemList.Item(0, intRow).Text = NullReplace.NStr(datarow(intRow).Item("SubSystemName"))
                'バージョン（リビジョン）
                shtSystemList.Item(1, intRow).Text = NullReplace.NStr(datarow(intRow).Item("DisplayVersion")) _
                                                     & parenthesisLeft & NullReplace.NStr(datarow(intRow).Item("Revision")) _
                                                     & parenthesisRight
                '処理年度
                If NullReplace.NInt(datarow(intRow).Item("DataVersion")) = 0 Then
                    ' DataVersion 0 shows a blank year. Any other value shows the era text of
                    ' April 1 of that year, e.g. 2020 becomes ChgWareki of "2020/04/01" with
                    ' format 2.
                    shtSystemList.Item(2, intRow).Text = ""
                Else
                    shtSystemList.Item(2, intRow).Text = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(NullReplace.NStr(datarow(intRow).Item("DataVersion")) & "/04/01"), 2)
                End If

                'シストムID
                shtSystemList.Item(3, intRow).Text = CommonAction.NullChangestr(datarow(intRow).Item("SubSystemID"))

                ' Column 4 holds SortNumber as a value so sheet sorts can order by it. Column 3
                ' holds the ID that NendoSearch groups on.
                shtSystemList.Item(4, intRow).Value = CommonAction.NullChangeint(datarow(intRow).Item("SortNumber"))

            Next intRow

            If m_Nendo = freshNendo Then
                NendoSearch()
            End If

            shtSystemList.Controller.InitSheet()
            shtSystemList.RowHeaders.GetColumn(0).CaptionFormat = ""
            shtSystemList.Rows.SetAllRowsHeight(18)

        Catch ex As Exception
            ' Exceptions pass to the caller's handler, which shows and logs them.
            Throw ex

        Finally
            shtSystemList.Redraw = True
        End Try
    End Sub

    ''' <summary>
    ''' シートリストの作成（復旧・削除）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetSheetList()

        Dim intRowCount As Integer
        Dim intLineCount As Integer
        Dim datarow() As DataRow
        Dim filterStr As String
        Dim sortStr As String


        Dim sortItem1 As GrapeCity.Win.ElTabelle.SortItem
        Dim sortItem2 As GrapeCity.Win.ElTabelle.SortItem
        Dim gcsortitem(1) As GrapeCity.Win.ElTabelle.SortItem

        Try
            ' The SheetController field is bound to the sheet's controller before any row work,
            ' and NendoSearch reuses it.
            SheetController = shtSystemList.Controller
            SheetController.InitSheet()

            shtSystemList.Redraw = False
            shtSystemList.MaxRows = 0


            filterStr = ""
            sortStr = ""

            ' For all years and for newest, sheet row i belongs to file i, so the sheet is sized
            ' to m_SheetRowCount up front.
            If (m_Nendo = allNendo) Or (m_Nendo = freshNendo) Then

                shtSystemList.MaxRows = m_SheetRowCount

                For intRowCount = 0 To m_BackupFiles.Length - 1

                    ' The ID taken from the file name is quoted, with single quotes doubled for
                    ' the filter expression.
                    filterStr = "SubSystemID = '"
                    filterStr = filterStr & GetBackupFileSystemID(m_BackupFiles(intRowCount)).Replace("'", "''")
                    filterStr = filterStr & "'"

                    'サブシステムリストから情報取得
                    datarow = m_SystemControlDT.Select(filterStr, sortStr)

                    ' If several control rows share the ID, each rewrites the same sheet row and
                    ' the last one's values stay. With no match, the row stays blank.
                    For intLineCount = 0 To datarow.Length - 1
                        'サブシステム名
                        shtSystemList.Item(0, intRowCount).Text = CStr(datarow(intLineCount).Item("SubSystemName"))

                        ' A "0" year means the name has no year digits, so the version starts at
                        ' offset 5. Dated names skip four more characters and start at offset 9.
                        If m_BackupNendo(intRowCount) = "0" Then
                            'バージョン（リビジョン）
                            shtSystemList.Item(1, intRowCount).Text = GetBackupFileVersion(m_BackupFiles(intRowCount).Substring(5)) _
                                                                      & parenthesisLeft & GetBackupFileRevision(m_BackupFiles(intRowCount)) _
                                                                      & parenthesisRight
                            '処理年度
                            shtSystemList.Item(2, intRowCount).Text = ""
                        Else
                            'バージョン（リビジョン）
                            shtSystemList.Item(1, intRowCount).Text = GetBackupFileVersion(m_BackupFiles(intRowCount).Substring(9)) _
                                                                      & parenthesisLeft & GetBackupFileRevision(m_BackupFiles(intRowCount)) _
                                                                      & parenthesisRight
                            '処理年度
                            shtSystemList.Item(2, intRowCount).Text = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(m_BackupNendo(intRowCount)), 2)
                        End If
                        'ｼｽﾃﾑID
                        shtSystemList.Item(3, intRowCount).Text = CommonAction.NullChangestr(datarow(intLineCount).Item("SubSystemID"))
                        shtSystemList.Item(4, intRowCount).Value = CommonAction.NullChangeint(datarow(intLineCount).Item("SortNumber"))
                    Next intLineCount
                Next intRowCount

                If m_Nendo = freshNendo Then
                    ' For newest, rows are sorted by name and year, both descending, then
                    ' NendoSearch drops the later rows of each ID and sorts again.
                    sortItem1 = New GrapeCity.Win.ElTabelle.SortItem(0, True, GrapeCity.Win.ElTabelle.SortOrder.Descending)   'サブシステム名（降順）
                    sortItem2 = New GrapeCity.Win.ElTabelle.SortItem(2, True, GrapeCity.Win.ElTabelle.SortOrder.Descending)  '年度（降順）
                    gcsortitem(0) = sortItem1
                    gcsortitem(1) = sortItem2
                    shtSystemList.Sort(gcsortitem)

                    SheetController.InitSheet()

                    NendoSearch()
                End If

            Else

                ' intLineCount counts only matching files, so they fill sheet rows 0, 1, 2 and so
                ' on in file order.
                intLineCount = 0

                For intRowCount = 0 To m_SheetRowCount - 1

                    ' m_ComboNendo holds each file's year text at the file's index, so equality
                    ' picks the files of the chosen year. An empty m_Nendo matches undated files.
                    If m_Nendo = m_ComboNendo(intRowCount) Then
                        shtSystemList.MaxRows += 1
                        filterStr = "SubSystemID = '"
                        filterStr = filterStr & GetBackupFileSystemID(m_BackupFiles(intRowCount)).Replace("'", "''")
                        filterStr = filterStr & "'"

                        ' Reading datarow(0) expects at least one control row for the ID.
                        datarow = m_SystemControlDT.Select(filterStr, sortStr)

                        'サブシステム名
                        shtSystemList.Item(0, intLineCount).Text = CStr(datarow(0).Item("SubSystemName"))

                        If m_BackupNendo(intRowCount) = "0" Then
                            'バージョン（リビジョン）
                            shtSystemList.Item(1, intLineCount).Text = GetBackupFileVersion(m_BackupFiles(intRowCount).Substring(5)) _
                                                                       & parenthesisLeft & GetBackupFileRevision(m_BackupFiles(intRowCount)) _
                                                                       & parenthesisRight
                            '処理年度
                            shtSystemList.Item(2, intLineCount).Text = ""
                        Else
                            'バージョン（リビジョン）
                            shtSystemList.Item(1, intLineCount).Text = GetBackupFileVersion(m_BackupFiles(intRowCount).Substring(9)) _
                                                                       & parenthesisLeft & GetBackupFileRevision(m_BackupFiles(intRowCount)) _
                                                                       & parenthesisRight
                            '処理年度
                            shtSystemList.Item(2, intLineCount).Text = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(m_BackupNendo(intRowCount)), 2)

                        End If
                        'ｼｽﾃﾑID
                        shtSystemList.Item(3, intLineCount).Text = CommonAction.NullChangestr(datarow(0).Item("SubSystemID"))
                        shtSystemList.Item(4, intLineCount).Value = CommonAction.NullChangeint(datarow(0).Item("SortNumber"))
                        intLineCount = intLineCount + 1
                    End If
                Next intRowCount

            End If

            ' Every view except newest ends sorted by year ascending, then SortNumber descending.
            ' The newest view already got this order inside NendoSearch.
            If (m_Nendo <> freshNendo) Then
                sortItem1 = New GrapeCity.Win.ElTabelle.SortItem(2, True, GrapeCity.Win.ElTabelle.SortOrder.Ascending)   '年度（昇順)
                sortItem2 = New GrapeCity.Win.ElTabelle.SortItem(4, True, GrapeCity.Win.ElTabelle.SortOrder.Descending)  '順番号（降順）
                gcsortitem(0) = sortItem1
                gcsortitem(1) = sortItem2
                shtSystemList.Sort(gcsortitem)

                SheetController.InitSheet()

            End If

            shtSystemList.RowHeaders.GetColumn(0).CaptionFormat = ""
            shtSystemList.Rows.SetAllRowsHeight(18)

        Catch ex As Exception

            ' Exceptions pass to the calling handler, while Finally still turns Redraw back on.
            Throw ex

        Finally
            shtSystemList.Redraw = True
        End Try

    End Sub

    ''' <summary>
    ''' バックアップファイルソート
    ''' </summary>
    ''' <param name="backupFiles"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function backupFileSort(ByVal backupFiles() As String) As String()
        Dim i As Integer
        Dim j As Integer
        Dim tmp As String
        Dim nemdoCheck1 As String
        Dim nendoCheck2 As String

        ' Exchange sort on the year in each name, newest first. Undated names count as 0 and sink
        ' to the end; e.g. 2019, undated, 2021 becomes 2021, 2019, undated. The array is sorted in
        ' place, and the same array is returned.
        For i = 0 To backupFiles.Length - 2
            For j = i + 1 To backupFiles.Length - 1
                If i <> j Then
                    nemdoCheck1 = GetBackupFileNendo(backupFiles(i))
                    nendoCheck2 = GetBackupFileNendo(backupFiles(j))
                    ' GetBackupFileNendo returns either four digits or "0", so both values reach
                    ' the comparison.
                    If IsNumeric(nemdoCheck1) And IsNumeric(nendoCheck2) Then
                        If CInt(nemdoCheck1) < CInt(nendoCheck2) Then
                            tmp = backupFiles(i)
                            backupFiles(i) = backupFiles(j)
                            backupFiles(j) = tmp
                        End If
                    End If
                End If
            Next
        Next

        backupFileSort = backupFiles

    End Function

    ''' <summary>
    ''' 処理進捗状況 起動
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenProgramListProgress(ByVal cellRow() As GrapeCity.Win.ElTabelle.Range)

        Dim progressForm As New frmCmmProgramListProgress
        Dim SituationForm As New frmCmmProgramListSituation
        Dim backupDataHolder As New ProgramBackupDataHolder
        Dim logkeep As String
        Dim TempFileName As String

        ' The temp file path is built under the folder setting read through RegUtil. Whether that
        ' file exists after a run decides whether the situation form is shown.
        logkeep = RegUtil.GetSettingString("ePAPFolder", "SystemInfo")

        TempFileName = logkeep & "\Backup\TEMP\ProgramListSituation.TXT"

        ' The holder carries the mode, the selected subsystem list and the backup drive to the
        ' progress form, which reports back through Status.
        backupDataHolder.ShoriKbn = m_ProcessShubetu
        Dim wkParam() As ProgramBackupDataHolder.ProgramBackupDataHolderStruct
        wkParam = GetSituationData(cellRow)
        backupDataHolder.SubSystem = wkParam
        backupDataHolder.BackupDrive = CStr(m_BackupInfoRow(0).Item("BackupDrive"))

        ' 処理進捗状況
        FormController.Instance.ShowDialog(progressForm, Me, backupDataHolder)

        ' Status 0 shows the situation form when the temp file exists, then PLS_END_001. Status 1
        ' shows PLS_END_002, and status 2 shows PLS_END_003. Any other value shows nothing.
        Select Case backupDataHolder.Status
            Case 0
                If IO.File.Exists(TempFileName) Then
                    FormController.Instance.ShowDialog(SituationForm, Me, Nothing)
                End If
                CmmCommon.ShowMessage(UserContext, "PLS_END_001", "SYORINAME", m_processShubetuName)
            Case 1
                CmmCommon.ShowMessage(UserContext, "PLS_END_002", "SYORINAME", m_processShubetuName)
            Case 2
                CmmCommon.ShowMessage(UserContext, "PLS_END_003", Nothing, Nothing)
        End Select

        SituationForm = Nothing
        progressForm = Nothing
    End Sub

    ''' <summary>
    ''' 処理進捗状況へ データ作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetSituationData(ByVal cellRow() As GrapeCity.Win.ElTabelle.Range) As ProgramBackupDataHolder.ProgramBackupDataHolderStruct()
        Dim datarows() As DataRow
        Dim filterStr As String
        Dim sortStr As String = "SortNumber"
        Dim SubSystemInfo As ProgramBackupDataHolder.ProgramBackupDataHolderStruct
        Dim subsysinfo() As ProgramBackupDataHolder.ProgramBackupDataHolderStruct
        Dim count1 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim totalcnt As Integer
        Dim blockCount As Integer

        ' The first pass counts the rows across all blocks to size rowarray; e.g. blocks covering
        ' rows 3 to 4 and row 0 give 3.
        For i = 0 To cellRow.Length - 1
            For j = cellRow(i).TopRow To cellRow(i).BottomRow
                totalcnt += 1
            Next
        Next

        Dim rowarray(totalcnt - 1) As Integer
        blockCount = 0

        For i = 0 To cellRow.Length - 1
            count1 = 0
            For j = cellRow(i).TopRow To cellRow(i).BottomRow
                ' Each block's rows are numbered upward from its Position.Row and appended after
                ' the rows of the previous blocks.
                rowarray(blockCount + count1) = cellRow(i).Position.Row + count1
                count1 += 1
            Next
            blockCount = blockCount + count1
        Next

        ' Sorting makes the list follow sheet order whatever order the blocks were selected in;
        ' e.g. [3, 4, 0] becomes [0, 3, 4].
        Dim sortarray() As Integer = RowSort(rowarray)

        count1 = 0

        For j = 0 To totalcnt - 1
            'データバージョン
            If (shtSystemList(2, sortarray(j)).Text = "____/__/__") Or (shtSystemList(2, sortarray(j)).Text = "") Then
                SubSystemInfo.DataVersion = "0"
            Else
                SubSystemInfo.DataVersion = CStr(CmmCommon.ChgSeireki(CmmCommon.DelOldEra(shtSystemList(2, sortarray(j)).Text) & ".1.1").Year)
            End If
            'サブシステム名
            filterStr = "SubSystemName = '"
            ' The ID is looked up by the name in column 0, ordered by SortNumber, and the first
            ' match is used, so each name needs to map to one ID.
            filterStr = filterStr & shtSystemList(0, sortarray(j)).Text.Replace("'", "''")
            filterStr = filterStr & "'"
            datarows = m_SystemListDT.Select(filterStr, sortStr)

            SubSystemInfo.SubSystemID = CStr(datarows(0).Item("SubSystemID"))

            ' The result array grows by one entry per row, in sorted row order.
            ReDim Preserve subsysinfo(count1)
            subsysinfo(count1) = SubSystemInfo
            count1 += 1
        Next
        Return subsysinfo
    End Function

    ''' <summary>
    ''' 選択行の並び替え
    ''' </summary>
    ''' <param name="rowSelected">選択された行数配列</param>
    ''' <returns>整理後配列</returns>
    ''' <remarks></remarks>
    Private Function RowSort(ByVal rowSelected() As Integer) As Integer()
        Dim i As Integer
        Dim j As Integer
        Dim tmp As Integer

        ' Ascending exchange sort of the row numbers, done in place; the same array is returned.
        For i = 0 To rowSelected.Length - 2
            For j = i + 1 To rowSelected.Length - 1
                If i <> j Then
                    If rowSelected(j) < rowSelected(i) Then
                        tmp = rowSelected(i)
                        rowSelected(i) = rowSelected(j)
                        rowSelected(j) = tmp
                    End If
                End If
            Next
        Next

        Return rowSelected
    End Function

    ''' <summary>
    ''' フォームがクローズした時の処理
    ''' </summary>
    ''' <param name="sender">呼び出し元オブジェクトから渡される値を格納する変数</param>
    ''' <param name="e">イベントデータを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub frmCmmProgramListSelect_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed

        ' The message gateway reference is released when the form closes.
        messageInfo = Nothing

    End Sub

    ''' <summary>
    ''' 重複データ削除＆並び替え
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NendoSearch()

        ' 並び替えクラス
        Dim sortItem1 As New GrapeCity.Win.ElTabelle.SortItem(2, True, GrapeCity.Win.ElTabelle.SortOrder.Ascending)  ' 年度（昇順）
        Dim sortItem2 As New GrapeCity.Win.ElTabelle.SortItem(4, True, GrapeCity.Win.ElTabelle.SortOrder.Descending)  ' 順番号（降順）
        Dim gcsortitem(1) As GrapeCity.Win.ElTabelle.SortItem
        ' The loop starts at 1 because row 0 seeds PreviewSystem.
        Dim i As Integer = 1
        Dim j As Integer = 0

        Try
            ' シートがない場合は終了
            If shtSystemList.Rows.Count = 0 Then
                ' An empty sheet returns before row 0 is read.
                Exit Sub
            End If

            SheetController = shtSystemList.Controller
            SheetController.InitSheet()

            shtSystemList.Redraw = False

            Dim PreviewSystem As String = CommonAction.NullChangestr(shtSystemList.Item(3, 0).Value())
            Dim CurrentSystem As String

            ' Rows.Count is read again on each pass, because deletions shrink the sheet.
            Do While i < shtSystemList.Rows.Count

                CurrentSystem = CommonAction.NullChangestr(shtSystemList.Item(3, i).Value())

                ' Only adjacent rows with the same ID are removed, keeping the first row of each
                ' run, so callers sort first; e.g. IDs A, A, B, B, B, C leave A, B, C.
                If PreviewSystem = CurrentSystem Then
                    ' 重複データの削除
                    SheetController.DeleteLine(i)
                    ' Stepping back cancels the increment below, so the row that moved into index
                    ' i is checked next.
                    i = i - 1
                Else
                    PreviewSystem = CommonAction.NullChangestr(shtSystemList.Item(3, i).Value())
                End If
                i = i + 1
            Loop

            gcsortitem(0) = sortItem1
            gcsortitem(1) = sortItem2

            ' The survivors are ordered by year ascending, then SortNumber descending, the same
            ' order SetSheetList uses for its other views.
            shtSystemList.Sort(gcsortitem)
            SheetController.InitSheet()
            Return

        Catch ex As Exception
            Throw ex
        Finally
            sortItem1 = Nothing
            sortItem2 = Nothing
            gcsortitem = Nothing
            ' Redraw is turned back on in Finally, so an exception thrown during deletion or
            ' sorting cannot leave the sheet frozen.
            shtSystemList.Redraw = True
        End Try
    End Sub

End Class
