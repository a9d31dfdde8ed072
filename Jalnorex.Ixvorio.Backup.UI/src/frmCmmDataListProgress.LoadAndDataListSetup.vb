' Runs the load sequence of the progress list form for backup, restore, delete, transmission,
' reception and communication-delete jobs, all selected by MyDataHolder.ShoriKbn. Load normalises
' the year filters and fixes the sheet's column range. It then reads either the backup info row or
' the communication info row and works out the destination drive kind and display name. Last, it
' builds the list either from client records in the database (sending side) or from a client info
' file (receiving side). Helpers report failure by setting the shared PrvIntErrNum to 2. Load
' checks that field after each step and, on failure, ends through PrvSubErrDLP.
Imports Jalnorex.Ixvorio.Framework.Library.DataSetUtil
Imports Jalnorex.Ixvorio.Framework.Library.NullReplace
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.UI.UIUtil
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Data.FwkConst
Imports Jalnorex.Ixvorio.Framework.Library.ExtException
Imports Jalnorex.Ixvorio.Framework.Library.FileIO
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports System.Runtime.InteropServices
Partial Public Class frmCmmDataListProgress
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "宣言"

    'バックアップ情報クラス
    'バックアップ情報行

    'データ通信情報クラス

    'データ通信情報行

#End Region

#Region "フォームロード"

    ''' <summary>
    ''' Each failure path shows a message, calls PrvSubErrDLP and exits, so no later step runs on a
    ''' half-initialised form.
    ''' </summary>
    Private Sub frmCmmDataListProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim NendoKbnInfo As String

        ' Both flags are reset because the later PrvIntErrNum = 2 checks would otherwise react to
        ' a value left over from an earlier run.
        m_runflg = 0
        PrvIntErrNum = 0

        Try
            System.GC.Collect()
            ' If DataHolder is not a DataBackupDataHolder, CType throws, and the outer Catch
            ' reports it as a general error.
            MyDataHolder = CType(Me.DataHolder, DataBackupDataHolder)
            '画面の状態　と終了区分フラグがクリア

            m_endkbn = 1

            ' Rewrites date-like year entries in place as yyyy/MM/dd for logging, so a
            ' single-digit month or day is padded to two digits; the keyword entries and empty
            ' strings pass through unchanged.
            For i = 0 To MyDataHolder.PrtStrNendo.Length - 1
                NendoKbnInfo = MyDataHolder.PrtStrNendo(i)

                Select Case NendoKbnInfo
                    Case "すべて"
                        'すべてはなにもしない
                    Case "最新年度"
                        '最新年度はなにもしない
                    Case ""
                    Case Else
                        'ログのため年度区分変換
                        Try
                            ' CDate parses with the current culture. A text that cannot be parsed
                            ' is rethrown as Pap05ArgumentException, which the outer Catch logs.
                            MyDataHolder.PrtStrNendo(i) = CDate(MyDataHolder.PrtStrNendo(i)).ToString("yyyy/MM/dd")
                        Catch ex As Exception
                            Throw New Pap05ArgumentException("不正な書式の事業年度が指定されました ： " & MyDataHolder.PrtStrNendo(i), ex)
                        End Try
                End Select
            Next

            ' Every kind except BACKUP, RESTORE and DELETE, including all transmission and
            ' reception kinds, has its MethodKbn forced to "KH". The three local kinds keep
            ' whatever MethodKbn the holder brought.
            Select Case True
                Case Trim(UCase(Me.MyDataHolder.ShoriKbn)) <> "BACKUP" And _
                     Trim(UCase(Me.MyDataHolder.ShoriKbn)) <> "RESTORE" And _
                     Trim(UCase(Me.MyDataHolder.ShoriKbn)) <> "DELETE"
                    MyDataHolder.MethodKbn = "KH"
                Case Else
            End Select

            ' Sending kinds use sheet columns 10 to 31 and receiving or delete kinds use 13 to 56.
            ' The sheet then gets PrvIntSubSysMaxCol + 1 columns, e.g. 32 or 57. A kind not listed
            ' here leaves both fields at their previous values.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
                    '通信送信時：バックアップに必要

                    PrvIntSubSysStartCol = 10
                    PrvIntSubSysMaxCol = 31

                Case "RESTORE", "RECEPTION", "RECEPTION_ZAI", "RECEPTION_ZEI"
                    '通信受信時：復元に必要
                    PrvIntSubSysStartCol = 13
                    PrvIntSubSysMaxCol = 56

                Case "DELETE"
                    'バックアップを元に戻す時の独自処理
                    PrvIntSubSysStartCol = 13
                    PrvIntSubSysMaxCol = 56

                Case "COMDELETE", "COMDELETE_ZAI", "COMDELETE_ZEI"
                    'バックアップを元に戻す時の独自処理
                    PrvIntSubSysStartCol = 13
                    PrvIntSubSysMaxCol = 56

            End Select
            '表示列数を行数に合わせる()
            Me.shtDataList.MaxColumns = PrvIntSubSysMaxCol + 1


            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "RESTORE", "DELETE"
                    ' Only the three local kinds need the backup info. It is accepted only when
                    ' the result has exactly one table with exactly one row; any other shape
                    ' leaves CmmBackupInfoRow as Nothing, which is handled as a failure.
                    CmmBackupInfoData = CmmDataListProgressLogic.GetCmmBackupInfoLogic(UserContext)
                    CmmBackupInfoRow = Nothing
                    If CmmBackupInfoData IsNot Nothing _
                    AndAlso (CmmBackupInfoData.CmmBackupInfoDataDs.Tables.Count = 1 _
                    And CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows.Count = 1) Then
                        CmmBackupInfoRow = CmmBackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows(0)
                        CmmBackupInfoData.ShoriKbn = MyDataHolder.ShoriKbn ' the custody jobs read the job's mode from it
                    End If

                    If CmmBackupInfoRow Is Nothing Then
                        ShowErrorMessage("バックアップ情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        PrvSubErrDLP()
                        Exit Sub
                    End If
            End Select


            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "TRANSMISSION", "RECEPTION", "COMDELETE", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI", "RECEPTION_ZAI", "RECEPTION_ZEI", "COMDELETE_ZAI", "COMDELETE_ZEI"
                    ' Communication kinds need the communication info instead, under the same rule
                    ' of exactly one table and one row.
                    PrvObjCmmDataComInfoData = PrvObjCmmDataComInfoGW.GetCmmDataComInfoLogic(UserContext)
                    PrvObjCmmDataComInfoRow = Nothing
                    If PrvObjCmmDataComInfoData IsNot Nothing AndAlso
                        (PrvObjCmmDataComInfoData.CmmDataComInfoDs.Tables.Count = 1 _
                        And PrvObjCmmDataComInfoData.CmmDataComInfoDs.Tables(0).Rows.Count = 1) Then
                        PrvObjCmmDataComInfoRow = PrvObjCmmDataComInfoData.CmmDataComInfoDs.Tables(0).Rows(0)
                    End If
                    If PrvObjCmmDataComInfoRow Is Nothing Then
                        ShowErrorMessage("通信情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                        PrvSubErrDLP()
                        Exit Sub
                    End If
            End Select

            ' Must run after the info rows are loaded, since the local kinds read BackupSakiKbn,
            ' BackupDrive and DiscernmentID from CmmBackupInfoRow.
            PrvFuncBackupSakiDrvSet()
            If PrvIntErrNum = 2 Then
                PrvSubErrDLP()
                Exit Sub
            End If

            ' Sending kinds build the list from the database and receiving or delete kinds build
            ' it from a client info file. Either path may close the form when nothing is left to
            ' process.
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "TRANSMISSION", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI"
                    PrvFuncSetBackupTransmissionDataList()
                Case "RESTORE", "RECEPTION", "DELETE", "COMDELETE", "RECEPTION_ZAI", "RECEPTION_ZEI", "COMDELETE_ZAI", "COMDELETE_ZEI"
                    PrvFuncSetRestoreReceptionDeleteDataList()

            End Select


            '一覧表の設定
            SetListScreen()

            ' PrvIntErrNum is 2 when a list helper failed. It was reset to 0 at the start of Load.
            If PrvIntErrNum = 2 Then
                PrvSubErrDLP()
                Exit Sub
            End If

            ' The substring test also matches the _ZAI and _ZEI variants. If no dataset is named
            ' VersionControl, SystemListDs becomes Nothing.
            If MyDataHolder.ShoriKbn.ToUpper.Contains("TRANSMISSION") OrElse _
                MyDataHolder.ShoriKbn.ToUpper.Contains("RECEPTION") Then

                m_VersionSystemData = New Data.FwkVersionSystemData
                m_VersionSystemData.SystemListDs = GetTableChkDssLic("VersionControl")
                SetCaseSensitive(m_VersionSystemData.SystemListDs, False)
            End If

        Catch ex As Exception
            ' Any exception from the steps above, including those rethrown by the helpers, ends
            ' here: a generic message, a log entry and the error shutdown.
            ShowErrorMessage(
                "処理中にエラーが発生しました。",
                MessageBoxButtons.OK, MessageBoxIcon.Error, False)
            PrvObjCommon.PubSubWriteLog(ex, "")
            PrvSubErrDLP()
            Exit Sub
        End Try
        ' Reached only on success, because every error path exits first.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the first dataset whose first table name matches ArgTBNM without regard to case, or
    ''' Nothing when none matches. Each returned dataset must have at least one table, or Tables(0)
    ''' throws.
    ''' </summary>
    Public Function GetTableChkDssLic(ByVal ArgTBNM As String) As DataSet
        For Each ds As DataSet In AccessController.Instance.GetDataSetForCheckDssLicenceByDS(Me.UserContext)
            If ds.Tables(0).TableName.ToUpper.Equals(ArgTBNM.ToUpper) Then
                Return ds
            End If
        Next
        Return Nothing
    End Function

#End Region

#Region "private function"
    '----------------------------------------------------------------------------------
    ' Function Name   : PrvFuncBackupSakiDrvSet
    '           説明  :   コピー先のドライブ設定処理
    '           引数  : なし
    '           戻り値: なし
    '----------------------------------------------------------------------------------
    Private Function PrvFuncBackupSakiDrvSet() As Integer

        ' Sets BackupDrive, PrvIntBKSakiDrvKbn and PrvStrBKSakiDrvKbnNM as shared fields; callers
        ' read the fields, not the return value.
        Dim ArySplit() As String
        Try
            Select Case Trim(UCase(MyDataHolder.ShoriKbn))
                Case "BACKUP", "RESTORE", "DELETE"

                    ' Codes 0 and 2 are remote custody destinations with no local drive, so
                    ' BackupDrive is empty and DiscernmentID is used. Code 0 keeps kind 0 and code
                    ' 2 gets kind 2. Any other code is treated as a local path and classified by
                    ' PrvFuncGetDriveType.
                    Select Case NInt(CmmBackupInfoRow("BackupSakiKbn"))
                        Case 0   'ゆりかご
                            PrvIntBKSakiDrvKbn = 0
                            BackupDrive = ""
                            PrvStrBKSakiDrvKbnNM = "ゆりかごデータお預かり所"
                            DiscernmentID = NStr(CmmBackupInfoRow("DiscernmentID"))

                        Case 2   '広場

                            PrvIntBKSakiDrvKbn = 2
                            BackupDrive = ""
                            PrvStrBKSakiDrvKbnNM = "会計事務所の広場データお預り所"
                            DiscernmentID = NStr(CmmBackupInfoRow("DiscernmentID"))
                        Case Else   'HDD
                            BackupDrive = NStr(CmmBackupInfoRow("BackupDrive"))
                            PrvFuncGetDriveType(BackupDrive)
                    End Select


                ' Communication kinds take the drive from PrtStrFolderPath. For example, a UNC
                ' path of the form \\server\share\dir splits into "", "", "server", "share",
                ' "dir", giving BackupDrive \\server\share with kind 2. A path such as D:\data
                ' gives "D:", which is then classified.
                Case "TRANSMISSION", "RECEPTION", "COMDELETE", "TRANSMISSION_ZAI", "TRANSMISSION_ZEI", "RECEPTION_ZAI", "RECEPTION_ZEI", "COMDELETE_ZAI", "COMDELETE_ZEI"
                    '通信データ受信（データ移送）時のみ"Trim(MyDataHolder.PrtStrFolderPath)"を使用
                    ArySplit = Split(Trim(Me.MyDataHolder.PrtStrFolderPath), "\")
                    If Mid(Trim(Me.MyDataHolder.PrtStrFolderPath), 1, 2) = "\\" Then
                        BackupDrive = "\\" & ArySplit(2) & "\" & ArySplit(3)
                        PrvIntBKSakiDrvKbn = 2
                        PrvStrBKSakiDrvKbnNM = "ネットワークドライブ"
                    Else
                        BackupDrive = Trim(ArySplit(0))
                        PrvFuncGetDriveType(BackupDrive)
                    End If

            End Select
        Catch ex As Exception
            Throw ex

        End Try
    End Function

    '----------------------------------------------------------------------------------
    ' Function Name   : PrvFuncGetDriveType
    '           説明  :   ドライブの種類を取得
    '           引数  :
    '           戻り値: ドライブの名称
    '----------------------------------------------------------------------------------
    Private Function PrvFuncGetDriveType(ByVal ArgStrChkDrv As String) As String

        Try
            ' Uses the Win32 drive type codes: 2 removable, 3 fixed, 4 remote, 5 CD-ROM, 6 RAM
            ' disk. Only a fixed disk gets kind 1. Every other result, including unknown, gets
            ' kind 2 and differs only in the display name.
            With GetDriveType(ArgStrChkDrv)
                Select Case True
                    Case (.Equals(3))
                        '固定ドライブ
                        PrvIntBKSakiDrvKbn = 1
                        PrvStrBKSakiDrvKbnNM = "固定ディスク"
                    Case (.Equals(2))
                        'リムーバブルドライブ
                        PrvIntBKSakiDrvKbn = 2
                        PrvStrBKSakiDrvKbnNM = "リムーバブルディスク"
                    Case (.Equals(4))
                        'ネットワークドライブ
                        PrvIntBKSakiDrvKbn = 2
                        PrvStrBKSakiDrvKbnNM = "ネットワーク ドライブ"
                    Case (.Equals(5))
                        'CD-ROMドライブ
                        PrvIntBKSakiDrvKbn = 2
                        PrvStrBKSakiDrvKbnNM = "CD-ROM ドライブ"
                    Case (.Equals(6))
                        'RAMディスク
                        PrvIntBKSakiDrvKbn = 2
                        PrvStrBKSakiDrvKbnNM = "RAM ディスク"
                    Case Else
                        '不明
                        PrvIntBKSakiDrvKbn = 2
                        PrvStrBKSakiDrvKbnNM = "指定ドライブの種類が判別できません"

                End Select
            End With

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '----------------------------------------------------------------------------------
    ' Function Name   : PrvFuncSetBackupTransmissionDataList
    '           説明  :   リストセット処理（バックアップ／通信送信時）
    '           引数  : なし
    '           戻り値: なし
    '----------------------------------------------------------------------------------
    Private Function PrvFuncSetBackupTransmissionDataList() As Integer
        Dim I As Integer
        Dim AryNaibuID() As String

        Dim AryShoriKbn() As String
        Try

            ' Loads the rows for the selected client IDs and years. PrvObjKomonsakiInfoRow holds
            ' every row of the first table, and each filter below rebuilds both fields from the
            ' filtered table.
            PrvObjKomonsakiInfoDS = CmmDataListProgressLogic.GetCmmKomonsakiInfoDBLogic(UserContext, Me.MyDataHolder.PrtStrKomonsakiId, Me.MyDataHolder.PrtStrNendo)
            PrvObjKomonsakiInfoRow = PrvObjKomonsakiInfoDS.Tables(0).Select()

            '対象顧問先情報を格納している配列の要素数が０の場合
            If PrvObjKomonsakiInfoRow Is Nothing Or PrvObjKomonsakiInfoRow.Length = 0 Then
                'エラーが発生した事を呼び出し元に返す。
                ShowErrorMessage("処理の対象となる顧問先の情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvIntErrNum = 2
                Exit Function
            End If

            '^^^^^^^^^起動処理の改修対応^^^^^^^^^^^^^
            If Me.MyDataHolder.PrtStrNendo(0) = "最新年度" Then
                PrvObjKomonsakiInfoDS = PrvFuncSetNewestKomonsakiNaibuID(PrvObjKomonsakiInfoDS.Tables(0)).DataSet
                PrvObjKomonsakiInfoRow = PrvObjKomonsakiInfoDS.Tables(0).Select()
            End If
            '^^^^^^^^^起動処理の改修対応^^^^^^^^^^^^^


            '起動処理で複数選択顧問先と年度の重複チェック＆重複削除()
            PrvObjKomonsakiInfoDS = CheckDuplicateKomonsakiNendo(PrvObjKomonsakiInfoDS.Tables(0)).DataSet
            PrvObjKomonsakiInfoRow = PrvObjKomonsakiInfoDS.Tables(0).Select()

            ' When removing duplicates leaves no rows, this counts as nothing to do rather than an
            ' error. Status becomes 0 and m_runflg becomes 1, and the form closes without a
            ' message.
            If PrvObjKomonsakiInfoDS.Tables(0).Rows.Count = 0 Then
                PrvIntErrNum = 0
                Me.MyDataHolder.Status = 0
                m_runflg = 1    '起動フラグを「１」にする
                Me.Close()
                Exit Function
            End If
            ' Only TRANSMISSION_ZEI is filtered by subsystem use. The _ZAI and plain kinds skip
            ' this step.
            If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("TRANSMISSION_ZEI") Then  '通信送信全（税）の場合
                PrvObjKomonsakiInfoDS = CheckZeiUseSubSystem(PrvObjKomonsakiInfoDS.Tables(0)).DataSet
                PrvObjKomonsakiInfoRow = PrvObjKomonsakiInfoDS.Tables(0).Select()
            End If

            ' An empty result at this point, after the subsystem filter, is reported as an error,
            ' unlike the silent close above.
            If PrvObjKomonsakiInfoRow Is Nothing Or PrvObjKomonsakiInfoRow.Length = 0 Then
                ShowErrorMessage("処理の対象となる顧問先の情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                PrvIntErrNum = 2
                Exit Function
            End If

            ' Builds AryNaibuID in row order, one element per row, by growing the array on each
            ' pass.
            For I = 0 To PrvObjKomonsakiInfoRow.Length - 1
                ReDim Preserve AryNaibuID(I)
                AryNaibuID(I) = NStr(PrvObjKomonsakiInfoRow(I)("NaibuID"))
            Next
            ' A fresh array sized to the row count is stored first and then replaced by
            ' AryNaibuID, so the holder ends up with the collected IDs.
            Dim NaibuId(PrvObjKomonsakiInfoRow.Length - 1) As String


            '１．婦の配列を初期化
            MyDataHolder.NaibuId = NaibuId
            '２．再構成
            MyDataHolder.NaibuId = AryNaibuID

            ' Fetches processing data for the collected IDs. It runs only after the ID list is
            ' final.
            PrvObjKomonsakiShoriDS = CmmDataListProgressLogic.GetCmmKomonsakiShoriKbnDBLogic(UserContext, AryNaibuID, AryShoriKbn)

            ' Path setup must succeed before the sheet is filled. Either call may set PrvIntErrNum
            ' to 2, which stops this function and lets Load end with the error shutdown.
            PrvFuncSetPath()
            If PrvIntErrNum = 2 Then
                Exit Function
            End If


            PrvFuncSetDLPSheet()
            If PrvIntErrNum = 2 Then
                Exit Function
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '----------------------------------------------------------------------------------
    ' Function Name   : PrvFuncSetRestoreReceptionDeleteDataList
    '           説明  :   データリスト表示ロジック（復元／通信受信／削除時）
    '           引数  : なし
    '           戻り値: なし
    '----------------------------------------------------------------------------------
    Private Function PrvFuncSetRestoreReceptionDeleteDataList() As Integer

        Dim dstServerInfo As DataTable

        Try

            ' The path is set before any client info source is read, and a failure here stops the
            ' whole list build.
            PrvFuncSetPath()
            If PrvIntErrNum = 2 Then
                Exit Function

            End If

            ' The order of the cases matters. A RESTORE with MethodKbn "DB" reads a temporary
            ' table; any other RESTORE, and DELETE, reads a BAKKMNIF* file; each reception or
            ' communication-delete variant reads its own COM*IF* file pattern. A kind with no
            ' matching case leaves dstServerInfo unassigned, and the check below reports it.
            Select Case True
            '1.顧問先情報ファイルの内容を格納しているDataRowを取得
                Case "DB" = MyDataHolder.MethodKbn And Trim(UCase(MyDataHolder.ShoriKbn)) = "RESTORE"
                    dstServerInfo = GetPap05TempKmnInfo()

                Case Trim(UCase(MyDataHolder.ShoriKbn)) = "RESTORE" OrElse Trim(UCase(MyDataHolder.ShoriKbn)) = "DELETE"
                    dstServerInfo = PrvFuncGetKmnInfoFile("BAKKMNIF*")
                Case Trim(UCase(MyDataHolder.ShoriKbn)) = "RECEPTION" OrElse Trim(UCase(MyDataHolder.ShoriKbn)) = "COMDELETE"
                    dstServerInfo = PrvFuncGetKmnInfoFile("COMKMNIF*")
                Case Trim(UCase(MyDataHolder.ShoriKbn)) = "RECEPTION_ZAI" OrElse Trim(UCase(MyDataHolder.ShoriKbn)) = "COMDELETE_ZAI"
                    dstServerInfo = PrvFuncGetKmnInfoFile("COMZAIIF*")
                Case Trim(UCase(MyDataHolder.ShoriKbn)) = "RECEPTION_ZEI" OrElse Trim(UCase(MyDataHolder.ShoriKbn)) = "COMDELETE_ZEI"
                    dstServerInfo = PrvFuncGetKmnInfoFile("COMZEIIF*")
            End Select

            ' A missing table and an empty table are handled the same way, as failures.
            ' RECEPTION_ZEI gets a registered message instead of the generic one when
            ' CheckNkyuyoSet returns Nkyuyouse.
            If dstServerInfo Is Nothing Then

                If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") AndAlso AccessController.Instance.CheckNkyuyoSet(UserContext) = FwkConst.NkyuyoSetKbn.Nkyuyouse Then
                    'クエリパラメータ如陽有以外の場合 
                    CmmCommon.ShowMessage(UserContext, "BAK_DLP_ERR_001", Nothing, Nothing)

                Else
                    ShowErrorMessage("顧問先情報ファイルの情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                End If
                PrvIntErrNum = 2
                Exit Function
            End If

            If dstServerInfo.Rows.Count = 0 Then
                If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI") AndAlso AccessController.Instance.CheckNkyuyoSet(UserContext) = FwkConst.NkyuyoSetKbn.Nkyuyouse Then
                    'クエリパラメータ如陽有以外の場合 
                    CmmCommon.ShowMessage(UserContext, "BAK_DLP_ERR_001", Nothing, Nothing)

                Else
                    ShowErrorMessage("顧問先情報ファイルの情報の取得に失敗しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
                End If

                PrvIntErrNum = 2
                Exit Function
            End If

            ' The duplicate check always applies to RESTORE. It applies to the reception kinds
            ' only when ExecKbn is 1, and never to DELETE or the communication-delete kinds. If it
            ' removes every row, the form closes silently with Status 0 and m_runflg 1, as on the
            ' sending side.
            If Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RESTORE") _
                OrElse (MyDataHolder.ExecKbn = 1 AndAlso Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION")) _
                OrElse (MyDataHolder.ExecKbn = 1 AndAlso Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZAI")) _
                OrElse (MyDataHolder.ExecKbn = 1 AndAlso Trim(UCase(MyDataHolder.ShoriKbn)).Equals("RECEPTION_ZEI")) Then
                dstServerInfo = CheckDuplicationRestoreData(dstServerInfo)
                If dstServerInfo.Rows.Count = 0 Then
                    PrvIntErrNum = 0
                    Me.MyDataHolder.Status = 0
                    m_runflg = 1    '起動フラグを「１」にする
                    Me.Close()
                    Exit Function
                End If
            End If

            ' Fills the sheet from the remaining rows. This helper may also set PrvIntErrNum to 2.
            PrvFuncSetDataListScreen(dstServerInfo)


            If PrvIntErrNum = 2 Then
                Exit Function
            End If
            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

End Class
