' Filters a cached customer list by up to five search keys plus form state, then loads the result
' into Sheet1 and sets which function keys are on. On the first call the list comes from the
' business-logic gateway and is kept in blResult, so later calls filter the same data without
' fetching it again. The keys and settings are turned into one DataTable.Select filter expression.
' When the user has an ID, the matches are narrowed to rows the user is permitted to see. The
' sheet is then cleared and refilled with visible and hidden columns, and four per-subsystem
' tables are rebuilt with one row per sheet row. Drawing is turned off while the sheet is filled
' and turned back on at the end; nendo and kanendoFlg are also set along the way.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Data
Imports GrapeCity.Win.ElTabelle
Imports System.Drawing
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.UI

Partial Public Class frmCmmKomonsakiSelect
    Inherits Jalnorex.Ixvorio.Framework.UI.FormBase

#Region "モジュール変数定義"

    'ビジネスロジック経由で取得したデータを保持するロジック

    '参照するデータテーブルのサブシステム列の右端(終了)インデックス
    '参照するデータテーブルの相続参照開始年月日の列インデックス
    '非表示列 複数事業処理区分
    '非表示列 修正区分
    '非表示列 複数事業処理区分
    '非表示列 親区分
    '非表示列 親カウンタ
    '非表示列 前年内部ID
    '非表示列 団体番号
    '非表示列 団体個人区分

#End Region

#Region "一覧データセットメソッド"

    ''' <summary>
    ''' 一覧データセットメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetKomonsakiList( _
        Optional ByVal key0 As Integer = 0, _
        Optional ByVal key1 As String = "", _
        Optional ByVal key2 As Integer = 0, _
        Optional ByVal key3 As Integer = 0, _
        Optional ByVal key4 As Integer = 0)

        ' bln1 decides whether the parent-child preview key (F8) is offered at the end; once it is
        ' True it stays True for the rest of the call.
        Dim bln1 As Boolean = False
        Dim blnAllKomonsaki As Boolean
        Dim strb1 As New System.Text.StringBuilder
        Dim ds1 As DataSet

        ' The gateway is only called while blResult is Nothing; every later call reuses the held
        ' result, so new data needs blResult reset first.
        If blResult Is Nothing Then
            ' BusinessKbn is placed on the context before KomonsakiList is called.
            UserContext.Komonsaki.BusinessKbn = m_BusinessKbn
            Dim bl As New ServiceGateway.CmmKomonsakiSelectBusinessLogicGW
            blResult = bl.KomonsakiList(UserContext)
            ' If the gateway returns nothing, the method leaves before Redraw is switched off, so
            ' the sheet keeps its current contents.
            If blResult Is Nothing Then
                Exit Sub
            End If
        End If

        'シートの再描画を停止
        Sheet1.Redraw = False

        ' komonTable holds the full, unfiltered list; the parent-child lookup in the fill loop
        ' also searches it.
        komonTable = blResult.KomonData.Tables(0)

        ' strFilder collects the Select filter. Each optional clause adds " and " only when the
        ' builder already has text, so no expression starts with a connector.
        Dim strFilder As New StringBuilder

        Dim dwY As String
        Dim dwM As String
        Dim dd As Date

        Dim dwY2 As String
        Dim dwM2 As String

        Dim keywordTable() As String
        Dim keywordNumberTable() As Integer

        Dim mojiIndex As Integer

        Dim keyword As String
        Dim escapedKey1 As String
        Dim s As String

        '0:すべて、1:個人、2:法人
        If key0 = 1 Or key0 = 2 Then
            ' key0 is one more than the HojinKojinKbn value, so key0 = 1 gives "(HojinKojinKbn =
            ' 0)" and key0 = 2 gives "(HojinKojinKbn = 1)".
            strFilder.Append("(HojinKojinKbn = " & (key0 - 1).ToString & ")")
            '個人の場合で「相続対策プランナー」を呼び出していないときは、表示条件を追加(基本的に、表示条件を追加)
            If key0 = 2 AndAlso IsKojinSzkHyoji = False Then
                ' For key0 = 2, unless IsKojinSzkHyoji is set, rows are left out when SzkUseFlg is
                ' 1 and none of the other listed flags is 1.
                strFilder.Append(" AND ")
                strFilder.Append("NOT (SzkUseFlg = 1 AND (ZaiUseFlg <> 1 AND GskUseFlg <> 1 AND KojUseFlg <> 1 AND KktUseFlg <> 1 AND ShzUseFlg <> 1 AND NenUseFlg <> 1 AND HcsUseFlg <> 1 AND NkyUseFlg <> 1))")
            End If
        ElseIf (key0 = 3) Then
            ' With IsTransfer True, key0 = 3 and key0 = 4 add no clause, so these rows are not
            ' limited by flag.
            If (IsTransfer = False) Then
                strFilder.Append("(NenUseFlg = 1 or HcsUseFlg = 1 or NkyUseFlg = 1)")
            End If
        ElseIf (key0 = 4) Then
            If (IsTransfer = False) Then
                strFilder.Append("(NkyUseFlg = 1)")
            End If
        ElseIf key0 = 5 Then
            ' For key0 = 5, one flag condition is chosen from SzkCallKbn. KomonsakiInyo uses
            ' HojinKojinKbn = 1 instead of a flag, and any other value falls back to SzkUseFlg =
            ' 1.
            Select Case SzkCallKbn
                Case SzkCallKbnType.KomonsakiInyo
                    strFilder.Append("(HojinKojinKbn = 1)")
                Case SzkCallKbnType.NenmatsuChosei
                    strFilder.Append("(NenUseFlg = 1)")
                Case SzkCallKbnType.KyuyoKeisan
                    strFilder.Append("(NkyUseFlg = 1)")
                Case SzkCallKbnType.ZaisanHyoka
                    strFilder.Append("(SzkUseFlg = 1)")
                Case SzkCallKbnType.ZaimuKaikei
                    strFilder.Append("(ZaiUseFlg = 1)")
                Case SzkCallKbnType.Hojinzei
                    strFilder.Append("(HtsUseFlg = 1)")
                Case Else
                    strFilder.Append("(SzkUseFlg = 1)")
            End Select
        End If

        '顧問先名検索キーワード
        If key1 <> "" Then
            If strFilder.ToString <> "" Then
                strFilder.Append(" and ")
            End If

            '順番に並べ替えた時にメインの団体を最上に位置付けするための色付け
            If key1 = "My" Then
                ' The value "My" is a special keyword. It selects rows that have a MySortNo, and
                ' it also switches the sort order further down.
                strFilder.Append("(MySortNo Is Not Null)")
            Else
                ' Any other key1 must equal one of the three TantoshaName columns exactly; there
                ' is no partial match. EscapeQ is applied before the text goes inside the single
                ' quotes.
                keyword = "(TantoshaName1 = '%1%' or TantoshaName2 = '%2%' or TantoshaName3 = '%3%')"
                escapedKey1 = Jalnorex.Ixvorio.Framework.Library.Strings.EscapeQ(key1, False)
                keyword = Replace(keyword, "%1%", escapedKey1)
                keyword = Replace(keyword, "%2%", escapedKey1)
                strFilder.Append(Replace(keyword, "%3%", escapedKey1))
            End If
        End If

        ' The current time is read once. It gives the month when key2 is 13 and the year stored in
        ' nendo when key4 is 0.
        dd = Date.Now

        'シーズナルキー
        If key2 <> 0 Then
            dwY = "( ToNendo >= '"
            dwM = " and ToNendo <= '"

            ' Example: key2 = 13 called in March gives "( KessanTuki = 3 )", while key2 = 7 gives
            ' "( KessanTuki = 7 )" whatever the current month.
            If key2 = 13 Then
                'key2に13が渡された場合は今月を条件にする
                mojiIndex = dd.Month
            Else
                mojiIndex = key2
            End If

            '検索条件追加処理
            If strFilder.ToString <> "" Then
                strFilder.Append(" and ")
            End If

            strFilder.Append("( KessanTuki = " & mojiIndex.ToString & " )")
        End If

        If key3 <> 0 Then
            ' The 71 hiragana below and the numbers in keywordNumberTableInt are matched by index.
            ' Entry i of one array belongs to entry i of the other, so both must be changed
            ' together.
            Dim keywordTableString(70) As String
            keywordTableString(0) = "あ"
            keywordTableString(1) = "い"
            keywordTableString(2) = "う"
            keywordTableString(3) = "え"
            keywordTableString(4) = "お"
            keywordTableString(5) = "か"
            keywordTableString(6) = "き"
            keywordTableString(7) = "く"
            keywordTableString(8) = "け"
            keywordTableString(9) = "こ"
            keywordTableString(10) = "が"
            keywordTableString(11) = "ぎ"
            keywordTableString(12) = "ぐ"
            keywordTableString(13) = "げ"
            keywordTableString(14) = "ご"
            keywordTableString(15) = "さ"
            keywordTableString(16) = "し"
            keywordTableString(17) = "す"
            keywordTableString(18) = "せ"
            keywordTableString(19) = "そ"
            keywordTableString(20) = "ざ"
            keywordTableString(21) = "じ"
            keywordTableString(22) = "ず"
            keywordTableString(23) = "ぜ"
            keywordTableString(24) = "ぞ"
            keywordTableString(25) = "た"
            keywordTableString(26) = "ち"
            keywordTableString(27) = "つ"
            keywordTableString(28) = "て"
            keywordTableString(29) = "と"
            keywordTableString(30) = "だ"
            keywordTableString(31) = "ぢ"
            keywordTableString(32) = "づ"
            keywordTableString(33) = "で"
            keywordTableString(34) = "ど"
            keywordTableString(35) = "な"
            keywordTableString(36) = "に"
            keywordTableString(37) = "ぬ"
            keywordTableString(38) = "ね"
            keywordTableString(39) = "の"
            keywordTableString(40) = "は"
            keywordTableString(41) = "ひ"
            keywordTableString(42) = "ふ"
            keywordTableString(43) = "へ"
            keywordTableString(44) = "ほ"
            keywordTableString(45) = "ば"
            keywordTableString(46) = "び"
            keywordTableString(47) = "ぶ"
            keywordTableString(48) = "べ"
            keywordTableString(49) = "ぼ"
            keywordTableString(50) = "ぱ"
            keywordTableString(51) = "ぴ"
            keywordTableString(52) = "ぷ"
            keywordTableString(53) = "ぺ"
            keywordTableString(54) = "ぽ"
            keywordTableString(55) = "ま"
            keywordTableString(56) = "み"
            keywordTableString(57) = "む"
            keywordTableString(58) = "め"
            keywordTableString(59) = "も"
            keywordTableString(60) = "や"
            keywordTableString(61) = "ゆ"
            keywordTableString(62) = "よ"
            keywordTableString(63) = "ら"
            keywordTableString(64) = "り"
            keywordTableString(65) = "る"
            keywordTableString(66) = "れ"
            keywordTableString(67) = "ろ"
            keywordTableString(68) = "わ"
            keywordTableString(69) = "を"
            keywordTableString(70) = "ん"
            keywordTable = keywordTableString

            ' Each kana gets a group from 1 to 10: indexes 0-4 are group 1, 5-14 (voiced forms
            ' included) group 2, 15-24 group 3, 25-34 group 4, 35-39 group 5, 40-54 group 6, 55-59
            ' group 7, 60-62 group 8, 63-67 group 9 and 68-70 group 10.
            Dim keywordNumberTableInt(70) As Integer
            keywordNumberTableInt(0) = 1
            keywordNumberTableInt(1) = 1
            keywordNumberTableInt(2) = 1
            keywordNumberTableInt(3) = 1
            keywordNumberTableInt(4) = 1
            keywordNumberTableInt(5) = 2
            keywordNumberTableInt(6) = 2
            keywordNumberTableInt(7) = 2
            keywordNumberTableInt(8) = 2
            keywordNumberTableInt(9) = 2
            keywordNumberTableInt(10) = 2
            keywordNumberTableInt(11) = 2
            keywordNumberTableInt(12) = 2
            keywordNumberTableInt(13) = 2
            keywordNumberTableInt(14) = 2
            keywordNumberTableInt(15) = 3
            keywordNumberTableInt(16) = 3
            keywordNumberTableInt(17) = 3
            keywordNumberTableInt(18) = 3
            keywordNumberTableInt(19) = 3
            keywordNumberTableInt(20) = 3
            keywordNumberTableInt(21) = 3
            keywordNumberTableInt(22) = 3
            keywordNumberTableInt(23) = 3
            keywordNumberTableInt(24) = 3
            keywordNumberTableInt(25) = 4
            keywordNumberTableInt(26) = 4
            keywordNumberTableInt(27) = 4
            keywordNumberTableInt(28) = 4
            keywordNumberTableInt(29) = 4
            keywordNumberTableInt(30) = 4
            keywordNumberTableInt(31) = 4
            keywordNumberTableInt(32) = 4
            keywordNumberTableInt(33) = 4
            keywordNumberTableInt(34) = 4
            keywordNumberTableInt(35) = 5
            keywordNumberTableInt(36) = 5
            keywordNumberTableInt(37) = 5
            keywordNumberTableInt(38) = 5
            keywordNumberTableInt(39) = 5
            keywordNumberTableInt(40) = 6
            keywordNumberTableInt(41) = 6
            keywordNumberTableInt(42) = 6
            keywordNumberTableInt(43) = 6
            keywordNumberTableInt(44) = 6
            keywordNumberTableInt(45) = 6
            keywordNumberTableInt(46) = 6
            keywordNumberTableInt(47) = 6
            keywordNumberTableInt(48) = 6
            keywordNumberTableInt(49) = 6
            keywordNumberTableInt(50) = 6
            keywordNumberTableInt(51) = 6
            keywordNumberTableInt(52) = 6
            keywordNumberTableInt(53) = 6
            keywordNumberTableInt(54) = 6
            keywordNumberTableInt(55) = 7
            keywordNumberTableInt(56) = 7
            keywordNumberTableInt(57) = 7
            keywordNumberTableInt(58) = 7
            keywordNumberTableInt(59) = 7
            keywordNumberTableInt(60) = 8
            keywordNumberTableInt(61) = 8
            keywordNumberTableInt(62) = 8
            keywordNumberTableInt(63) = 9
            keywordNumberTableInt(64) = 9
            keywordNumberTableInt(65) = 9
            keywordNumberTableInt(66) = 9
            keywordNumberTableInt(67) = 9
            keywordNumberTableInt(68) = 10
            keywordNumberTableInt(69) = 10
            keywordNumberTableInt(70) = 10
            keywordNumberTable = keywordNumberTableInt

            Dim likeKey As String = "Kensakukey Like "
            Dim notLikeKey As String = "Kensakukey Not Like "

            If strFilder.ToString <> "" Then
                strFilder.Append(" and ")
            End If
            ' The whole kana clause is wrapped in parentheses so that its inner "or" terms cannot
            ' mix with the outer "and" clauses.
            strFilder.Append(" (")
            ' When key3 is 1 to 10, a prefix Like test is ORed for each kana in that group. For
            ' example, key3 = 8 builds "Kensakukey Like 'や%' or Kensakukey Like 'ゆ%' or Kensakukey
            ' Like 'よ%'".
            If (key3 <= 10) Then
                s = ""
                For i As Integer = 0 To keywordTable.Length - 1
                    If key3 = keywordNumberTable(i) Then

                        If (s.Length <> 0) Then
                            s = s & " or "
                        End If
                        s = s & likeKey & "'" & keywordTable(i) & "%'"

                    End If
                Next

                strFilder.Append(s)
            Else
                ' When key3 is above 10, the clause keeps rows whose Kensakukey starts with none
                ' of the 71 kana, plus rows where it is null or empty.
                strFilder.Append(" ( ")
                For i As Integer = 0 To keywordTable.Length - 1
                    If i > 0 Then
                        strFilder.Append(" and ")
                    End If
                    strFilder.Append(notLikeKey & "'" & keywordTable(i) & "%'")
                Next
                strFilder.Append(" ) or KensakuKey is Null or KensakuKey = ''")
            End If
            strFilder.Append(" )")

        End If

        '一般用のデータ
        If strFilder.ToString <> "" Then
            ' When earlier clauses exist, the year clause below is joined to them; it is always
            ' added, so everything after it can rely on a non-empty filter.
            strFilder.Append(" and ")
        End If

        dwY2 = "( KensakuNen >= '"
        dwM2 = " and KensakuNen <= '"

        ' key4 = 0 keeps rows with FromNendo >= MaxNendo and sets nendo to this year with
        ' kanendoFlg False. A year Y keeps KensakuNen between 'Y/01/01' and 'Y/12/31', and sets
        ' nendo = Y with kanendoFlg True.
        If key4 = 0 Then
            strFilder.Append("( FromNendo >= MaxNendo )")
            nendo = dd.Year
            kanendoFlg = False
        Else
            strFilder.Append(dwY2 & key4.ToString & "/01/01'" & dwM2 & key4.ToString & "/12/31' )")
            nendo = key4
            kanendoFlg = True
        End If

        If strFilder.ToString <> "" Then
            strFilder.Append(" and ")
        End If

        ' With ParentFlg set, rows are shown unless they are multi-business children. Without it,
        ' only the multi-business rows under ParentNumber are shown, plus the row whose NCode
        ' equals ParentNumber.
        If CType(DataHolder, KomonsakiSelectDataHolder).ParentFlg Then
            '通常起動時
            strFilder.Append("( FukusuJigyoKbn <> 1 or (FukusuJigyoKbn = 1 and ParentKbn = 1) )")
        Else
            strFilder.Append("(( ParentNumber = " & CType(DataHolder, KomonsakiSelectDataHolder).ParentNumber.ToString & " and ")
            strFilder.Append("FukusuJigyoKbn = 1 ) or ( NCode = " & CType(DataHolder, KomonsakiSelectDataHolder).ParentNumber.ToString & " ))")
        End If

        If IsTransfer = True Then
            If strFilder.ToString <> "" Then
                strFilder.Append(" and ")
            End If
            ' In transfer mode, rows with SyuseiKbn = 1 are left out.
            strFilder.Append("SyuseiKbn <> 1")
        End If

        '顧問先を生成したサブシステムによって表示を制限する
        If (UserContext.Komonsaki.IsKomonsakiChange And UserContext.SubSystemID <> "" And
            UserContext.SubSystemID <> "Dss" And
            UserContext.SubSystemID <> "Nmb") Then
            ' The column name is built from SubSystemID plus "UseFlg", so the ID must match a
            ' column in komonTable or Select will fail. Empty, "Dss" and "Nmb" IDs add no clause.
            If strFilder.ToString <> "" Then
                strFilder.Append(" and ")
            End If

            strFilder.Append(UserContext.SubSystemID & "UseFlg = 1")
        End If


        '2017/09/26 表示順にMySortNoを使用している
        '表示順修正
        Dim vMySort As String = "Code ASC"
        ' Rows are sorted by Code, except for the "My" search, which sorts by MySortNo.
        If key1 = "My" Then
            vMySort = "MySortNo ASC"
        End If

        ' With an empty BusinessKbn, the whole filter is ORed with "FromNendo is Null", so rows
        ' with no FromNendo are shown whatever keys were given.
        If (BusinessKbn = "") Then
            Dim vstrFilder2 As New StringBuilder()
            vstrFilder2.Append("( " & strFilder.ToString() & " ) or ( FromNendo is Null )")
            strFilder = vstrFilder2
        End If

        ' DataTable.Select throws if the built expression is invalid, for example when a UseFlg
        ' column is unknown.
        Dim drs() As DataRow = komonTable.Select(strFilder.ToString, vMySort)

        Dim drArray As ArrayList = New ArrayList

        Dim i2 As Integer
        '一時的に全データ処理
        If UserContext.User.UserID.Length = 0 Then
            ' With an empty user ID, every matching row is kept without checking permissions.
            For i As Integer = 0 To drs.Length - 1
                drArray.Add(drs(i))
            Next
        Else
            '権限を持つデータのみ抽出
            i2 = 0

            ' When the user holds the all-customers permission, the per-customer permission
            ' dataset is not fetched.
            Dim bl As New ServiceGateway.CmmKomonsakiSelectBusinessLogicGW

            '顧問先権限を有する場合には、顧問権限を取得しません
            blnAllKomonsaki = bl.HasAllKomonsakiPermission(UserContext)

            If blnAllKomonsaki = False Then
                ds1 = bl.GetKomonsakiPermission(UserContext)
            End If

            bl = Nothing

            For i As Integer = 0 To drs.Length - 1

                ' OrElse keeps ds1 from being read when all customers are allowed. Otherwise a row
                ' is kept only if the permission table has a NaibuID equal to its NCode.
                If (blnAllKomonsaki = True) OrElse
                    (ds1.Tables(0).Select(String.Format("NaibuID = {0}", drs(i)("NCode"))).Length > 0) Then
                    drArray.Add(drs(i))
                    i2 = i2 + 1
                End If
            Next

            ' The permission dataset is disposed once the rows have been checked.
            If ds1 IsNot Nothing Then
                ds1.Dispose()
                ds1 = Nothing
            End If
        End If


        Dim rowCount As Integer = drArray.Count
        With Me.Sheet1
            ' *****シートロジック ↓*****

            'シートの内容をクリア
            For r As Integer = 0 To .Rows.Count - 1
                ' Every cell in the current grid is blanked and given the normal back color before
                ' MaxRows changes, so no text from the previous search remains.
                For c As Integer = 0 To .Columns.Count - 1
                    Sheet1(c, r).Text = ""
                    Sheet1(c, r).BackColor = SheetBackColorSubSystemStatusNormal
                Next
            Next

            ' The sheet gets exactly one row per kept DataRow; zero rows is allowed and later
            ' turns off F9 and F10.
            .MaxRows = rowCount

            ' The four per-subsystem tables from the previous call are disposed and built again.
            ' Each has one column per SubSystemIDList entry: strings for the year and status
            ' values, Color for their back colors.
            If (Not SubSystemNendoValue Is Nothing) Then
                SubSystemNendoValue.Dispose()
            End If
            If (Not SubSystemJyokyoValue Is Nothing) Then
                SubSystemJyokyoValue.Dispose()
            End If
            If (Not SubSystemNendoBackColor Is Nothing) Then
                SubSystemNendoBackColor.Dispose()
            End If
            If (Not SubSystemJyokyoBackColor Is Nothing) Then
                SubSystemJyokyoBackColor.Dispose()
            End If
            SubSystemNendoValue = New DataTable
            SubSystemJyokyoValue = New DataTable
            SubSystemNendoBackColor = New DataTable
            SubSystemJyokyoBackColor = New DataTable
            For i As Integer = 0 To SubSystemIDList.Length - 1
                Dim SubSystemID As String = SubSystemIDList(i)
                SubSystemNendoValue.Columns.Add(New DataColumn(SubSystemID, GetType(System.String)))
                SubSystemJyokyoValue.Columns.Add(New DataColumn(SubSystemID, GetType(System.String)))
                SubSystemNendoBackColor.Columns.Add(New DataColumn(SubSystemID, GetType(System.Drawing.Color)))
                SubSystemJyokyoBackColor.Columns.Add(New DataColumn(SubSystemID, GetType(System.Drawing.Color)))
            Next

            ' F8 is turned off during the fill and decided again after the loop.
            Me.JalnorexFunctionControl1.F8Enabled = False
            Me.JalnorexFunctionControl1.F8KeyText = ""
            ' Sheet row r, drArray(r) and row r of each of the four per-subsystem tables all
            ' describe the same customer.
            For r As Integer = 0 To drArray.Count - 1

                ' 非表示列
                Sheet1(0, r).Value = CType(drArray(r), DataRow).Item("NCode")
                ' コード列
                If CType(drArray(r), DataRow).Item("Code") IsNot DBNull.Value Then
                    Sheet1(1, r).Value = CType(drArray(r), DataRow).Item("Code")
                End If

                ' 名称列
                If CType(drArray(r), DataRow).Item("HyojiName") IsNot DBNull.Value Then
                    Sheet1(2, r).Value = CType(drArray(r), DataRow).Item("HyojiName")
                End If

                ' 事業年度
                If (Not CType(drArray(r), DataRow).Item("FromNendo") Is DBNull.Value) And (Not CType(drArray(r), DataRow).Item("ToNendo") Is DBNull.Value) Then
                    ' The year range is shown only when both FromNendo and ToNendo are present, as
                    ' both cnvJDate results joined by "～".
                    Sheet1(3, r).Value = cnvJDate(CType(CType(drArray(r), DataRow).Item("FromNendo"), Date)) & "～" & cnvJDate(CType(CType(drArray(r), DataRow).Item("ToNendo"), Date))
                End If

                ' A row is added to each per-subsystem table even when the dates are null, so the
                ' tables stay aligned with the sheet row index r.
                SubSystemNendoValue.Rows.Add(SubSystemNendoValue.NewRow)
                SubSystemNendoBackColor.Rows.Add(SubSystemNendoBackColor.NewRow)
                SubSystemJyokyoValue.Rows.Add(SubSystemJyokyoValue.NewRow)
                SubSystemJyokyoBackColor.Rows.Add(SubSystemJyokyoBackColor.NewRow)
                If (Not CType(drArray(r), DataRow).Item("FromNendo") Is DBNull.Value) And (Not CType(drArray(r), DataRow).Item("ToNendo") Is DBNull.Value) Then
                    ' GetSubSystemInfo runs for every subsystem of the row first, and
                    ' SetSubSystemInfo(r) runs after them.
                    For Each SubSystemID As String In SubSystemIDList
                        GetSubSystemInfo(CType(drArray(r), DataRow), r, SubSystemID)
                    Next
                    SetSubSystemInfo(r)
                End If

                '相続参照開始年月日
                If (key0 = 5) AndAlso (CType(drArray(r), DataRow).Item("SozokuStartDate") IsNot DBNull.Value) Then
                    Sheet1(SozokuStartDateColIndex, r).Value = cnvJDate(CType(CType(drArray(r), DataRow).Item("SozokuStartDate"), Date)).ToString
                Else
                    Sheet1(SozokuStartDateColIndex, r).Value = "－"
                End If


                '2011.05.23  非表示列追加
                ' 複数事業処理区分
                If CType(drArray(r), DataRow).Item("FukusyaKbn") IsNot DBNull.Value Then
                    Sheet1(HidenColFukusyaKbn, r).Value = CType(drArray(r), DataRow).Item("FukusyaKbn")
                End If

                ' 修正区分
                If CType(drArray(r), DataRow).Item("SyuseiKbn") IsNot DBNull.Value Then
                    Sheet1(HidenColSyuseiKbn, r).Value = CType(drArray(r), DataRow).Item("SyuseiKbn")
                End If

                ' 複数事業処理区分
                If CType(drArray(r), DataRow).Item("FukusuJigyoKbn") IsNot DBNull.Value Then
                    Sheet1(HidenColFukusuJigyoKbn, r).Value = CType(drArray(r), DataRow).Item("FukusuJigyoKbn")
                End If

                ' 親区分（ヌル考慮）
                If CType(drArray(r), DataRow).Item("ParentKbn") IsNot DBNull.Value Then
                    Sheet1(HidenColParentKbn, r).Value = CType(drArray(r), DataRow).Item("ParentKbn")
                Else
                    ' A null ParentKbn is written as 1, so the parent check below treats such rows
                    ' as parents.
                    Sheet1(HidenColParentKbn, r).Value = 1
                End If

                ' 親カウンタ
                If CType(drArray(r), DataRow).Item("ParentNumber") IsNot DBNull.Value Then
                    Sheet1(HidenColParentNumber, r).Value = CType(drArray(r), DataRow).Item("ParentNumber")
                End If

                ' 前年内部ID
                If CType(drArray(r), DataRow).Item("ZennenNaibuID") IsNot DBNull.Value Then
                    Sheet1(HidenColZennenNaibuID, r).Value = CType(drArray(r), DataRow).Item("ZennenNaibuID")
                End If

                ' 団体番号
                If CType(drArray(r), DataRow).Item("GroupNumber") IsNot DBNull.Value Then
                    Sheet1(HidenColGroupNumber, r).Value = CType(drArray(r), DataRow).Item("GroupNumber")
                End If

                ' 団体個人区分
                If CType(drArray(r), DataRow).Item("HojinKojinKbn") IsNot DBNull.Value Then
                    Sheet1(HidenColHojinKojinKbn, r).Value = CType(drArray(r), DataRow).Item("HojinKojinKbn")
                End If


                '顧問先桐目の一般の場合
                If UserContext.User.IsKomonsakiUser = False Then
                    ' For users who are not customer users, the check stops at the first row that
                    ' sets bln1. Without ParentFlg it is set at once. Otherwise it needs a person
                    ' row that is a multi-business parent and has at least one child row in the
                    ' full table.
                    If bln1 = False Then
                        If CType(DataHolder, KomonsakiSelectDataHolder).ParentFlg = False Then
                            bln1 = True
                        Else
                            '個人の場合
                            If NullReplace.NBool(CType(drArray(r), DataRow).Item("HojinKojinKbn")) = True Then
                                '個人の親に事業参照中のデータがない場合
                                If NullReplace.NBool(Sheet1(HidenColFukusuJigyoKbn, r).Text) = True Then
                                    If NullReplace.NBool(Sheet1(HidenColParentKbn, r).Text) = True Then
                                        strb1.Remove(0, strb1.Length)
                                        strb1.Append("FukusuJigyoKbn = 'True' AND ParentKbn = 'False' AND ParentNumber = ")
                                        ' The ParentNumber to search for is the NCode read back
                                        ' from hidden column 0. drs is reused here, which is
                                        ' harmless because the kept rows are already in drArray.
                                        strb1.Append(NullReplace.NInt(Sheet1(0, r).Text))
                                        drs = komonTable.Select(strb1.ToString)
                                        If (drs IsNot Nothing) AndAlso (drs.Length > 0) Then
                                            bln1 = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

            Next

            .GrayAreaColor = Color.FromArgb(237, 242, 242)

            ' *****シートロジック ↑*****
            'シートの再描画を再開
            .Redraw = True
        End With


        ' Keys F9 and F10 are on only when the sheet has at least one row.
        If (Sheet1.MaxRows = 0) Then
            JalnorexFunctionControl1.F9Enabled = False
            JalnorexFunctionControl1.F10Enabled = False
        Else
            JalnorexFunctionControl1.F9Enabled = True
            JalnorexFunctionControl1.F10Enabled = True
        End If

        ' The parent-child preview is offered only with no name, month or kana key; key0 and key4
        ' do not affect it.
        If (bln1 = True) AndAlso (key1.Trim.Length = 0) AndAlso (key2 = 0) AndAlso (key3 = 0) Then
            Me.JalnorexFunctionControl1.F8Enabled = True
            Me.JalnorexFunctionControl1.F8KeyText = "親子一覧" & vbNewLine & "ﾌﾟﾚﾋﾞｭｰ"
        Else
            Me.JalnorexFunctionControl1.F8Enabled = False
            Me.JalnorexFunctionControl1.F8KeyText = ""
        End If

        ' F7 is shown and enabled only in key0 = 5 mode, the same mode that fills the start-date
        ' column.
        If key0 = 5 Then
            Me.JalnorexFunctionControl1.F7Enabled = True
            Me.JalnorexFunctionControl1.F7KeyText = "受贈者" & vbNewLine & "表示"
        Else
            Me.JalnorexFunctionControl1.F7Enabled = False
            Me.JalnorexFunctionControl1.F7KeyText = ""
        End If

    End Sub

#End Region

End Class
