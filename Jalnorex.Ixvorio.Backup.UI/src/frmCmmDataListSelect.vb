' Lists client backup entries in a selectable sheet and passes the rows the user picks for restore
' or delete back through the shared DataBackupDataHolder. On load, lDataTable is filled in one of
' two ways: from the gateway's temporary client datasets ("DB"), or by parsing BAKKMNIF_*
' key=value files in a backup folder ("KH"). Each row then gets a search year, and lFindRows holds
' the filtered, sorted view that OutBackupList writes to the sheet. The year combo and the kana
' radio buttons change lNendoKey and lKanaKey and call SearchBackupList, which rebuilds lFindRows
' and redraws. F10, a double click or a matching typed ID collects the chosen rows, asks for
' confirmation and stores parallel arrays in the holder; the Closing handler then copies Status
' there.
Imports System.ComponentModel
Imports System.IO
Imports Jalnorex.Ixvorio.Backup.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.UI
Imports GrapeCity.Win.ElTabelle

''' <summary>
''' 顧問先一覧・選択画面クラス
''' </summary>
''' <remarks></remarks>
<ClassVersionAttribute("10.0.1")> _
Public Class frmCmmDataListSelect
 Inherits FormBase

#Region "定数定義"

 '事業年度区切り文字
 Private Const JigyoNendo As String = "～"

 ' 顧問ＤＢが無い場合のバックアップ先フォルダ
 Private Const BackupDrive As String = "\PAPBACK\DATA\"

 ' 顧問ＤＢが無い場合のバックアップ先フォルダ
 Private Const DorveraPath As String = "\JalnorexSoftware\ePAP"

 ' 移動で作成されたバックアップデータが保存されているフォルダー
 Private Const BackupDorvera As String = "\PAPBACK\YURIDATA\"

 ' バックアップフォルダー内を検索するためのキーパラメータ
 Private Const FileSearchKey As String = "BAKKMNIF_*"
 ''' <summary>
 ''' Fixed entries at the top of the year combo; lNendoKey holds one of these or a Western year as
 ''' text, for example "2023".
 ''' </summary>
 Private Const NendoSelectAll As String = "すべての年度"
 Private Const NendoSelectNew As String = "最新年度"

 '業務サブシステム最大数
 Private Const SubSystemMaxCnt As Integer = 12

 ''' <summary>
 ''' Suffix passed to ChgFormatWareki when the period and update cells are formatted.
 ''' </summary>
 Private Const Nendo As String = "年度"

 ''' <summary>
 ''' Compared with the holder's ShoriKbn in the F10 handler; the two names below are inserted into
 ''' the messages as the operation name.
 ''' </summary>
 Private Const ShoriKbnRestore As String = "RESTORE"
 Private Const ShoriKbnDelete As String = "DELETE"
 Private Const ShoriKbnRestoreName As String = "復旧"
 Private Const ShoriKbnDeleteName As String = "削除"

 ''' <summary>
 ''' Placeholder name handed to ShowMessage together with that operation name.
 ''' </summary>
 Private Const MessageParam As String = "SYORINAME"

 ''' <summary>
 ''' Status codes copied into the holder when the form closes.
 ''' </summary>
 Private Const StatusOK As Integer = 0
 Private Const StatusCancel As Integer = 1
 Private Const StatusErr As Integer = 2

#End Region

#Region "項目定数"

 '法人個人区分
 Private Const HojinKojinKbn As String = "HojinKojinKbn"

 '内部ID
 Private Const NaibuID As String = "NaibuID"

 '顧問先ID
 Private Const KomonsakiID As String = "KomonsakiID"

 '顧問先名
 Private Const KomonsakiName As String = "KomonsakiName"

 '検索キー
 Private Const KensakuKey As String = "KensakuKey"

 '事業年度From
 Private Const FromJigyokikan As String = "FromJigyoNendo"

 '事業年度To
 Private Const ToJigyokikan As String = "ToJigyoNendo"

 '更新日時
 Private Const Kosin As String = "Kosin"

 '業務サブシステムID
 Private Const SubSystemId As String = "SubSystemID"

 '業務サブシステム事業年度From
 Private Const SubFromKikan As String = "SubSystemFromJigyoNendo"

 '業務サブシステム事業年度To
 Private Const SubToKikan As String = "SubSystemToJigyoNendo"

 '検索年度
 Private Const KensakuNen As String = "KensakuNen"

#End Region


#Region "変数定義"

 ''' <summary>
 ''' Helper whose NullChange* methods convert row and cell values before display and comparison.
 ''' </summary>
 Private objCommonAction As New CommonAction

 ''' <summary>
 ''' Client kind requested by the caller. 0 or 1 restricts loading to that kind and sets the header
 ''' label. Any other value loads both kinds (BackupFileData tests for 2 explicitly) and hides the
 ''' label.
 ''' </summary>
 Private lHojinKojinKbn As Integer

 ''' <summary>
 ''' Every loaded entry, one row per NaibuID (the primary key), with 12 groups of subsystem columns
 ''' and the derived KensakuNen; filtering never removes rows from it.
 ''' </summary>
 Private lDataTable As DataTable

 ''' <summary>
 ''' Current filtered and sorted view of lDataTable. OutBackupList draws exactly these rows, and
 ''' ShoriNendoItem relies on it holding the whole table right after loading.
 ''' </summary>
 Private lFindRows() As DataRow

 ''' <summary>
 ''' Stays False until Load succeeds, so the combo and radio handlers ignore events raised while the
 ''' form is being filled, such as ShoriNendoItem setting the combo text.
 ''' </summary>
 Private lBackupIchiranFlg As Boolean = False

 ''' <summary>
 ''' Active year filter: NendoSelectAll, NendoSelectNew or a year string compared with KensakuNen.
 ''' </summary>
 Private lNendoKey As String

 ''' <summary>
 ''' Active kana group: 0 means none, 1 to 10 are the rows あ through わ, and 11 means keys starting
 ''' with none of the listed kana.
 ''' </summary>
 Private lKanaKey As Integer

 '終了ステータス
 Private Status As Integer = StatusCancel

 ''' <summary>
 ''' 一覧で選択された顧問先情報（行数）
 ''' </summary>
 Private decidedrow As Integer

 ''' <summary>
 ''' Writes exceptions to the log from most catch blocks in this form.
 ''' </summary>
 Private PrvObjCommon As New CmmCommon

 ''' <summary>
 ''' Gateway that supplies the client and subsystem datasets in the "DB" mode.
 ''' </summary>
 Private InstDBBakResDelGW As New CmmDataBaseBackupRestoreDeleteLogicGW

 ''' <summary>
 ''' Held WithEvents and re-initialized after each redraw of shtKomonsakiSelect.
 ''' </summary>
 Private WithEvents SheetController As Jalnorex.Ixvorio.Framework.UI.JalnorexSheetController

#End Region


#Region "共通処理領域"
 ''' <summary>
 ''' 顧問先情報定義
 ''' </summary>
 Private Structure PrvStcKomonsakiInfo
   ''' <summary>
   ''' Internal ID taken from sheet column 0.
   ''' </summary>
   Public PrvStrNaibuID As String                 '内部ID
   ''' <summary>
   ''' Client ID text from column 1, which the typed-ID search compares with a five-digit
   ''' zero-padded number.
   ''' </summary>
   Public PrvStrKomonsakiID As String             '顧問先ID
   ''' <summary>
   ''' Despite the name, holds the start date of the business period as yyyy/MM/dd, recovered from
   ''' column 3.
   ''' </summary>
   Public PrvStrNendo As String                   '年度
 End Structure
#End Region


 ''' <summary>
 ''' コンストラクタ
 ''' </summary>
 ''' <remarks>
 ''' </remarks>
 Public Sub New()
   InitializeComponent()
 End Sub

#Region "コントロールイベント"

 ''' <summary>
 ''' フォームロード時処理
 ''' </summary>
 ''' <remarks></remarks>
 Private Sub frmCmmDataListSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles Me.Load
   Dim dsn As String         ' 法人個人名
   Dim ret As Boolean = False

   Dim tmppos As Position    ' 一時位置情報(座標取得用)

   ' -1 means no row was picked by typed ID, so PrvFuncGetKomonsakiInfo uses the sheet selection
   ' instead.
   decidedrow = -1
   Try

     ' If the holder is not a DataBackupDataHolder, the cast throws and the generic catch below
     ' closes the form with StatusErr.
     lHojinKojinKbn = CType(DataHolder, DataBackupDataHolder).HojinKojinKbn

     ' The column names also serve as the keys in the backup info files, which BackupFileData
     ' matches line by line with the same constants.
     lDataTable = New System.Data.DataTable("BackupInfoFileDT")

     Dim column As System.Data.DataColumn
     '法人個人区分
     column = lDataTable.Columns.Add(HojinKojinKbn, Type.GetType("System.Int32"))

     '内部ID
     lDataTable.Columns.Add(NaibuID, Type.GetType("System.Int32"))

     '顧問先ID
     lDataTable.Columns.Add(KomonsakiID, Type.GetType("System.String"))

     '顧問先名
     lDataTable.Columns.Add(KomonsakiName, Type.GetType("System.String"))

     '検索キー
     lDataTable.Columns.Add(KensakuKey, Type.GetType("System.String"))

     '事業年度From
     lDataTable.Columns.Add(FromJigyokikan, Type.GetType("System.String"))

     '事業年度To
     lDataTable.Columns.Add(ToJigyokikan, Type.GetType("System.String"))

     '更新日時
     lDataTable.Columns.Add(Kosin, Type.GetType("System.DateTime"))

     ' Adds 12 numbered triples, e.g. SubSystemID1, SubSystemFromJigyoNendo1 and
     ' SubSystemToJigyoNendo1, up to 12; both loaders fill them from slot 1 upward.
     For i = 1 To SubSystemMaxCnt
       '業務サブシステムID
       lDataTable.Columns.Add(SubSystemId & CType(i, String), Type.GetType("System.String"))

       '事業年度From
       lDataTable.Columns.Add(SubFromKikan & CType(i, String), Type.GetType("System.String"))

       '事業年度To
       lDataTable.Columns.Add(SubToKikan & CType(i, String), Type.GetType("System.String"))

     Next

     '搭載年度
     lDataTable.Columns.Add(KensakuNen, Type.GetType("System.String"))

     ' With NaibuID as primary key, adding a second row with the same internal ID raises a
     ' constraint error. BackupFileData then skips that file, while GetTempDB fails the whole
     ' load.
     lDataTable.PrimaryKey = New DataColumn() {lDataTable.Columns.Item(NaibuID)}

     lDataTable.AcceptChanges()

     '退避区分別にバックアップ一覧情報を取得
     Select Case Trim(CType(DataHolder, DataBackupDataHolder).MethodKbn)
         ' Any other method code loads nothing: ret stays False, the sheet is empty and the
         ' filters stay disabled.
         Case "DB"
             ret = GetTempDB()
         Case "KH"
             ret = BackupFileData()
     End Select

     ' KensakuNen is derived after loading because ShoriNendoItem and the year filter both read
     ' it.
     For Each objDr As DataRow In lDataTable.Rows()
         objDr(KensakuNen) = CmmCommon.GetFromJigyoNen(objDr(FromJigyokikan), CType(objDr(ToJigyokikan), Date), CInt(objDr(HojinKojinKbn)), 0)
     Next

     lBackupIchiranFlg = False
     lNendoKey = NendoSelectAll
     lKanaKey = 0

     ' 0 shows 法人 and 1 shows 個人 as the header's business name; other values hide the name.
     If lHojinKojinKbn = 0 Then
         dsn = "法人"
         uclBaseHeader.IsDisplayKomonInfo = False
         uclBaseHeader.IsDisplayGyomuName = True
         uclBaseHeader.GyomuName = dsn
     ElseIf lHojinKojinKbn = 1 Then
         dsn = "個人"
         uclBaseHeader.IsDisplayKomonInfo = False
         uclBaseHeader.IsDisplayGyomuName = True
         uclBaseHeader.GyomuName = dsn
     Else
       uclBaseHeader.IsDisplayKomonInfo = False
       uclBaseHeader.IsDisplayGyomuName = False
       uclBaseHeader.GyomuName = ""
     End If

     uclBaseHeader.RedrawByContextData()

     ' Both names refer to the same controller; OutBackupList and JigyoKikanSearch use both.
     SheetController = shtKomonsakiSelect.Controller

     shtKomonsakiSelect.Controller.InitSheet()

     ' Must run before any filter changes lFindRows, since it indexes the sorted rows by
     ' lFindRows.Length.
     ShoriNendoItem()

     OutBackupList()

     ' Range "1:1" addresses the first row; row numbers in these range expressions start at 1.
     If shtKomonsakiSelect.Rows.Count > 0 Then
       shtKomonsakiSelect.CellRange = New Range("1:1")
       shtKomonsakiSelect.UIAction = UIAction.ActiveCell
       shtKomonsakiSelect.Select()
     End If

     SheetController.InitSheet()

     ' The filters respond only when the loader returned True.
     If ret Then
       lBackupIchiranFlg = True
     End If

     dgdKomonsakiSelect.KeepHighlighted = True

     'セルポインタの移動
     tmppos = New Position("A1")
     ' Focus ends in the ID box, so leaving it runs the typed-ID lookup.
     shtKomonsakiSelect.PlaceCell(tmppos, CellLocation.Focus)
     txtSelectKomonsakiID.Focus()

   Catch ex As System.IO.FileNotFoundException
     ' Each failure is reported and logged, then the form closes with StatusErr, which Closing
     ' writes into the holder.
     UIUtil.ShowErrorMessage("顧問先情報の取得に失敗しました。ファイルが見つかりませんでした。", MessageBoxButtons.OK,
                             MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
     Status = StatusErr
     Me.Close()
     Exit Sub
   Catch ex As IOException
     UIUtil.ShowErrorMessage("顧問先情報ファイルの入出力障害が発生しました。画面表示処理からやり直してください。", MessageBoxButtons.OK,
                             MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
     Status = StatusErr
     Me.Close()
     Exit Sub
   Catch ex As Exception
     UIUtil.ShowErrorMessage("エラーが発生しました。処理を中断します。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
     Status = StatusErr
     Me.Close()
     Exit Sub
   Finally
     tmppos = Nothing
   End Try

 End Sub

 ''' <summary>
 ''' クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub shtKomonsakiSelect_Click( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles shtKomonsakiSelect.Click
   ' While item help is active, a click shows the sheet's cell help.
   If HelpController.Instance.IsItemHelp Then
     shtKomonsakiSelect.Controller.ShowCellHelp("shtKomonsakiSelect")
   End If
 End Sub


 ''' <summary>
 ''' Turns the combo text into a filter key: the two fixed entries pass through unchanged, and an
 ''' era year is converted back into a Western year.
 ''' </summary>
 Private Sub cboNendoSelect_Chenged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles cboNendoSelect.SelectedIndexChanged

   Dim selNendo As String = Nothing

   Try
     If lBackupIchiranFlg Then
       If cboNendoSelect.Text = NendoSelectAll Then
         selNendo = NendoSelectAll
       ElseIf cboNendoSelect.Text = NendoSelectNew Then
         selNendo = NendoSelectNew
       Else
         ' DelOldEra and ChgSeireki turn the displayed era text into a Date. Only its Year is
         ' kept, as text, to match KensakuNen in SearchBackupList.
         selNendo = CType(CmmCommon.ChgSeireki(CmmCommon.DelOldEra(cboNendoSelect.Text)).Year, String)
       End If

       ' The list is filtered again only when the key really changes, so repeated selection events
       ' do not redraw it.
       If Not lNendoKey = selNendo Then
         lNendoKey = selNendo
         '顧問先一覧再表示
         SearchBackupList()
       End If
     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub

 ''' <summary>
 ''' 「すべて」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana00_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana00.CheckedChanged

   Try
     ' lKanaKey 0 clears the kana filter; comparing with the current key makes an event for the
     ' group already active do nothing.
     If lBackupIchiranFlg = True And lKanaKey <> 0 Then

       lKanaKey = 0
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub


 ''' <summary>
 ''' 「あ」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana01_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana01.CheckedChanged

   Try
     ' Group 1 matches keys starting with あ, い, う, え or お (strKana indices 0–4).
     If lBackupIchiranFlg = True And lKanaKey <> 1 Then

       lKanaKey = 1
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「か」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana02.CheckedChanged

   Try
     ' Group 2, か to こ (indices 5–9).
     If lBackupIchiranFlg = True And lKanaKey <> 2 Then

       lKanaKey = 2
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「さ」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana03_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana03.CheckedChanged

   Try
     ' Group 3, さ to そ (indices 10–14).
     If lBackupIchiranFlg = True And lKanaKey <> 3 Then

       lKanaKey = 3
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「た」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana04_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana04.CheckedChanged

   Try
      ' Group 4, た to と (indices 15–19).
      If lBackupIchiranFlg = True And lKanaKey <> 4 Then

       lKanaKey = 4
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「な」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana05_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana05.CheckedChanged

   Try
     ' Group 5, な to の (indices 20–24).
     If lBackupIchiranFlg = True And lKanaKey <> 5 Then

       lKanaKey = 5
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「は」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub OptAkasatana06_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana06.CheckedChanged

   Try
     ' Group 6, は to ほ (indices 25–29).
     If lBackupIchiranFlg = True And lKanaKey <> 6 Then

       lKanaKey = 6
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「ま」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana07_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana07.CheckedChanged

   Try
     ' Group 7, ま to も (indices 30–34), the last group built by the five-per-row formula.
     If lBackupIchiranFlg = True And lKanaKey <> 7 Then

       lKanaKey = 7
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「や」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana08_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana08.CheckedChanged

   Try
     ' Group 8, や, ゆ and よ (indices 35–37).
     If lBackupIchiranFlg = True And lKanaKey <> 8 Then

       lKanaKey = 8
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「ら」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana09_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana09.CheckedChanged

   Try
     ' Group 9, ら to ろ (indices 38–42).
     If lBackupIchiranFlg = True And lKanaKey <> 9 Then

       lKanaKey = 9
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try


 End Sub
 ''' <summary>
 ''' 「わ」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana10.CheckedChanged

   Try
     ' Group 10, わ, を and ん (indices 43–45).
     If lBackupIchiranFlg = True And lKanaKey <> 10 Then

       lKanaKey = 10
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub
 ''' <summary>
 ''' 「他」クリック処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub optAkasatana11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles optAkasatana11.CheckedChanged
   Try
     ' Group 11 keeps keys that start with none of the 46 listed kana.
     If lBackupIchiranFlg = True And lKanaKey <> 11 Then

       lKanaKey = 11
       '一覧再表示
       SearchBackupList()

     End If
   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   End Try

 End Sub

 ''' <summary>
 ''' A double click goes through the same confirmation path as F10.
 ''' </summary>
 Private Sub shtKomonsakiSelect_CellDoubleClick(
                   ByVal sender As Object, _
                   ByVal e As GrapeCity.Win.ElTabelle.ClickEventArgs) _
                   Handles shtKomonsakiSelect.CellDoubleClick
   '顧問先選択処理呼び出し
   Call JalnorexFunctionControl1_F10KeyDown()
 End Sub

 ''' <summary>
 ''' Selects rows 1 through Rows.Count as one block, so PrvFuncGetKomonsakiInfo returns every
 ''' displayed row.
 ''' </summary>
 Private Sub btnAllSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
             Handles btnAllSelect.Click
   Try
     If shtKomonsakiSelect.Rows.Count = 0 Then Exit Sub

     shtKomonsakiSelect.CellRange = New Range("1:" & shtKomonsakiSelect.Rows.Count)
     shtKomonsakiSelect.UIAction = UIAction.ActiveCell
     shtKomonsakiSelect.Select()

   Catch ex As Exception
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
   Finally
   End Try
 End Sub

 ''' <summary>
 ''' フォーム終了時の処理
 ''' </summary>
 ''' <param name="sender"></param>
 ''' <param name="e"></param>
 ''' <remarks></remarks>
 Private Sub frmCmmDataListSelect_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
             Handles Me.Closing

   ' The catch writes StatusErr so the caller sees an error status after a failure here.
   Try
     ' Status starts at StatusCancel, so a close that never sets it (the title bar's button) cancels as F12 does.
     CType(DataHolder, DataBackupDataHolder).Status = Status
   Catch ex As Exception
     CType(DataHolder, DataBackupDataHolder).Status = StatusErr
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
     CType(DataHolder, DataBackupDataHolder).Status = StatusErr
   End Try

 End Sub

#End Region


#Region "ファンクション処理"

 ''' <summary>
 ''' 排他制御よりDBへ直接接続してバックアップデータがある場合を検索する
 ''' 例）退避先がPLタイコ等で直接ダウンロード以下のフォルダへバックアップされる場合など
 ''' </summary>
 ''' <remarks></remarks>
 Private Function GetTempDB() As Boolean

   Dim strKomonsakiId As String
   Dim rowdt As DataRow

   Dim tmpJigyoNendoS As String, tmpJigyoNendoE As String
   Dim intcnt, intcnt2 As Integer
   Dim strSort As String

   Try
     Dim komonkn As Integer
     Dim strExpression As String
     ' 0 or 1 restricts the client rows to that kind; any other value selects every row with an
     ' empty filter.
     Select Case lHojinKojinKbn
       Case 0, 1
       strExpression = HojinKojinKbn & " = " & lHojinKojinKbn
       Case Else
         strExpression = ""
     End Select

     Dim ds As DataSet
     Dim ObjDrKomonsaki() As DataRow
     ' Both datasets are fetched up front. For each client, the matching subsystem rows are then
     ' picked from ds2 by NaibuID.
     ds = InstDBBakResDelGW.GetTempKomonsakiInfo(Me.UserContext).KomonsakiInfoDS()

     ObjDrKomonsaki = ds.Tables(0).Select(strExpression)

     Dim ds2 As DataSet
     Dim ObjDrKomonsakiShori() As DataRow
     ds2 = InstDBBakResDelGW.GetTempKomonsakiShori(Me.UserContext).KomonsakiShoriDS()


     If ObjDrKomonsaki Is Nothing Then Return False

     ' Each gateway row becomes one lDataTable row. The From/To dates are reformatted as
     ' yyyy/MM/dd text, so sorting the string column puts them in date order.
     For intcnt = 0 To ObjDrKomonsaki.Length - 1
       rowdt = lDataTable.NewRow()

       rowdt(HojinKojinKbn) = Jalnorex.Ixvorio.Framework.Library.NullReplace.NBool(ObjDrKomonsaki(intcnt).Item(HojinKojinKbn))
       strKomonsakiId = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsaki(intcnt).Item(NaibuID))
       rowdt(NaibuID) = strKomonsakiId

       rowdt(KomonsakiID) = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsaki(intcnt).Item(KomonsakiID))
       rowdt(KomonsakiName) = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsaki(intcnt).Item(KomonsakiName))
       rowdt(KensakuKey) = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsaki(intcnt).Item(KensakuKey))
       tmpJigyoNendoS = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsaki(intcnt).Item(FromJigyokikan))
       rowdt(FromJigyokikan) = Format(Date.Parse(tmpJigyoNendoS), "yyyy/MM/dd")
       tmpJigyoNendoE = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsaki(intcnt).Item(ToJigyokikan))
       rowdt(ToJigyokikan) = Format(Date.Parse(tmpJigyoNendoE), "yyyy/MM/dd")

       Dim tmpSaikosinDt As DateTime = CmmCommon.NullReplaceDate(ObjDrKomonsaki(intcnt).Item("LastUpdateTime"))
       ' The DateTime column takes the date itself, as the file loader's does: era text parses only on a Japanese system.
       rowdt(Kosin) = tmpSaikosinDt

       '選択した顧問に該当する業務サブシステムを格納
       ObjDrKomonsakiShori = ds2.Tables(0).Select("NaibuID = " & strKomonsakiId & " AND SubSystemUseFlg = True ")

       ' Slot counter: the n-th used subsystem fills SubSystemID n and its period columns, keeping
       ' the slots contiguous from 1 as OutBackupList expects. Only 12 slots exist, so a 13th used
       ' subsystem names a missing column and the load fails.
       komonkn = 0
       For intcnt2 = 0 To ObjDrKomonsakiShori.Length - 1
         komonkn = komonkn + 1

         rowdt(SubSystemId & CType(komonkn, String)) = _
          Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsakiShori(intcnt2).Item(SubSystemId))

         tmpJigyoNendoS = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsakiShori(intcnt2).Item(FromJigyokikan))
         rowdt(SubFromKikan & CType(komonkn, String)) = _
           Format(Date.Parse(tmpJigyoNendoS), "yyyy/MM/dd")
         tmpJigyoNendoE = Jalnorex.Ixvorio.Framework.Library.NullReplace.NStr(ObjDrKomonsakiShori(intcnt2).Item(ToJigyokikan))
         rowdt(SubToKikan & CType(komonkn, String)) = _
           Format(Date.Parse(tmpJigyoNendoE), "yyyy/MM/dd")

       Next

       ' Rows whose kind is null are not added.
       If Not rowdt(HojinKojinKbn) Is System.DBNull.Value Then
         lDataTable.Rows.Add(rowdt)
       End If
     Next

     ' Sorted by client ID, then by period start; both are text, so IDs sort as strings.
     strSort = KomonsakiID & ", " & FromJigyokikan & " ASC"
     lDataTable.AcceptChanges()

     ' lFindRows starts as the unfiltered view of every loaded row.
     lFindRows = lDataTable.Select("", strSort)

   Catch ex As IO.FileNotFoundException
     PrvObjCommon.PubSubWriteLog(ex, "")
     Throw ex
   Catch ex As IO.IOException
     PrvObjCommon.PubSubWriteLog(ex, "")
     Throw ex
   Catch ex As Exception
     PrvObjCommon.PubSubWriteLog(ex, "")
     Throw ex
   Finally
   End Try

   Return True

 End Function
 ''' <summary>
   ''' バックアップ先がサーバの場合にはファイル探索を行い一覧表示を行う
   ''' 移動の場合にはこのデータフォルダの設定により、ローカルへもバックアップファイルを作成するので、
   ''' 　サーバ上に無い場合にはローカル検索を開始する
   ''' </summary>
   ''' <remarks></remarks>
 Private Function BackupFileData() As Boolean

   Dim BackupFolder As String    ' バックアップファイルのあるフォルダ
   Dim filename() As String      ' バックアップファイル名
   Dim sr As StreamReader        ' ファイル読込ストリーム
   Dim linefeed As String        ' 読込データ格納変数
   Dim komonkn As Integer        ' 顧問件数
   Dim rowdt As DataRow
   Dim intcnt As Integer         '件数カウンタ
   Dim tmpHojinKojinKbn As Integer
   Dim tmpdt As DataTable
   Dim rows() As DataRow

   Try
     ' The folder settings come from the first row of the holder's backup info table.
     tmpdt = CType(DataHolder, DataBackupDataHolder).BackupInfoData.CmmBackupInfoDataDs.Tables(0)

     If tmpdt Is Nothing Then Return False

     rows = tmpdt.Select

     If rows Is Nothing Then Return False

     ' backupsakikbn 1 uses the configured drive followed by \PAPBACK\DATA\. Otherwise the folder
     ' is built on the drive of the application's start path: for a start path on D: it is
     ' "D:\PAPBACK\YURIDATA\" plus discernmentid and "\".
     If CInt(rows(0)("backupsakikbn")) = 1 Then
       ' 顧問ＤＢがないため、ダウンロードフォルダをデフォルト探索フォルダとする
       BackupFolder = objCommonAction.NullChangestr(rows(0)("backupdrive")) & BackupDrive
     Else
       'バックアップドライブの指定が無い場合（急ぎ）
       ' 移動で作成されるバックアップフォルダを検索する
       BackupFolder = _
       Mid(Trim(Application.StartupPath), 1, 2) & _
         BackupDorvera & _
         NullReplace.NStr(rows(0)("discernmentid")) & "\"
     End If

     ' フォルダによってはアクセスレベル(SMB)が高いため、例外エラー（アクセスれべル録音…）とならない為の準備設定処理
       If IO.Directory.Exists(BackupFolder) = False Then Return False

     'バックアップサーバ上に存在するファイルをすべてリストアップする
     intcnt = 0

     ' A missing folder has already returned False. Every BAKKMNIF_* path is collected into
     ' filename, growing the array one slot per file; with no match it stays Nothing and the
     ' function returns False.
     For Each filePath As String In Directory.GetFiles(BackupFolder, FileSearchKey)
       ReDim Preserve filename(intcnt)
       filename(intcnt) = filePath
       intcnt = intcnt + 1
     Next

     If filename Is Nothing Then Return False

     ' バックアップファイル数分ループ
     For intcnt = 0 To filename.Length - 1
       ' 再初期化
       komonkn = 0
       ' One fresh row per file; it is added only if the file sets an accepted kind.
       rowdt = lDataTable.NewRow()
       Try
         ' Read with the system's default ANSI code page.
         sr = New StreamReader(filename(intcnt), System.Text.Encoding.Default)

         ' Each line is key=value, and Substring(key.Length + 1) skips the key and the "=".
         ' Subsystem period lines go into the slot of the latest SubSystemID line, so they must
         ' follow it; a period line before any ID names slot 0, which does not exist, and the file
         ' is skipped.
         Do While sr.Peek() <> -1
           ' ファイル内容読込み
           linefeed = sr.ReadLine()

           ' The kind decides whether the file is kept. A value other than 0 or 1, or a kind that
           ' differs from a requested 0 or 1, stops reading and leaves the kind null, so the row
           ' is dropped; a requested kind of 2 accepts either.
           If linefeed.StartsWith(HojinKojinKbn) Then
             ' 法人個人区分
             tmpHojinKojinKbn = CInt(linefeed.Substring(HojinKojinKbn.Length + 1))

             If tmpHojinKojinKbn <> 0 And tmpHojinKojinKbn <> 1 Then
               Exit Do

             Else
               If lHojinKojinKbn = 2 Then
                 rowdt(HojinKojinKbn) = tmpHojinKojinKbn
               Else
                 If lHojinKojinKbn = tmpHojinKojinKbn Then
                   rowdt(HojinKojinKbn) = tmpHojinKojinKbn
                 Else
                   Exit Do
                 End If
               End If
             End If

           ElseIf linefeed.StartsWith(NaibuID) Then
             ' 内部ＩＤ
             rowdt(NaibuID) = linefeed.Substring(NaibuID.Length + 1)

           ElseIf linefeed.StartsWith(KomonsakiID) Then
             ' 顧問先ＩＤ
             rowdt(KomonsakiID) = linefeed.Substring(KomonsakiID.Length + 1)

           ElseIf linefeed.StartsWith(KomonsakiName) Then
             ' 顧問先名
             rowdt(KomonsakiName) = linefeed.Substring(KomonsakiName.Length + 1)

           ElseIf linefeed.StartsWith(KensakuKey) Then
             ' 検索キー
             rowdt(KensakuKey) = linefeed.Substring(KensakuKey.Length + 1)

           ElseIf linefeed.StartsWith(FromJigyokikan) Then
             ' 事業年度（開始）
             rowdt(FromJigyokikan) = Format(Date.Parse(linefeed.Substring(FromJigyokikan.Length + 1)), "yyyy/MM/dd")
           ElseIf linefeed.StartsWith(ToJigyokikan) Then
             '事業年度（終了日付）
             rowdt(ToJigyokikan) = Format(Date.Parse(linefeed.Substring(ToJigyokikan.Length + 1)), "yyyy/MM/dd")
           ElseIf linefeed.StartsWith(Kosin) Then
             ' 更新日時
             rowdt(Kosin) = Date.Parse(linefeed.Substring(Kosin.Length + 1))
           ElseIf linefeed.StartsWith(SubSystemId) Then

             ' 業務サブシステムを取得
             ' 業務サブシステムが見つかったところには会計期間も一緒に取得
             komonkn = komonkn + 1
             ' 呼び出した顧問ファイルから業務サブシステムIDを追加
             rowdt(SubSystemId & CType(komonkn, String)) = linefeed.Substring(linefeed.IndexOf("=") + 1)

           ElseIf linefeed.StartsWith(SubFromKikan) Then
             '業務サブシステム事業年度From
             rowdt(SubFromKikan & CType(komonkn, String)) = Format(Date.Parse(linefeed.Substring(linefeed.IndexOf("=") + 1)), "yyyy/MM/dd")
           ElseIf linefeed.StartsWith(SubToKikan) Then
             '業務サブシステム事業年度To
             rowdt(SubToKikan & CType(komonkn, String)) = Format(Date.Parse(linefeed.Substring(linefeed.IndexOf("=") + 1)), "yyyy/MM/dd")

           End If
         Loop
         ' Any exception for this file is swallowed below and the file is skipped, for example a
         ' bad date, a non-numeric NaibuID or a duplicate NaibuID.
         If Not rowdt(HojinKojinKbn) Is System.DBNull.Value Then

           lDataTable.Rows.Add(rowdt)

         End If

       Catch ex As IO.FileNotFoundException
         ' 何もしない
       Catch ex As IO.IOException
         ' 何もしない
       Catch ex As Exception
         ' 何もしない
       Finally
         ' Closes the reader whether or not the file parsed.
         If Not sr Is Nothing Then sr.Close()
       End Try

     Next

     ' Same order as in GetTempDB: client ID, then period start.
     Dim sort As String = KomonsakiID & ", " & FromJigyokikan & " ASC"

     lDataTable.AcceptChanges()

     lFindRows = lDataTable.Select("", sort)

   Catch ex As IO.FileNotFoundException
     Throw ex
   Catch ex As IO.IOException
     Throw ex
   Catch ex As Exception
     Throw ex
   Finally
     tmpdt = Nothing
     rows = Nothing
     rowdt = Nothing

   End Try

   ' Returns True even when every file was skipped and the table is empty.
   Return True

 End Function


 ''' <summary>
 ''' バックアップ一覧再表示
 ''' </summary>
 ''' <remarks></remarks>
 Private Sub SearchBackupList()

   Dim i As Integer
   Dim sDrArray() As DataRow

   Dim sort As String
   Dim strKanaSearch As String = ""
   Dim strRowKanaSearch As String = "KensakuKey Like "
   Dim strRowKanaSearchNotMatched As String = "KensakuKey Not Like "
   Dim strKana() As String
   Try
     ' Starts in ascending order. NendoSelectNew switches the period start to DESC so each
     ' client's newest period comes first, which JigyoKikanSearch needs to keep one row per
     ' client.
     sort = KomonsakiID & ", " & FromJigyokikan & " ASC"

     If lNendoKey = NendoSelectNew Then
       sort = KomonsakiID & ", " & FromJigyokikan & " DESC"
     ElseIf lNendoKey = NendoSelectAll Then

     Else
       ' A specific year filters on KensakuNen, e.g. "KensakuNen = '2023'"; NendoSelectAll adds no
       ' condition.
       strKanaSearch = KensakuNen & " = '" & lNendoKey & "'"
     End If

     ' The kana condition is wrapped in parentheses and joined to any year condition with "and".
     If Not lKanaKey = 0 Then

       ' The 46 kana in syllabary order. Indices group them five per row up to ま (0–34), then や at
       ' 35–37, ら at 38–42 and わ at 43–45.
       strKana = New String(){"あ", "い", "う", "え", "お", _
               "か", "き", "く", "け", "こ", _
               "さ", "し", "す", "せ", "そ", _
               "た", "ち", "つ", "て", "と", _
               "な", "に", "ぬ", "ね", "の", _
               "は", "ひ", "ふ", "へ", "ほ", _
               "ま", "み", "む", "め", "も", _
               "や", "ゆ", "よ", _
               "ら", "り", "る", "れ", "ろ", _
               "わ", "を", "ん"}

       If strKanaSearch <> "" Then
         strKanaSearch = strKanaSearch & " and "
       End If

       strKanaSearch = strKanaSearch & " ("

       ' For groups 1 to 7 the indices run from (k-1)*5 to k*5-1. With k = 2 that is 5 to 9,
       ' giving "( KensakuKey Like 'か%' or … or KensakuKey Like 'こ%' )".
       If lKanaKey <= 7 Then
         '「ま行」までの場合
         For i = (lKanaKey - 1) * 5 To (lKanaKey * 5) - 1 Step 1
           ' " or " goes before every term except the first.
           If (i > ((lKanaKey - 1) * 5)) Then
             strKanaSearch = strKanaSearch & " or "
           End If
           strKanaSearch = strKanaSearch & strRowKanaSearch & "'" & strKana(i) & "%'"
         Next

       ElseIf lKanaKey = 8 Then
         '「や行」
         For i = 35 To 37 Step 1
           If (i > 35) Then
             strKanaSearch = strKanaSearch & " or "
           End If
           strKanaSearch = strKanaSearch & strRowKanaSearch & "'" & strKana(i) & "%'"
         Next

       ElseIf lKanaKey = 9 Then
         '「ら行」
         For i = 38 To 42 Step 1
           If (i > 38) Then
             strKanaSearch = strKanaSearch & " or "
           End If
           strKanaSearch = strKanaSearch & strRowKanaSearch & "'" & strKana(i) & "%'"
         Next
       ElseIf lKanaKey = 10 Then
         '「わ行」
         For i = 43 To 45 Step 1
           If (i > 43) Then
             strKanaSearch = strKanaSearch & " or "
           End If
           strKanaSearch = strKanaSearch & strRowKanaSearch & "'" & strKana(i) & "%'"
         Next
       Else
         '「他」
         For i = 0 To strKana.Length - 1 Step 1
           ' The other group joins Not Like terms with "and", so a key passes only if it starts
           ' with none of the kana.
           If i > 0 Then
             strKanaSearch = strKanaSearch & " and "
           End If
           strKanaSearch = strKanaSearch & strRowKanaSearchNotMatched & "'" & strKana(i) & "%'"
         Next
       End If
       strKanaSearch = strKanaSearch & " )"

     End If


     ' The result replaces lFindRows and is then drawn; lDataTable itself is unchanged.
     lFindRows = lDataTable.Select(strKanaSearch, sort)

     'シートに出力
     OutBackupList()

   Catch ex As ArgumentException
     ' Errors go back to the calling event handler, which shows and logs them.
     Throw ex
   Catch ex As Exception
     Throw ex

   Finally
     sDrArray = Nothing
   End Try


 End Sub

 ''' <summary>
 ''' 事業年度開始リスト処理
 ''' </summary>
 ''' <remarks></remarks>
 Private Sub JigyoKikanSearch()

   Dim RowCnt As Integer
   Dim pSort As SortItem = New SortItem(1, True, GrapeCity.Win.ElTabelle.SortOrder.Ascending)
   Dim pSorts() As SortItem = New SortItem(0) {}
   Dim strRowDataCode As String

   ' Removes each row whose client ID equals the kept row above it. After the DESC sort, the first
   ' row of each client is its newest period: for A(2023), A(2022), B(2023) the A(2022) row is
   ' deleted.
   RowCnt = 1

   Try
     If shtKomonsakiSelect.Rows.Count = 0 Then Exit Sub

     SheetController = shtKomonsakiSelect.Controller
     ' Column 1 holds the client ID text.
     strRowDataCode = objCommonAction.NullChangestr(shtKomonsakiSelect(1, 0).Value)
     '行カウントが行数になるまでループ 
     While RowCnt < shtKomonsakiSelect.Rows.Count

       '比較行と検索行のデータコード比較 
       If strRowDataCode = objCommonAction.NullChangestr(shtKomonsakiSelect(1, RowCnt).Value) Then
         ' After a deletion RowCnt steps back, so the next increment re-examines the row that
         ' moved up; Rows.Count is read again on each pass.
         SheetController.DeleteLine(RowCnt)
         RowCnt = RowCnt - 1

       Else
         '比較行検索行を再設定 
         strRowDataCode = objCommonAction.NullChangestr(shtKomonsakiSelect(1, RowCnt).Value)
       End If
       RowCnt = RowCnt + 1

     End While

     ' The remaining rows are then sorted by client ID (column 1) ascending.
     pSorts(0) = pSort
     'ソート実行 
     shtKomonsakiSelect.Sort(pSorts)

   Catch ex As Exception
     Throw ex

   Finally

   End Try

 End Sub
 ''' <summary>
 ''' Draws lFindRows into shtKomonsakiSelect. Columns 0–2 hold internal ID, client ID and name, 3
 ''' the period, 4 the last update, and 5–17 one column per subsystem code. PrvFuncGetKomonsakiInfo
 ''' reads columns 0, 1 and 3 back, so their text format is part of the selection logic.
 ''' </summary>
 Private Sub OutBackupList()

   Dim rowCnt As Integer    '行カウンタ
   Dim colCnt As Integer    '列カウンタ
   Dim kana As String       '業務サブシステムＩＤ
   Dim CollNum As Integer   '該当業務サブシステム列
   Dim FROMTime As String
   Dim TOTime As String

   Try
     '再描画をOFFにして、シートを初期化
     shtKomonsakiSelect.Redraw = False

     ' Clears the values in columns 0–17 of the old rows before the row count changes.
     If shtKomonsakiSelect.Rows.Count <> 0 Then

       shtKomonsakiSelect.Clear(New Range(0, 0, 17, shtKomonsakiSelect.Rows.Count - 1), DataTransferMode.Values)

     End If

     ' Nothing means no loader reached its Select, so the sheet gets zero rows.
     If lFindRows Is Nothing Then
       shtKomonsakiSelect.MaxRows = 0
       shtKomonsakiSelect.Controller.InitSheet()
       SheetController.InitSheet()
       Exit Sub
     End If

     ' MaxRows has to be set before any cell can be written.
     shtKomonsakiSelect.MaxRows = lFindRows.Length '（行数を設定しないと設定できないため）
     shtKomonsakiSelect.Controller.InitSheet()

     ' Copies the first row's height to every row.
     If lFindRows.Length <> 0 Then
       ''データがある場合の高さを全ての行の高さとする
       shtKomonsakiSelect.Rows.SetAllRowsHeight(shtKomonsakiSelect.Rows(0).Height)
     End If

     For rowCnt = 0 To lFindRows.Length - 1

       '内部IDの設定
       shtKomonsakiSelect(0, rowCnt).Value = objCommonAction.NullChangeint(lFindRows(rowCnt).Item(NaibuID))

       ''実際に値を設定
       shtKomonsakiSelect(1, rowCnt).Value = objCommonAction.NullChangestr(lFindRows(rowCnt).Item(KomonsakiID))
       shtKomonsakiSelect(2, rowCnt).Value = objCommonAction.NullChangestr(lFindRows(rowCnt).Item(KomonsakiName))

       FROMTime = CmmCommon.ChgWareki(objCommonAction.NullChangedate(lFindRows(rowCnt).Item(FromJigyokikan)), 0)
       TOTime = CmmCommon.ChgWareki(objCommonAction.NullChangedate(lFindRows(rowCnt).Item(ToJigyokikan)), 0)

       ' The period is shown as start and end joined by "～". PrvFuncGetKomonsakiInfo splits on
       ' that character and converts the first part back to a date.
       shtKomonsakiSelect(3, rowCnt).Value = CmmCommon.ChgFormatWareki(FROMTime, 1, 2, True, Nendo) & "～" & CmmCommon.ChgFormatWareki(TOTime, 1, 2, True, Nendo)

       FROMTime = CmmCommon.ChgWareki(CmmCommon.NullReplaceDate(lFindRows(rowCnt).Item(Kosin)), 0)

       ' Update date in era form, followed by the time from GetHorMinSec.
       shtKomonsakiSelect(4, rowCnt).Value = CmmCommon.ChgFormatWareki(FROMTime, 1, 2, True, Nendo) & " " & _
         CmmCommon.GetHorMinSec(CmmCommon.NullReplaceDate(lFindRows(rowCnt).Item(Kosin)), 0, True)

       ' Every subsystem column starts as "－", so a dash marks a subsystem the client does not
       ' have.
       For colCnt = 5 To shtKomonsakiSelect.MaxColumns - 1 Step 1
         shtKomonsakiSelect(colCnt, rowCnt).Value = "－"
       Next

       '該当するサブシステム数（１～１２）
       For i = 1 To SubSystemMaxCnt Step 1
         kana = objCommonAction.NullChangestr(lFindRows(rowCnt).Item(SubSystemId & CType(i, String)))

         ' Slots are filled from 1 upward, so the first empty ID ends the scan.
         If kana.Length = 0 Or kana = "" Then Exit For

         ' Fixed mapping of subsystem codes to columns 5–17; an unknown code gives 0 and is not
         ' shown.
         Select Case kana
           Case "Zai"
             CollNum = 5
           Case "Gsk"
             CollNum = 6
           Case "Hts"
             CollNum = 7
           Case "Kus"
             CollNum = 8
           Case "Jgs"
             CollNum = 9
           Case "Htt"
             CollNum = 10
           Case "Koj"
             CollNum = 11
           Case "Kkt"
             CollNum = 12
           Case "Shz"
             CollNum = 13
           Case "Nen"
             CollNum = 14
           Case "Hcs"
             CollNum = 15
           Case "Nky"
             CollNum = 16
           Case "Szk"
             CollNum = 17
           Case Else
             CollNum = 0
         End Select

         If Not CollNum = 0 Then
           ' Kind 1 (個人 in the header) shows the subsystem's start year with 年分. Other kinds show
           ' the end year with 年度, except Nen, Hcs, Nky and Szk, which use the start year with 年分.
           If objCommonAction.NullChangeint(lFindRows(rowCnt).Item(HojinKojinKbn)) = 1 Then
             FROMTime = CmmCommon.ChgWareki(objCommonAction.NullChangedate(lFindRows(rowCnt).Item(SubFromKikan & CType(i, String))), 0)
             shtKomonsakiSelect(CollNum, rowCnt).Value = CmmCommon.ChgFormatWareki(FROMTime, 1, 3, True, "年分")

           Else
             TOTime = CmmCommon.ChgWareki(objCommonAction.NullChangedate(lFindRows(rowCnt).Item(SubToKikan & CType(i, String))), 0)
             Select Case kana
               Case "Nen", "Hcs", "Nky", "Szk"
                 FROMTime = CmmCommon.ChgWareki(objCommonAction.NullChangedate(lFindRows(rowCnt).Item(SubFromKikan & CType(i, String))), 0)
                 shtKomonsakiSelect(CollNum, rowCnt).Value = CmmCommon.ChgFormatWareki(FROMTime, 1, 3, True, "年分")
               Case Else
                 shtKomonsakiSelect(CollNum, rowCnt).Value = CmmCommon.ChgFormatWareki(TOTime, 1, 2, True, Nendo)
             End Select
           End If
         End If

       Next

     Next

     ' Under NendoSelectNew the rows arrive newest-first per client, and JigyoKikanSearch keeps
     ' only the first row of each.
     If lNendoKey = NendoSelectNew Then
       '事業年度開始リスト選択処理呼び出し
       Call JigyoKikanSearch()
     End If

     SheetController.InitSheet()

     Exit Sub

   Catch ex As Exception
     Throw ex
   Finally
     ' Redraw is turned back on even when drawing throws.
     shtKomonsakiSelect.Redraw = True

   End Try


 End Sub

 ''' <summary>
 ''' 処理年度のコンボボックスにアイテムを追加する
 ''' </summary>
 ''' <remarks></remarks>
 Private Sub ShoriNendoItem()

   Dim dtChk As String
   Dim chkStr As String()
   Dim intcnt, intcnt2, intcnt3 As Integer
   Dim chkPosStr As String = "."
   Dim strArray() As Char = chkPosStr.ToCharArray()
   Dim check = 0
   Dim sDrArray() As DataRow

   ReDim chkStr(0)
   check = 0
   intcnt3 = 0

   Try

     '搭載年度のドロップダウンリストを追加する
     '先頭に　”すべての年度”を追加
     cboNendoSelect.Items.Add(NendoSelectAll)

     '先頭に　”最新年度”を追加
     cboNendoSelect.Items.Add(NendoSelectNew)

     ' Rows sorted by KensakuNen as text, descending, so the combo lists years newest first.
     sDrArray = lDataTable.Select("", "KensakuNen DESC")

     ' The loop below runs to lFindRows.Length but indexes sDrArray; this relies on both holding
     ' every loaded row when called from Load.
     If Not sDrArray Is Nothing AndAlso sDrArray.Length > 0 Then
       '初回データをすでに登録された配列に追加
       chkStr(0) = CmmCommon.ChgWareki(objCommonAction.NullChangedate(sDrArray(0).Item(KensakuNen) & "/1/1"), 1)
       ' The first year is added before the loop; the loop checks that row again and finds its
       ' label already present.
       cboNendoSelect.Items.Add(chkStr(0))

       '表示された件数分で見比べる
       For intcnt = 0 To lFindRows.Length - 1

         '配列件数分ループ
         check = 0
         ' Builds the era label from "year/1/1", so rows with the same year get the same label.
         dtChk = CmmCommon.ChgWareki(objCommonAction.NullChangedate(sDrArray(intcnt).Item(KensakuNen) & "/1/1"), 1)

         ' chkStr holds the labels already added, and a label counts as present if it appears
         ' inside one of them. For years 2023, 2023 and 2022, two labels follow the fixed entries.
         For intcnt2 = 0 To chkStr.Length - 1

           '該当する年度と配列を比較して同じ場合フラグを1にする
           If chkStr(intcnt2).IndexOf(dtChk) <> -1 Then
             check = 1
             Exit For
           End If

         Next

         '該当年度が無い場合
         If check = 0 Then
           '配列数に1を加算する
           intcnt3 = intcnt3 + 1
           '該当年度を配列に追加
           ReDim Preserve chkStr(intcnt3)
           ' The array and the combo grow together, so chkStr mirrors the year entries.
           chkStr(intcnt3) = dtChk
           '該当年度をコンボボックスに追加
           cboNendoSelect.Items.Add(dtChk)
         End If
       Next
     End If

     ' Setting the text may raise SelectedIndexChanged, which the handler ignores while
     ' lBackupIchiranFlg is still False.
     cboNendoSelect.Text = NendoSelectAll

   Catch ex As Exception
     Throw ex
   Finally
   End Try
 End Sub
#End Region


 ''' <summary>
 ''' F10キー押下時の処理
 ''' </summary>
 ''' <remarks>廃棄確認などを行う</remarks>
 Private Sub JalnorexFunctionControl1_F10KeyDown() Handles JalnorexFunctionControl1.F10KeyDown

   Dim ObjSctKMNINF() As PrvStcKomonsakiInfo
   Dim ObjInfoHosoku As Framework.Data.MessageInfoData         'メッセージデータインスタンス
   Dim objUTL As New Jalnorex.Ixvorio.Framework.UI.ServiceGateway.FwkMessageInfoLogicGW
   Dim ObjInfoTemp As Framework.Data.MessageInfoData
   Dim strShoriKbn As String = Nothing

   ObjInfoHosoku = New Framework.Data.MessageInfoData
   ObjInfoTemp = New Framework.Data.MessageInfoData
   Try
     ' With no rows there is nothing to pick, so the key does nothing.
     If shtKomonsakiSelect.MaxRows < 1 Then
       Exit Sub
     End If

     ' The form is hidden while the messages show and shown again on the paths where it stays
     ' open.
     Me.Hide()
     ' Nothing means no row was collected: nothing selected in the sheet and no typed ID pending.
     ObjSctKMNINF = PrvFuncGetKomonsakiInfo()

     ' The operation name for the messages comes from the holder; any other ShoriKbn leaves it
     ' Nothing.
     If CType(DataHolder, DataBackupDataHolder).ShoriKbn = ShoriKbnDelete Then
       strShoriKbn = ShoriKbnDeleteName
     ElseIf CType(DataHolder, DataBackupDataHolder).ShoriKbn = ShoriKbnRestore Then
       strShoriKbn = ShoriKbnRestoreName
     End If

     '顧問先の選択が無かった場合はエラーを発生
     If ObjSctKMNINF Is Nothing Then
       ' メッセージ表示
       CmmCommon.ShowMessage(Me.UserContext, "DSS_ERR_003", MessageParam, strShoriKbn)
       Me.Show()
       Exit Sub
     End If

     '処理確認（戻りＯＫ）
     If CmmCommon.ShowMessage(Me.UserContext, "DSS_CONFIRM_003", MessageParam, strShoriKbn) = _
               DialogResult.Cancel Then
       ' キャンセル時
       decidedrow = -1
       ' Cancel also clears decidedrow, so the next confirmation falls back to the sheet
       ' selection.
       Me.Show()
       Exit Sub
     End If
     ' The holder arrays are filled before Status is set and the form closed; Closing then copies
     ' StatusOK.
     PrvSubSetKomonInfo(ObjSctKMNINF)
     Me.Status = StatusOK
     Me.Close()
   Catch ex As Exception
     ' 未定義エラー
     UIUtil.ShowErrorMessage("処理中にエラーが発生しました。", MessageBoxButtons.OK, MessageBoxIcon.Error, False)
     PrvObjCommon.PubSubWriteLog(ex, "")
     ' A failure closes the form with StatusErr.
     Me.Status = StatusErr
     Me.Close()
   End Try

 End Sub

 ''' <summary>
 ''' F12キー押下時の処理
 ''' </summary>
 ''' <remarks>フォームを閉じる</remarks>
 Private Sub JalnorexFunctionControl1_F12KeyDown() Handles JalnorexFunctionControl1.F12KeyDown
   ' Explicit cancel; Closing copies StatusCancel into the holder.
   Me.Status = StatusCancel
   Me.Close()
 End Sub


#Region " 顧問先検索 "

 Private Sub txtSelectKomonsakiID_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelectKomonsakiID.Leave

   Dim rowCnt As Integer
   Dim strSelectKomonsakiID As String
   Dim intSelectKomonsakiID As Integer

   ' Cleared first so a match from an earlier visit does not carry over.
   decidedrow = -1

   ' An empty box starts no lookup.
   If txtSelectKomonsakiID.Text.Length = 0 Then
     Exit Sub
   End If

   ' The typed value is compared with the column 1 text as a five-digit zero-padded string; 42
   ' becomes "00042".
   intSelectKomonsakiID = CInt(txtSelectKomonsakiID.Value)

   For rowCnt = 0 To shtKomonsakiSelect.MaxRows - 1
     strSelectKomonsakiID = Format(intSelectKomonsakiID, "00000")
     ' The first matching row wins and is confirmed at once through the F10 path, which then
     ' ignores the sheet selection.
     If shtKomonsakiSelect(1, rowCnt).Text = strSelectKomonsakiID Then
       decidedrow = rowCnt
       JalnorexFunctionControl1_F10KeyDown()
       Exit For
     End If
   Next
 End Sub

#End Region

 ''' <summary>
 ''' 顧問先一覧の選択された行の顧問先情報を取得する。
 ''' </summary>
 ''' <returns>顧問先情報</returns>
 ''' <remarks></remarks>
 Private Function PrvFuncGetKomonsakiInfo() As PrvStcKomonsakiInfo()

   Dim RowCnt As Integer
   Dim ArrayCnt As Integer
   Dim SpliteString() As String
   Dim SpliteString2() As String
   Dim ObjGC As GrapeCity.Win.ElTabelle.Range
   Dim ObjGCGRPS() As GrapeCity.Win.ElTabelle.Range

   ' Stays Nothing when no row is collected, which the F10 handler treats as no selection.
   Dim result() As PrvStcKomonsakiInfo '最終戻り値

   ArrayCnt = 0

   Try
     ' decidedrow of -1 means no typed ID awaits confirmation, so every selected row range is collected.
     If decidedrow = -1 Then
       ' Each selected block gives its rows as a 1-based "first:last" expression; "3:5" becomes
       ' zero-based rows 2 to 4.
       ObjGCGRPS = shtKomonsakiSelect.GetBlocks(BlocksType.InnerRows)

       For Each ObjGC In ObjGCGRPS
         '行カウント検索・ソート選択された数分ループ 
         SpliteString = Split(ObjGC.Expression, ":")
         For RowCnt = CInt(SpliteString(0)) - 1 To CInt(SpliteString(1)) - 1

           ' Grows the result by one entry per row, in block order.
           ReDim Preserve result(ArrayCnt)

           result(ArrayCnt).PrvStrKomonsakiID = shtKomonsakiSelect(1, RowCnt).Text
           ' Column 3 reads "start～end", and only the start part is converted back to a yyyy/MM/dd
           ' date.
           SpliteString2 = Split(shtKomonsakiSelect(3, RowCnt).Text, "～")
           result(ArrayCnt).PrvStrNendo = CmmCommon.ChgSeireki(SpliteString2(0)).ToString("yyyy/MM/dd")
           result(ArrayCnt).PrvStrNaibuID = shtKomonsakiSelect(0, RowCnt).Text
           ArrayCnt = ArrayCnt + 1
         Next
       Next
     Else
       ' A typed-ID match yields exactly one entry.
       ReDim Preserve result(0)
       result(0).PrvStrKomonsakiID = shtKomonsakiSelect(1, decidedrow).Text
       SpliteString2 = Split(shtKomonsakiSelect(3, decidedrow).Text, "～")
       result(0).PrvStrNendo = CmmCommon.ChgSeireki(SpliteString2(0)).ToString("yyyy/MM/dd")
       result(0).PrvStrNaibuID = shtKomonsakiSelect(0, decidedrow).Text
     End If
   Catch ex As Exception
     Throw ex
   Finally
     ObjGC = Nothing
     ObjGCGRPS = Nothing
   End Try

   Return result
 End Function

 ''' <summary>
 ''' 顧問先情報をプロパティにセットする
 ''' </summary>
 ''' <param name="ArgObjSctKMNINF">顧問先情報</param>
 ''' <remarks></remarks>
 Private Sub PrvSubSetKomonInfo(ByVal ArgObjSctKMNINF() As PrvStcKomonsakiInfo)

   Dim i As Integer
   Dim strKomonsakiId() As String
   Dim strKomonNaibuId() As String
   Dim strNendo() As String

   ' Splits the structures into three arrays of equal length; index i in each refers to the same
   ' row.
   ReDim Preserve strKomonNaibuId(ArgObjSctKMNINF.GetLength(0) - 1)
   ReDim Preserve strKomonsakiId(ArgObjSctKMNINF.GetLength(0) - 1)
   ReDim Preserve strNendo(ArgObjSctKMNINF.GetLength(0) - 1)

   For i = 0 To ArgObjSctKMNINF.GetLength(0) - 1
     strKomonNaibuId(i) = ArgObjSctKMNINF(i).PrvStrNaibuID
     strKomonsakiId(i) = ArgObjSctKMNINF(i).PrvStrKomonsakiID
     strNendo(i) = ArgObjSctKMNINF(i).PrvStrNendo

   Next
   ' These holder properties, together with Status, are the form's output.
   CType(DataHolder, DataBackupDataHolder).NaibuId = strKomonNaibuId
   CType(DataHolder, DataBackupDataHolder).PrtStrKomonsakiId = strKomonsakiId
   CType(DataHolder, DataBackupDataHolder).PrtStrNendo = strNendo
 End Sub

End Class
