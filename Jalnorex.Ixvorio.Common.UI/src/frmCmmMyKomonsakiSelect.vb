' Maintains the user's own ordered list of Komonsaki entries. The left sheet, ShtKomon, shows the
' full list narrowed by kind, staff name, settlement month and kana row, and the right sheet,
' ShtMyKomon, holds the chosen entries. Load fills cboTanto first, then both sheets; each radio
' button or combo change stores its value in Key0num, key1str, key2num or key3num and calls
' SetKomonsakiList again with all four. SetKomonsakiList fetches the full list once, keeps it in
' blResult, and afterwards only re-filters that cached table with a DataTable.Select expression
' and a per-row permission check. Add, delete and up/down edit only sheet cells, acting on the
' selected row blocks or, when txtKomonsakiSelect holds a number, on the row with that five-digit
' ID. The three ShtMyKomon columns (ID, name, GroupID) are read back in display order on close and
' sent to UpdateMykomon.
Imports Jalnorex.Ixvorio.Framework.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.UI.ServiceGateway
Imports Jalnorex.Ixvorio.Common.Data

Public Class frmCmmMyKomonsakiSelect

#Region "メンバー宣言"

#Region "メンバープロパティ"
    ''' <summary>
    ''' Backing field for EntryCheck. MykomonEntry clears it at its start, and IsEntried can only
    ''' ever set it to True, so callers read it right after IsEntried as the duplicate test.
    ''' </summary>
    Private m_EntryCheck As Boolean
    ''' <summary>
    ''' Filled by CallMyKomonsaki with one MykomonsakiData per ShtMyKomon row, then passed to
    ''' UpdateMykomon through the MyKomonsakiCollection property, which returns this same field
    ''' unless a caller has replaced it.
    ''' </summary>
    Private m_MyKomonsakiCollection As New MyKomonsakiCollection
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Cache of the full list. SetKomonsakiList fetches it only while this is Nothing, so later
    ''' filter changes re-filter the same data without another GetKomonsakiList call; a fetch that
    ''' returns Nothing leaves it Nothing, so the next filter change tries again.
    ''' </summary>
    Private blResult As KomonsakiSelectResultData = Nothing
    ''' <summary>
    ''' The "KomonsakiList" table taken from blResult on every SetKomonsakiList call; the filter
    ''' expression runs against it.
    ''' </summary>
    Private komonTable As DataTable
    Private nendo As Integer = 0
    ''' <summary>
    ''' Kind filter passed as key0: 0 means no filter, and 1 and 2 select HojinKojinKbn 0 and 1. The
    ''' handlers spell it key0num; Visual Basic names ignore case, so both spellings refer to this
    ''' field.
    ''' </summary>
    Private Key0num As Integer = 0
    ''' <summary>
    ''' Staff-name filter. Load replaces the initial "すべて" with either an empty string or the user's
    ''' name, and SetTantoList clears it when the name has no combo entry; an empty string means no
    ''' staff filter.
    ''' </summary>
    Private key1str As String = "すべて"
    ''' <summary>
    ''' Settlement-month filter: 0 means none and 1 to 12 a fixed month; SetKomonsakiList also maps
    ''' 13 to the current month.
    ''' </summary>
    Private key2num As Integer = 0
    ''' <summary>
    ''' Kana-row filter: 0 means none, 1 to 10 select the kana whose AkasatanaNum entry equals the
    ''' value, and 11 selects keys that start with none of the listed kana.
    ''' </summary>
    Private key3num As Integer = 0

    Dim MyData As New MykomonsakiData

    'Entry Member
    ' ''Entry用のFlg
    Private komonIchiranFlg As Boolean = False

#End Region

#Region "区分値 定数"
    Private Const KbnONString As String = "1"
#End Region

#End Region

#Region "コントロールイベント"

#Region "コンストラクタ"
    ''' <summary>
    '''デフォルトコンストラクタ
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        '業務画面でないのでヘッダーの「顧問先情報」は表示しない
        uclBaseHeader.IsDisplayKomonInfo = False

        uclBaseHeader.FormTitle = "My情報設定"
    End Sub

#End Region

#Region "フォームロード処理"
    ''' <summary>
    ''' フォームロード時処理。初期データ取得して画面編集
    ''' </summary>
    Private Sub frmCmmMyKomonsakiSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            'クラウド環境かどうか判定する
            Dim isCloud As Boolean = ((AccessController.Instance.isCloud AndAlso "1".Equals(Me.UserContext.User.GroupKbn)))

            ShtKomon.Rows.SetAllRowsHeight(22)
            ShtMyKomon.Rows.SetAllRowsHeight(22)

            'ファンクション
            With Me.uclBaseFunction
                ' Function keys this form does not use are switched off. F2, F3, F6, F8 and F12
                ' are left untouched here and have handlers at the bottom of the class; F2, F3 and
                ' F8 are toggled later by whether ShtMyKomon has rows.
                .F1Enabled = False
                .F4Enabled = False
                .F5Enabled = False
                .F7Enabled = False
                .F9Enabled = False
                .F10Enabled = False
                .F11Enabled = False

                .SF11Enabled = False
                .SF1Enabled = False
                .SF2Enabled = False
                .SF3Enabled = False
                .SF4Enabled = False
                .SF5Enabled = False
                .SF6Enabled = False
                .SF7Enabled = False
                .SF8Enabled = False
                .SF9Enabled = False
                .SF10Enabled = False
                .SF11Enabled = False

            End With

            '担当者判定
            '顧問先ユーザーのとき、コンボは表示せずすべて表示
            If Me.UserContext.User.IsKomonsakiUser Then
                '一人の顧問先担当者しか表示しない
                Me.pnlTanto.Visible = False
                ' With the staff panel hidden, pnlKessan is centred vertically in grpSiborikomi;
                ' for example, a group height of 100 and a panel height of 40 give a top of 30.
                Me.pnlKessan.Location = New Point(Me.pnlKessan.Left, CInt((Me.grpSiborikomi.Height - Me.pnlKessan.Height) / 2))
                ' Such a user gets no staff filter at all.
                key1str = String.Empty
            Else

                Dim fwkUILogic As FwkUserInfoLogicGW = New FwkUserInfoLogicGW()
                Dim userinfo As UserInfoResultData = New UserInfoResultData()
                ' The user's name, with spaces removed by RemoveSpace, becomes the initial staff
                ' filter; SetTantoList later drops it if no combo entry matches.
                userinfo = fwkUILogic.GetUserInfo(UserContext, UserContext.User.UserID)
                key1str = Jalnorex.Ixvorio.Framework.Library.Strings.RemoveSpace(userinfo.UserName)
            End If

            'シートコントローラー初期化
            ShtKomon.Controller.InitSheet()
            ShtMyKomon.Controller.InitSheet()

            '初期化
            '業務区分の指定
            If UserContext.Komonsaki.BusinessKbn = "H" Then
                ' Maps BusinessKbn to the key0 code: "H" gives 1 (HojinKojinKbn = 0), "K" or "S"
                ' gives 2 (HojinKojinKbn = 1), and any other value leaves the kind unfiltered.
                Key0num = 1
            ElseIf UserContext.Komonsaki.BusinessKbn = "K" OrElse UserContext.Komonsaki.BusinessKbn = "S" Then
                Key0num = 2
            Else
                Key0num = 0
            End If

            'クラウド環境下で顧問先の代わりに会社という用語を用いる
            If isCloud Then
                ' isCloud is True only when AccessController reports a cloud environment and the
                ' user's GroupKbn is "1". In that case the term "顧問先" is replaced with "会社" in the
                ' title, the label and the column 1 header of both sheets.
                Me.Text = Me.Text.Replace("顧問先", "会社")
                Me.JalnorexLabel3.Text = Me.JalnorexLabel3.Text.Replace("顧問先", "会社")
                Try
                    ' Redraw is switched off for the header edits and restored in Finally, so the
                    ' sheets draw again even when reading a header throws; that exception then
                    ' reaches the outer Catch.
                    ShtKomon.Redraw = False
                    ShtMyKomon.Redraw = False
                    ShtKomon.ColumnHeaders(1, 0).Value = ShtKomon.ColumnHeaders(1, 0).Value.ToString.Replace("顧問先", "会社")
                    ShtMyKomon.ColumnHeaders(1, 0).Value = ShtMyKomon.ColumnHeaders(1, 0).Value.ToString.Replace("顧問先", "会社")
                Finally
                    ShtKomon.Redraw = True
                    ShtMyKomon.Redraw = True
                End Try
            End If

            'データ取得
            komonIchiranFlg = False
            Call SetTantoList()
            komonIchiranFlg = True
            ' Order matters here: SetTantoList may clear key1str when the user's name is not in
            ' the list, and that cleared value is what filters the first ShtKomon fill.
            Call SetKomonsakiList(Key0num, key1str, key2num, key3num)
            'Entry用
            Call SetMyKomonsakiList()

            'シートコントローラー初期化
            ShtKomon.Controller.InitSheet()
            ShtMyKomon.Controller.InitSheet()

            'MyKomon用シートセル数によりボタン制御
            If ShtMyKomon.MaxRows = 0 Then
                ' An empty saved list leaves nothing to delete or move, so these buttons and keys
                ' start disabled; MykomonEntry enables them again once a row is added.
                btnDelete.Enabled = False
                btnToDown.Enabled = False
                btnToUp.Enabled = False
                uclBaseFunction.F2Enabled = False
                uclBaseFunction.F3Enabled = False
                uclBaseFunction.F8Enabled = False
            End If

        Catch ex As Exception
            ' Any failure during load shows this message and skips the remaining steps, but the
            ' form stays open.
            UIUtil.ShowErrorMessage("My顧問先情報画面の表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try

    End Sub

#End Region

#Region "MyKomonsaki呼び出し処理"
    ''' <summary>
    ''' Builds one MykomonsakiData per ShtMyKomon row in display order and sends the collection to
    ''' UpdateMykomon. It runs from the Closing handler, so the sheet contents at close are what
    ''' gets saved.
    ''' </summary>
    Private Sub CallMyKomonsaki()

        Dim logic As CmmMyKomonsakiSelectBusinessLogicGW = New CmmMyKomonsakiSelectBusinessLogicGW
        Dim MyKomon As MykomonsakiData

        For RowIdx As Integer = 0 To ShtMyKomon.MaxRows - 1
            'idx
            MyKomon = New MykomonsakiData
            ' CType throws on a GroupID cell whose text is not an integer, which aborts the save;
            ' the Closing handler reports the error.
            MyKomon.GroupID = CType(ShtMyKomon(2, RowIdx).Text, Integer)
            MyKomon.SortNumber = RowIdx + 1
            MyKomon.KomonsakiID = ShtMyKomon(0, RowIdx).Text
            ' Adds to the field's collection; entries already in it are not cleared here.
            Me.m_MyKomonsakiCollection.Add(MyKomon)
        Next

        logic.UpdateMykomon(UserContext, MyKomonsakiCollection)

    End Sub
#End Region

#Region "My顧問先情報シートセット処理"
    ''' <summary>
    ''' Fills ShtMyKomon from the saved list returned by GetMykomon, reading table "MyKomonsakiList"
    ''' columns KomonsakiID, KomonsakiName and GroupID into sheet columns 0 to 2. A Nothing result
    ''' leaves the sheet as it is.
    ''' </summary>
    Private Sub SetMyKomonsakiList()

        Dim MyKomonTable As DataTable
        Dim MyKomonSet As DataSet
        Dim IdxNum As Integer

        Dim logic As New CmmMyKomonsakiSelectBusinessLogicGW
        MyKomonSet = logic.GetMykomon(UserContext)
        If MyKomonSet Is Nothing Then
            Exit Sub
        End If

        ShtMyKomon.Redraw = False

        MyKomonTable = MyKomonSet.Tables("MyKomonsakiList")
        ShtMyKomon.MaxRows = MyKomonTable.Rows.Count
        ShtMyKomon.Controller.InitSheet()

        For IdxNum = 0 To MyKomonTable.Rows.Count - 1
            ' The sheet was sized to the row count before this loop. CStr throws on a DBNull value
            ' here, unlike SetKomonsakiList, which skips null cells.
            ShtMyKomon(0, IdxNum).Value = CStr(MyKomonTable.Rows(IdxNum)("KomonsakiID"))
            ShtMyKomon(1, IdxNum).Value = CStr(MyKomonTable.Rows(IdxNum)("KomonsakiName"))
            ShtMyKomon(2, IdxNum).Value = CStr(MyKomonTable.Rows(IdxNum)("GroupID"))
        Next

        ShtMyKomon.Redraw = True

    End Sub
#End Region

#Region "顧問先一覧シートセット処理"
    ''' <summary>
    ''' 顧問先一覧シートセット処理
    ''' </summary>
    ''' <param name="key0">0:すべて、1:所長（法人）、2:一般（個人）</param>
    ''' <param name="key1">顧問先担当メイン(指定なしは""を渡すこと)</param>
    ''' <param name="key2">0:すべて、1-12:決算月</param>
    Private Sub SetKomonsakiList(Optional ByVal key0 As Integer = 0, Optional ByVal key1 As String = "", Optional ByVal key2 As Integer = 0, Optional ByVal key3 As Integer = 0)
        ' Builds a DataTable.Select filter from the four keys, joining the clauses with " and ",
        ' and applies it to the cached table sorted by KomonsakiID. It then keeps only rows the
        ' user has permission for and rewrites ShtKomon. For example, key0 = 2 and key2 = 4 give
        ' "(HojinKojinKbn = 1) and ( KessanTuki = 4 )".
        If blResult Is Nothing Then
            Dim logic As New CmmMyKomonsakiSelectBusinessLogicGW
            blResult = logic.GetKomonsakiList(Me.UserContext)
            If blResult Is Nothing Then
                Exit Sub
            End If
        End If
        ShtKomon.Redraw = False

        komonTable = blResult.KomonData.Tables("KomonsakiList")

        '絞込み検索
        '１）絞込みコンボの絞込みキー()
        Dim sWhere As String = ""
        If key0 <> 0 Then
            ' key0 is shifted down by one: key0 = 1 filters HojinKojinKbn = 0, and key0 = 2
            ' filters HojinKojinKbn = 1.
            sWhere = "(HojinKojinKbn = " & (key0 - 1).ToString & ")"
        End If
        If key1 <> "" Then
            ' Matches the name exactly against any of the three staff columns; the %n% markers are
            ' placeholders replaced below, not wildcards. Key "X" gives "(TantoshaName1 = 'X' or
            ' TantoshaName2 = 'X' or TantoshaName3 = 'X')".
            Dim sTantoNM As String = "(TantoshaName1 = '%1%' or TantoshaName2 = '%2%' or TantoshaName3 = '%3%')"
            ' key1 goes through Strings.EscapeQ before it is placed inside the single-quoted
            ' literals.
            Dim sKeyWord As String = Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(key1, False)
            sTantoNM = Replace(sTantoNM, "%1%", sKeyWord)
            sTantoNM = Replace(sTantoNM, "%2%", sKeyWord)
            sTantoNM = Replace(sTantoNM, "%3%", sKeyWord)
            If sWhere <> "" Then
                sWhere = sWhere & " and "
            End If
            sWhere = sWhere & sTantoNM
        End If

        Dim curDate As DateTime = DateTime.Now
        If key2 <> 0 Then
            Dim month As Integer
            ' 13 stands for the current month taken from DateTime.Now, while 1 to 12 are used as
            ' given; for example, key2 = 3 adds "( KessanTuki = 3 )".
            If key2 = 13 Then
                month = curDate.Month
            Else
                month = key2
            End If

            If sWhere <> "" Then
                sWhere = sWhere & " and "
            End If
            sWhere = sWhere & "( KessanTuki = " & month.ToString & " )"
        End If

        If key3 <> 0 Then
            ' The two arrays are parallel, with 71 entries each: AkasatanaNum(i) is the group of
            ' AkasatanaHitochi(i), so か and が, for instance, both fall in group 2.
            Dim AkasatanaHitochi() As String = {"あ", "い", "う", "え", "お", _
                                                "か", "き", "く", "け", "こ", _
                                                "が", "ぎ", "ぐ", "げ", "ご", _
                                                "さ", "し", "す", "せ", "そ", _
                                                "ざ", "じ", "ず", "ぜ", "ぞ", _
                                                "た", "ち", "つ", "て", "と", _
                                                "だ", "ぢ", "づ", "で", "ど", _
                                                "な", "に", "ぬ", "ね", "の", _
                                                "は", "ひ", "ふ", "へ", "ほ", _
                                                "ば", "び", "ぶ", "べ", "ぼ", _
                                                "ぱ", "ぴ", "ぷ", "ぺ", "ぽ", _
                                                "ま", "み", "む", "め", "も", _
                                                "や", "ゆ", "よ", "ら", "り", _
                                                "る", "れ", "ろ", "わ", "を", _
                                                "ん"}

            Dim AkasatanaNum() As Integer = {1, 1, 1, 1, 1, _
                                             2, 2, 2, 2, 2, _
                                             2, 2, 2, 2, 2, _
                                             3, 3, 3, 3, 3, _
                                             3, 3, 3, 3, 3, _
                                             4, 4, 4, 4, 4, _
                                             4, 4, 4, 4, 4, _
                                             5, 5, 5, 5, 5, _
                                             6, 6, 6, 6, 6, _
                                             6, 6, 6, 6, 6, _
                                             6, 6, 6, 6, 6, _
                                             7, 7, 7, 7, 7, _
                                             8, 8, 8, 9, 9, _
                                             9, 9, 9, 10, 10, _
                                             10}

            Dim sKey As String = "Kensakukey Like "
            Dim eKey As String = "Kensakukey Not Like "

            If sWhere <> "" Then
                sWhere = sWhere & " and "
            End If

            'あかさたな
            sWhere = sWhere & " ("
            ' Groups 1 to 10 OR together a prefix test for every kana in that group; key3 = 5
            ' yields "Kensakukey Like 'な%' or Kensakukey Like 'に%' or ..." through 'の%'.
            If (key3 <= 10) Then
                Dim i As Integer
                Dim whereSub As String = ""
                For i = 0 To AkasatanaHitochi.Length - 1
                    If key3 = AkasatanaNum(i) Then
                        If whereSub.Length <> 0 Then
                            whereSub = whereSub & " or "
                        End If
                        whereSub = whereSub & sKey & "'" & AkasatanaHitochi(i) & "%'"
                    End If
                Next

                sWhere = sWhere & whereSub
            Else
                ' Values above 10 select the remainder: keys that start with none of the 71 kana
                ' (the tests joined with and), or a KensakuKey that is null or empty.
                Dim i As Integer
                sWhere = sWhere & " ( "
                For i = 0 To AkasatanaHitochi.Length - 1
                    If i > 0 Then
                        sWhere = sWhere & " and "
                    End If
                    sWhere = sWhere & eKey & "'" & AkasatanaHitochi(i) & "%'"
                Next
                sWhere = sWhere & " ) or KensakuKey is Null or KensakuKey = ''"

            End If
            ' Closes the parenthesis opened before the branch, so the or-chains stay grouped and
            ' do not bind with the earlier and-clauses.
            sWhere = sWhere & " )"

        End If

        ' nendo holds the current year.
        nendo = curDate.Year

        Dim sSort As String = "KomonsakiID ASC"
        ' Select with an empty filter returns every row, and the sort puts ShtKomon in ascending
        ' KomonsakiID order.
        Dim rows As DataRow() = komonTable.Select(sWhere, sSort)
        Dim rows2 As DataRow() = New DataRow() {}
        Dim fwkLogic As FwkAccessControllerLogicGW = New FwkAccessControllerLogicGW()
        Dim Cnt As Integer = 0
        ' One HasKomonsakiPermission call is made per filtered row, keyed by its NaibuID. rows2
        ' grows by one element with ReDim Preserve for each permitted row, so ShtKomon shows only
        ' those rows.
        For Idx As Integer = 0 To rows.Length - 1
            '参照権限チェック
            If fwkLogic.HasKomonsakiPermission(Me.UserContext, Me.UserContext.User.UserID, CInt(rows(Idx)("NaibuID"))) = True Then
                ReDim Preserve rows2(Cnt)
                rows2(Cnt) = rows(Idx)
                Cnt = Cnt + 1
            End If
        Next

        '顧問先一覧シートセット
        ShtKomon.MaxRows = rows2.Length
        ShtKomon.Controller.InitSheet()
        For RowIdx As Integer = 0 To rows2.Length - 1
            ' Null columns leave the freshly initialised cell untouched instead of writing text
            ' into it.
            If Not rows2(RowIdx)("KomonsakiID") Is DBNull.Value Then
                ShtKomon(0, RowIdx).Value = CStr(rows2(RowIdx)("KomonsakiID"))
            End If
            If Not rows2(RowIdx)("HyojiName") Is DBNull.Value Then
                ShtKomon(1, RowIdx).Value = CStr(rows2(RowIdx)("HyojiName"))
            End If
            If Not rows2(RowIdx)("GroupID") Is DBNull.Value Then
                ShtKomon(2, RowIdx).Value = CStr(rows2(RowIdx)("GroupID"))
            End If
        Next
        ShtKomon.Redraw = True

    End Sub
#End Region

#Region "担当者一覧シートセット処理"
    ''' <summary>
    ''' Loads staff names from TantoList into cboTanto, with "すべて" always first, and matches the
    ''' current key1str against them. The local blResult hides the field of the same name, so this
    ''' result is not cached. Example: rows "", "A", "B" with key1str "B" give the list {"すべて", "A",
    ''' "B"} and a seleternum of 2.
    ''' </summary>
    Private Sub SetTantoList()

        Dim TantoNMList() As String
        Dim dTable As DataTable

        Dim logic As New CmmKomonsakiSelectBusinessLogicGW
        Dim blResult As KomonsakiSelectResultData
        blResult = logic.TantoList(Me.UserContext)
        If blResult Is Nothing Then
            Exit Sub
        End If
        dTable = blResult.KomonData.Tables(0)
        Dim IdxNum As Integer

        Dim TantoCnt As Integer = 0
        Dim seleternum As Integer = 0
        Dim TantoName As String
        ReDim TantoNMList(0)
        TantoNMList(0) = "すべて"
        For IdxNum = 0 To dTable.Rows.Count - 1
            TantoName = NullReplace.NStr(dTable.Rows(IdxNum)("TantoNM"))
            If TantoName <> "" Then
                ReDim Preserve TantoNMList(TantoCnt + 1)
                ' Rows whose name comes back empty from NullReplace.NStr were skipped above, so
                ' list positions count only non-empty names. Only the list entry is trimmed before
                ' the comparison with key1str.
                TantoNMList(TantoCnt + 1) = TantoName
                'Trim
                If Trim(TantoNMList(TantoCnt + 1)) = key1str Then
                    seleternum = TantoCnt + 1
                End If
                TantoCnt = TantoCnt + 1
            End If
        Next

        cboTanto.DataSource = TantoNMList
        cboTanto.Text = key1str

        ' No match leaves the combo on "すべて" and clears key1str, so the first fill runs without a
        ' staff filter.
        If seleternum = 0 Then
            cboTanto.Text = "すべて"
            key1str = ""
        End If

    End Sub
#End Region

#Region "My顧問先登録処理"
    ''' <summary>
    ''' Copies rows from ShtKomon to the end of ShtMyKomon. When txtKomonsakiSelect is empty, it
    ''' copies every row of each selected block; otherwise it copies the one row whose ID equals the
    ''' typed number padded to five digits. A row already in ShtMyKomon stops the operation with a
    ''' message, and rows copied earlier in the same call stay. Saving happens only on close.
    ''' </summary>
    Private Sub MykomonEntry()

        ' Cleared once per call; IsEntried can only set it to True.
        Me.EntryCheck = False

        'リフレッシュをOFFする
        ShtMyKomon.Redraw = False

        ShtMyKomon.Controller.InitSheet()

        If txtKomonsakiSelect.Text = "" Then

            Dim block As GrapeCity.Win.ElTabelle.Range

            For Each block In ShtKomon.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Row)

                ' The block expression is split at ":" and the two parts are used as 1-based first
                ' and last row numbers, so "3:5" copies row indexes 2, 3 and 4.
                Dim KanriKeyIdx As String() = Split(block.Expression, ":")


                For RowIdx As Integer = CInt(KanriKeyIdx(0)) - 1 To CInt(KanriKeyIdx(1)) - 1
                    Call IsEntried(ShtKomon(0, RowIdx).Text)
                    If Me.EntryCheck = True Then
                        UIUtil.ShowInfomationMessage("すでに登録済みです。", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False)
                        ShtMyKomon.Redraw = True
                        Exit Sub
                    End If

                    ' AddLine appends an empty row; the next lines fill that last row with ID,
                    ' name and GroupID, and the active cell follows it.
                    ShtMyKomon.Controller.AddLine()
                    ShtMyKomon(0, ShtMyKomon.MaxRows - 1).Text = ShtKomon(0, RowIdx).Text
                    ShtMyKomon(1, ShtMyKomon.MaxRows - 1).Text = ShtKomon(1, RowIdx).Text
                    ShtMyKomon(2, ShtMyKomon.MaxRows - 1).Text = ShtKomon(2, RowIdx).Text

                    ShtMyKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, ShtMyKomon.MaxRows - 1)
                    '削除ボタンを使用可能にする
                    If btnDelete.Enabled = False Then
                        btnDelete.Enabled = True
                    End If
                Next
            Next

        Else

            Dim KanriKey As String
            ' CInt throws on non-numeric text, and the calling handler reports the error. For
            ' example, "42" becomes "00042" and is compared with the column 0 text.
            KanriKey = Format(CInt(txtKomonsakiSelect.Text), "00000")
            '顧問先IDでシートセット
            Dim RowIdx As Integer
            For RowIdx = 0 To ShtKomon.MaxRows - 1
                If ShtKomon(0, RowIdx).Text = KanriKey Then
                    Call IsEntried(ShtKomon(0, RowIdx).Text)

                    If Me.EntryCheck = True Then
                        UIUtil.ShowInfomationMessage("すでに登録済みです。", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False)
                        txtKomonsakiSelect.Text = ""

                        'リフレッシュを戻す。
                        ShtMyKomon.Redraw = True

                        Exit Sub
                    End If

                    ShtMyKomon.Controller.AddLine()
                    ShtMyKomon(0, ShtMyKomon.MaxRows - 1).Text = ShtKomon(0, RowIdx).Text
                    ShtMyKomon(1, ShtMyKomon.MaxRows - 1).Text = ShtKomon(1, RowIdx).Text
                    ShtMyKomon(2, ShtMyKomon.MaxRows - 1).Text = ShtKomon(2, RowIdx).Text

                    ShtMyKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, ShtMyKomon.MaxRows - 1)
                    ' Both sheets point at the matched row, and the text box is cleared for the
                    ' next ID.
                    ShtKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, RowIdx)
                    txtKomonsakiSelect.Text = ""
                    Exit For

                End If

            Next

            ' When no row matched, the For loop ends with RowIdx equal to MaxRows, which is how
            ' the miss is detected; Exit For leaves RowIdx smaller.
            If ShtKomon.MaxRows = RowIdx Then
                UIUtil.ShowWarningMessage("該当する顧問先がありません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
                txtKomonsakiSelect.Text = ""

                'リフレッシュを戻す。
                ShtMyKomon.Redraw = True

                Exit Sub
            End If

        End If

        'リフレッシュを戻す。
        ShtMyKomon.Redraw = True

        'ボタン利用権限付与
        btnToUp.Enabled = True
        ' After a successful add the list is not empty, so delete and move become available.
        btnToDown.Enabled = True
        btnDelete.Enabled = True
        uclBaseFunction.F2Enabled = True
        uclBaseFunction.F3Enabled = True
        uclBaseFunction.F8Enabled = True

    End Sub
#End Region

#Region "My顧問先削除処理"
    ''' <summary>
    ''' Removes rows from ShtMyKomon: the selected blocks when txtKomonsakiSelect is empty,
    ''' otherwise the row with the typed five-digit ID. When the sheet becomes empty through the
    ''' one-row case or the typed-ID branch, delete, move and F2, F3, F8 are disabled again.
    ''' </summary>
    Private Sub MykomonDel()

        If ShtMyKomon.MaxRows = 0 Then
            Exit Sub
        End If

        ShtMyKomon.Redraw = False

        ShtMyKomon.Controller.InitSheet()

        If txtKomonsakiSelect.Text = "" Then

            Dim KanriIdx As String()

            Dim block As GrapeCity.Win.ElTabelle.Range

            Dim IdxCount As Integer = 1

            For Each block In ShtMyKomon.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Row)

                '全削除の場合
                If ShtMyKomon.MaxRows = 1 Then
                    ' With only one row left, any selection means deleting it, so the sheet is
                    ' cleared directly and the buttons are disabled.
                    ShtMyKomon.MaxRows = 0
                    ShtMyKomon.Controller.InitSheet()
                    'ボタン利用権限付与
                    btnDelete.Enabled = False
                    btnToDown.Enabled = False
                    btnToUp.Enabled = False
                    uclBaseFunction.F2Enabled = False
                    uclBaseFunction.F3Enabled = False
                    uclBaseFunction.F8Enabled = False

                    ShtMyKomon.Redraw = True

                    Return
                End If

                Dim KanriKeyIdx As String() = Split(block.Expression, ":")

                ' KanriIdx collects the bounds as pairs: the first block at indexes 0 and 1, the
                ' next at 2 and 3, and so on. IdxCount moves by 2, so each ReDim Preserve makes
                ' room for one more pair.
                ReDim Preserve KanriIdx(IdxCount)

                KanriIdx(IdxCount - 1) = KanriKeyIdx(0)
                KanriIdx(IdxCount) = KanriKeyIdx(1)

                IdxCount = IdxCount + 2

            Next

            ' Walks the pairs from the last one back, and each block from its last row up, so a
            ' deletion does not shift rows still waiting to be deleted. With blocks "2:3" and
            ' "5:5", KanriIdx is {2, 3, 5, 5}: row index 4 goes first, then 2, then 1.
            For ChoyFkRowIdx As Integer = KanriIdx.Length - 1 To 0 Step -2

                For RowIdx As Integer = CInt(KanriIdx(ChoyFkRowIdx)) - 1 To CInt(KanriIdx(ChoyFkRowIdx - 1)) - 1 Step -1
                    ShtMyKomon.Controller.DeleteLine(RowIdx)
                Next


            Next


        Else

            Dim KanriKey As String
            ' Same five-digit matching as in MykomonEntry, so "7" matches "00007".
            KanriKey = Format(CInt(txtKomonsakiSelect.Text), "00000")

            '顧問先IDでシートセット
            Dim RowIdx As Integer
            ' Rows below the match are shifted up by one with MoveCell, and the now duplicated
            ' last row is cut off by shrinking MaxRows. For example, with rows A, B, C and B
            ' matched, C is copied into index 1 and MaxRows goes from 3 to 2.
            For RowIdx = 0 To ShtMyKomon.MaxRows - 1
                If KanriKey = ShtMyKomon(0, RowIdx).Text Then
                    Dim SortIdx As Integer
                    For SortIdx = RowIdx To ShtMyKomon.MaxRows - 2
                        Call MoveCell(SortIdx)
                    Next

                    ' Shrinking MaxRows drops the last row, which after the shifts holds a copy of
                    ' the row above it.
                    ShtMyKomon.MaxRows = ShtMyKomon.MaxRows - 1


                    txtKomonsakiSelect.Text = ""

                    ShtMyKomon.Controller.InitSheet()

                    If ShtMyKomon.MaxRows = 0 Then
                        'ボタン利用権限付与
                        btnDelete.Enabled = False
                        btnToDown.Enabled = False
                        btnToUp.Enabled = False
                        uclBaseFunction.F2Enabled = False
                        uclBaseFunction.F3Enabled = False
                        uclBaseFunction.F8Enabled = False

                        ShtMyKomon.Redraw = True

                        Return
                    End If
                    ShtMyKomon.Redraw = True

                    Return

                End If
            Next

            ' Reached only when no row matched, since a match returns inside the loop.
            UIUtil.ShowWarningMessage("該当する顧問先がありません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
            txtKomonsakiSelect.Text = ""

        End If

        ShtMyKomon.Controller.InitSheet()

        ShtMyKomon.Redraw = True


    End Sub
#End Region

#Region "上へ処理"
    ''' <summary>
    ''' Swaps a ShtMyKomon row with the row above it across the three columns and moves the active
    ''' cell with it. In selection mode only the first row of each block moves, and a block starting
    ''' at row 1 ends the whole call. In typed-ID mode a missing ID shows a warning.
    ''' </summary>
    Private Sub ToUp()

        If ShtMyKomon.MaxRows = 0 Then
            Exit Sub
        End If

        Dim TmpHozon As String

        If txtKomonsakiSelect.Text = "" Then

            Dim block As GrapeCity.Win.ElTabelle.Range

            For Each block In ShtMyKomon.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Row)

                Dim KanriKeyIdx As String() = Split(block.Expression, ":")

                If CInt(KanriKeyIdx(0)) = 1 Then
                    Exit Sub
                End If

                ' Rowidx counts the columns 0 to 2 here. Block "3:4" swaps row indexes 1 and 2
                ' only, leaving index 3 in place.
                For Rowidx As Integer = 0 To 2
                    TmpHozon = ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0)) - 2).Text
                    ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0)) - 2).Text = ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0)) - 1).Text
                    ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0)) - 1).Text = TmpHozon
                Next
                ShtMyKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, CInt(KanriKeyIdx(0)) - 2)

            Next


        Else

            Dim KanriKey As String
            Dim RowIdx As Integer

            KanriKey = Format(CInt(txtKomonsakiSelect.Text), "00000")
            ' RowIdx is 1-based in this loop; a miss leaves it at MaxRows + 1, which the next test
            ' catches.
            For RowIdx = 1 To ShtMyKomon.MaxRows
                If ShtMyKomon(0, RowIdx - 1).Text = KanriKey Then
                    Exit For
                End If
            Next

            If RowIdx > ShtMyKomon.MaxRows Then
                UIUtil.ShowWarningMessage("該当する顧問先がありません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
                txtKomonsakiSelect.Text = ""
                Exit Sub
            End If

            ' The first row has no row above it, so the call ends without changes.
            If RowIdx = 1 Then
                Exit Sub
            End If


            ' RowIdx - 1 is the matched row's index and RowIdx - 2 the row above it; a match at
            ' RowIdx 3 swaps indexes 1 and 2.
            For ColIdx As Integer = 0 To 2
                TmpHozon = ShtMyKomon(ColIdx, RowIdx - 2).Text
                ShtMyKomon(ColIdx, RowIdx - 2).Text = ShtMyKomon(ColIdx, RowIdx - 1).Text
                ShtMyKomon(ColIdx, RowIdx - 1).Text = TmpHozon
            Next

            ShtMyKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, RowIdx - 2)
            txtKomonsakiSelect.Text = ""


        End If
    End Sub


#End Region

#Region "下へ処理"
    ''' <summary>
    ''' Mirror of ToUp that swaps a row with the row below it. A block whose first row is the last
    ''' row ends the call, and so does a typed ID found on the last row.
    ''' </summary>
    Private Sub ToDown()

        If ShtMyKomon.MaxRows = 0 Then
            Exit Sub
        End If

        Dim TmpHozon As String

        If txtKomonsakiSelect.Text = "" Then

            Dim block As GrapeCity.Win.ElTabelle.Range

            For Each block In ShtMyKomon.GetBlocks(GrapeCity.Win.ElTabelle.BlocksType.Row)

                Dim KanriKeyIdx As String() = Split(block.Expression, ":")

                ' KanriKeyIdx(0) is 1-based, so used as an index it already points at the row
                ' below; block "2:2" swaps indexes 1 and 2.
                If CInt(KanriKeyIdx(0)) = ShtMyKomon.MaxRows Then
                    Exit Sub
                End If


                For Rowidx As Integer = 0 To 2
                    TmpHozon = ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0))).Text
                    ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0))).Text = ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0)) - 1).Text
                    ShtMyKomon(Rowidx, CInt(KanriKeyIdx(0)) - 1).Text = TmpHozon
                Next
                ShtMyKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, CInt(KanriKeyIdx(0)))

            Next


        Else


            Dim KanriKey As String
            Dim RowIdx As Integer

            KanriKey = Format(CInt(txtKomonsakiSelect.Text), "00000")

            ' Same 1-based search as in ToUp; RowIdx is the matched row's number, so used as an
            ' index it is the row below.
            For RowIdx = 1 To ShtMyKomon.MaxRows
                If ShtMyKomon(0, RowIdx - 1).Text = KanriKey Then
                    Exit For
                End If
            Next

            If RowIdx > ShtMyKomon.MaxRows Then
                UIUtil.ShowWarningMessage("該当する顧問先がありません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
                txtKomonsakiSelect.Text = ""
                Exit Sub
            End If

            ' A match on the last row has nothing below it to swap with.
            If RowIdx = ShtMyKomon.MaxRows Then
                Exit Sub
            End If


            For ColIdx As Integer = 0 To 2
                TmpHozon = ShtMyKomon(ColIdx, RowIdx).Text
                ShtMyKomon(ColIdx, RowIdx).Text = ShtMyKomon(ColIdx, RowIdx - 1).Text
                ShtMyKomon(ColIdx, RowIdx - 1).Text = TmpHozon
            Next

            ShtMyKomon.ActivePosition = New GrapeCity.Win.ElTabelle.Position(0, RowIdx)

            txtKomonsakiSelect.Text = ""

        End If
    End Sub
#End Region

    ''' <summary>
    ''' Copies the three cells of row RowIdx + 1 into row RowIdx. The caller keeps RowIdx at most
    ''' MaxRows - 2, so the source row exists. No return value is set, and the caller ignores it.
    ''' </summary>
    Private Function MoveCell(ByVal RowIdx As Integer) As Integer

        For ColIdx As Integer = 0 To 2
            ShtMyKomon(ColIdx, RowIdx).Text = ShtMyKomon(ColIdx, RowIdx + 1).Text
        Next

    End Function

    ''' <summary>
    ''' Scans column 0 of ShtMyKomon for HikakuMoto and sets EntryCheck to True on a match. It never
    ''' sets False and assigns no return value, so MykomonEntry clears EntryCheck at its start and
    ''' reads the property after each call.
    ''' </summary>
    Private Function IsEntried(ByVal HikakuMoto As String) As Boolean

        Dim i As Integer

        For i = 0 To ShtMyKomon.MaxRows - 1

            If HikakuMoto = ShtMyKomon(0, i).Text Then
                EntryCheck = True
            End If

        Next i

    End Function

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' Duplicate flag set by IsEntried and read by MykomonEntry.
    ''' </summary>
    Public Property EntryCheck() As Boolean

        Get
            Return Me.m_EntryCheck
        End Get
        Set(ByVal Value As Boolean)
            Me.m_EntryCheck = Value
        End Set
    End Property

    ''' <summary>
    ''' The collection that CallMyKomonsaki fills and passes to UpdateMykomon; replacing it through
    ''' the setter changes which object receives the next rows.
    ''' </summary>
    Public Property MyKomonsakiCollection() As MyKomonsakiCollection
        Get
            Return Me.m_MyKomonsakiCollection
        End Get
        Set(ByVal Value As MyKomonsakiCollection)
            Me.m_MyKomonsakiCollection = Value
        End Set
    End Property

#End Region

#Region "あかさたな系イベント"


    ''' <summary>
    ''' Each kana-row button stores its group in key3num (this one 1, the others 2 to 11,
    ''' optAkasatana00 0) and re-filters with all four keys. The comparison skips the rebuild when
    ''' key3num already holds the button's value.
    ''' </summary>
    Private Sub optAkasatana01_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana01.CheckedChanged
        Try

            If Me.key3num <> 1 Then
                key3num = 1
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana02_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana02.CheckedChanged
        Try
            If Me.key3num <> 2 Then
                key3num = 2
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana03_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana03.CheckedChanged
        Try
            If Me.key3num <> 3 Then
                key3num = 3
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana04_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana04.CheckedChanged
        Try
            If Me.key3num <> 4 Then
                key3num = 4
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana05_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana05.CheckedChanged
        Try
            If Me.key3num <> 5 Then
                key3num = 5
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana06_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana06.CheckedChanged
        Try
            If Me.key3num <> 6 Then
                key3num = 6
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana07_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana07.CheckedChanged
        Try
            If Me.key3num <> 7 Then
                key3num = 7
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana08_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana08.CheckedChanged
        Try
            If Me.key3num <> 8 Then
                key3num = 8
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana09_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana09.CheckedChanged
        Try
            If Me.key3num <> 9 Then
                key3num = 9
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana10.CheckedChanged
        Try
            If Me.key3num <> 10 Then
                key3num = 10
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optAkasatana11_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana11.CheckedChanged
        Try
            If Me.key3num <> 11 Then
                key3num = 11
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub
#End Region

#Region "あかさたな系クリック"
    ''' <summary>
    ''' 0 removes the kana filter.
    ''' </summary>
    Private Sub optAkasatana00_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAkasatana00.CheckedChanged
        Try
            If Me.key3num <> 0 Then
                Me.key3num = 0
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub
#End Region

#Region "決算系クリック"
    ''' <summary>
    ''' The settlement-month buttons follow the same pattern with key2num: 0 removes the month
    ''' filter, and 1 to 12 select that month.
    ''' </summary>
    Private Sub optKessan00_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan00.CheckedChanged
        Try
            If Me.key2num <> 0 Then
                key2num = 0
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan01_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan01.CheckedChanged
        Try
            If Me.key2num <> 1 Then
                key2num = 1
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan02_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan02.CheckedChanged
        Try
            If Me.key2num <> 2 Then
                key2num = 2
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan03_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan03.CheckedChanged
        Try
            If Me.key2num <> 3 Then
                key2num = 3
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan04_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan04.CheckedChanged
        Try
            If Me.key2num <> 4 Then
                key2num = 4
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan05_CheckedChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan05.CheckedChanged
        Try
            If Me.key2num <> 5 Then
                key2num = 5
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan06_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan06.CheckedChanged
        Try
            If Me.key2num <> 6 Then
                key2num = 6
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan07_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan07.CheckedChanged
        Try
            If Me.key2num <> 7 Then
                key2num = 7
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan08_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan08.CheckedChanged
        Try
            If Me.key2num <> 8 Then
                key2num = 8
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan09_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan09.CheckedChanged
        Try
            If Me.key2num <> 9 Then
                key2num = 9
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan10.CheckedChanged
        Try
            If Me.key2num <> 10 Then
                key2num = 10
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan11_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan11.CheckedChanged
        Try
            If Me.key2num <> 11 Then
                key2num = 11
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub optKessan12_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKessan12.CheckedChanged
        Try
            If Me.key2num <> 12 Then
                key2num = 12
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If

        Catch ex As Exception
            UIUtil.ShowErrorMessage("決算月絞込み表示に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub
#End Region

#Region "担当者系クリック"

    ''' <summary>
    ''' Ignored while komonIchiranFlg is False during load. "すべて" is stored as an empty key1str,
    ''' meaning no staff filter. If the chosen name leaves ShtKomon empty, the combo falls back to
    ''' "すべて" and the list is rebuilt without the staff filter.
    ''' </summary>
    Private Sub cboTanto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto.SelectedIndexChanged
        If komonIchiranFlg = True Then
            key1str = cboTanto.Text
            If key1str = "すべて" Then
                key1str = ""
            End If

            SetKomonsakiList(key0num, key1str, key2num, key3num)
            If ShtKomon.Rows.Count = 0 Then
                key1str = ""
                cboTanto.Text = "すべて"
                SetKomonsakiList(key0num, key1str, key2num, key3num)
            End If
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Buttons and function keys share the same actions: btnEntry and F6 add, btnDelete and F8
    ''' delete, btnToUp and F2 move up, btnToDown and F3 move down. Each handler shows an exception
    ''' in a message box instead of letting it escape.
    ''' </summary>
    Private Sub btnEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEntry.Click
        Try
            MykomonEntry()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("My顧問先情報一覧への登録操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try

            MykomonDel()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("My顧問先情報一覧への削除操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub btnToUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToUp.Click
        Try
            ToUp()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("移動操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub btnToDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnToDown.Click
        Try
            ToDown()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("移動操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub uclBaseFunction_F2KeyDown() Handles uclBaseFunction.F2KeyDown
        Try
            ToUp()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("移動操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try

    End Sub

    Private Sub uclBaseFunction_F3KeyDown() Handles uclBaseFunction.F3KeyDown
        Try
            ToDown()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("移動操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    Private Sub uclBaseFunction_F6KeyDown() Handles uclBaseFunction.F6KeyDown

#Region "My顧問先情報一覧への登録処理"
        Try

            MykomonEntry()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("My顧問先情報一覧への登録操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
#End Region

    End Sub

    Private Sub uclBaseFunction_F8KeyDown() Handles uclBaseFunction.F8KeyDown
        Try
            MykomonDel()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("My顧問先情報一覧の削除操作に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try

    End Sub

    ''' <summary>
    ''' Closing the form runs the Closing handler, which saves the list.
    ''' </summary>
    Private Sub uclBaseFunction_F12KeyDown() Handles uclBaseFunction.F12KeyDown
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves ShtMyKomon through CallMyKomonsaki on every close. e.Cancel is never set, so the form
    ''' closes even when the save fails.
    ''' </summary>
    Private Sub frmCmmMyKomonsakiSelect_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try

            CallMyKomonsaki()

        Catch ex As Exception
            UIUtil.ShowErrorMessage("My顧問先情報一覧の保存に失敗しました。" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Hand, False)

        End Try
    End Sub

    ''' <summary>
    ''' With item help switched on in HelpController, a click shows the help for the clicked cell of
    ''' this sheet; the ShtMyKomon handler below does the same.
    ''' </summary>
    Private Sub ShtKomon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShtKomon.Click
        'シートコントロール　セルクリックイベント
        If HelpController.Instance.IsItemHelp Then
            ShtKomon.Controller.ShowCellHelp("ShtKomon")
        End If
    End Sub

    Private Sub ShtMyKomon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShtMyKomon.Click
        'シートコントロール　セルクリックイベント
        If HelpController.Instance.IsItemHelp Then
            ShtMyKomon.Controller.ShowCellHelp("ShtMyKomon")
        End If
    End Sub
End Class
