' Turns the rows picked in the client spread into selection records and loads the first one into
' the parent form's user context. Multi-year parent rows are expanded into their child entries
' along the way. Selected rows are read from the sheet's body blocks, whose expressions are
' 1-based "start:end" strings. Each internal ID is then resolved against the search result held in
' blResult and appended to the selection and group collections. The filter handlers all go through
' SetKomonsakiList with the shared key fields, so changing one key keeps the others as they were,
' and HyojiFlg is the toggle state the display-switch button shares with the per-row
' SetSubSystemInfo refresh.
Imports GrapeCity.Win.ElTabelle
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.UI
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library

Partial Public Class frmCmmKomonsakiSelect
    Inherits FormBase

#Region "メンバー変数"

#End Region

#Region " コントロール "

#End Region

#Region " スプレッド用の定数定義 "
    ' 顧問先選択一覧の列インデックス

#End Region

#Region " 選択されている顧問先をユーザーコンテキストに格納 "

    ''' <summary>
    ''' Works in two passes: first it collects internal IDs from every selected row in block order,
    ''' then it builds one UserContextData per ID from the matching search-result row. For example,
    ''' blocks "2:3" and "5:5" read sheet rows 1, 2 and 4; if row 2 is a multi-year parent and
    ''' IsTransfer is True, its children (say 101 and 102) follow it, giving [id1, id2, 101, 102,
    ''' id4].
    ''' </summary>
    Private Sub SelectToUserContext()

        ' 選択されている顧問先の内部ID一覧を取得
        'AutoFilterで表示されている行も選択される為、一行一行条件判定が必要になる

        Dim strArray() As String

        Dim area As Range
        Dim coRow As DataRow
        Dim areas = CType(Sheet1, Sheet).GetBlocks(BlocksType.Body)
        Dim aryComSec As New ArrayList()

        Dim actualIndex As Integer = 0

        For Each area In areas
            ' Expression holds 1-based row numbers as "start:end", and the loop subtracts 1
            ' because cell indexing is 0-based; the code reads both parts, so a single row must
            ' appear as, for example, "5:5".
            strArray = Split(area.Expression, ":")
            For j As Integer = CInt(strArray(0)) - 1 To CInt(strArray(1)) - 1

                ' Column 0 holds the internal ID, stored here as display text and turned back into
                ' a number with CInt in the second pass, while child IDs arrive as NCode strings
                ' from GetChildAry.
                aryComSec.Add(CType(Sheet1, Sheet)(0, j).Text)
                actualIndex += 1

                ' A row's children are added only when it is both a multi-year entry and the
                ' parent of its group and IsTransfer is True; And, unlike AndAlso, evaluates every
                ' operand, so both hidden cells are read for every row.
                If CType(CType(Sheet1, Sheet)(HidenColFukusuJigyoKbn, j).Value, Boolean) And CType(CType(Sheet1, Sheet)(HidenColParentKbn, j).Value, Boolean) And IsTransfer = True Then
                    ' Children are appended right after their parent in ascending NCode order; a
                    ' child row that is also selected therefore appears twice in the list, and the
                    ' HasUserContext check below keeps only its first record.
                    Dim itemList As ArrayList = GetChildAry(CType(CType(Sheet1, Sheet)(0, j).Value, Integer))

                    For i As Integer = 0 To itemList.Count - 1
                        aryComSec.Add(itemList(i))
                        actualIndex += 1
                    Next
                End If

            Next
        Next


        Dim CmmKomonsakiSelectData As UserContextData

        Dim iCode As Integer
        Dim koGroupData As KomonsakiGroupData

        For j As Integer = 0 To aryComSec.Count - 1
            CmmKomonsakiSelectData = New UserContextData

            iCode = CInt(aryComSec(j))

            ' Every ID, including expanded children, must exist in blResult's first table for this
            ' lookup to succeed.
            coRow = SearchBLResultData(iCode)

            '戻り値としての選択顧問先コレクションに追加
            CmmKomonsakiSelectData.Komonsaki.NaibuID = iCode

            ' Each optional column is copied only when it is not DBNull, otherwise the new object
            ' keeps its default; ShimebiMonth, ShimebiDay and the group fields go through
            ' NullReplace instead.
            If coRow("Code") IsNot System.DBNull.Value Then
                CmmKomonsakiSelectData.Komonsaki.KomonsakiID = CType(coRow("Code"), String)
            End If

            If coRow("Name") IsNot System.DBNull.Value Then
                CmmKomonsakiSelectData.Komonsaki.Name = CType(coRow("Name"), String)
            End If

            If coRow("FromNendo") IsNot System.DBNull.Value Then
                CmmKomonsakiSelectData.Komonsaki.FromBasicJigyoNendo = CDate(coRow("FromNendo"))
            End If

            If coRow("ToNendo") IsNot System.DBNull.Value Then
                CmmKomonsakiSelectData.Komonsaki.ToBasicJigyoNendo = CDate(coRow("ToNendo"))
            End If
            ' The working year range starts out equal to the basic range read just above, so a
            ' DBNull FromNendo or ToNendo leaves both copies at their default.
            CmmKomonsakiSelectData.Komonsaki.FromJigyoNendo = CmmKomonsakiSelectData.Komonsaki.FromBasicJigyoNendo
            CmmKomonsakiSelectData.Komonsaki.ToJigyoNendo = CmmKomonsakiSelectData.Komonsaki.ToBasicJigyoNendo
            CmmKomonsakiSelectData.Komonsaki.ShimebiMonth = NullReplace.NInt(coRow("ShimebiMonth"))
            CmmKomonsakiSelectData.Komonsaki.ShimebiDay = NullReplace.NInt(coRow("ShimebiDay"))
            ' IsEtax is taken from this form's own UserContext, not the parent form's, and stays
            ' at its default when that context is Nothing.
            If UserContext IsNot Nothing Then
                CmmKomonsakiSelectData.IsEtax = UserContext.IsEtax
            End If
            If coRow("GroupNumber") IsNot System.DBNull.Value Then
                CmmKomonsakiSelectData.Komonsaki.GroupNumber = CInt(coRow("GroupNumber"))
            End If

            ' Kubunの設定
            If coRow("HojinKojinKbn") IsNot System.DBNull.Value Then
                ' A False HojinKojinKbn maps to Kojin and True maps to Hojin; a DBNull leaves
                ' Kubun untouched.
                If CBool(coRow("HojinKojinKbn")) = False Then
                    CmmKomonsakiSelectData.Komonsaki.Kubun = compKubun.Kojin
                Else
                    CmmKomonsakiSelectData.Komonsaki.Kubun = compKubun.Hojin
                End If
            End If

            ' Deduplicates by NaibuID against every record already in the collection, including
            ' ones added before this call; the selection record and its group record are appended
            ' together only in this branch.
            If HasUserContext(CmmKomonsakiSelectData.Komonsaki.NaibuID) = False Then
                Me.m_KomonsakiSelectCollection.Add(CmmKomonsakiSelectData)

                ' 複数年度情報のグループコレクション作成
                koGroupData = New KomonsakiGroupData()

                ' 複数年度情報のグループコレクションに追加
                koGroupData.NaibuID = CmmKomonsakiSelectData.Komonsaki.NaibuID
                koGroupData.FukusuJigyoKbn = NullReplace.NBool(coRow("FukusuJigyoKbn"))
                koGroupData.ParentKbn = NullReplace.NBool(coRow("ParentKbn"))
                koGroupData.ParentNaibuID = NullReplace.NInt(coRow("ParentNumber"))

                Me.m_KomonsakiGroupCollection.Add(koGroupData)
            End If

            '１つめに選択された顧問先をユーザーコンテキストにセットする
            If j = 0 Then
                '顧問先情報をUserContextにセット
                Dim uc = Me.m_ParentBase.UserContext

                ' j = 0 is the first ID in list order, that is, the first selected row of the
                ' first block, and it is written to the parent context even when the duplicate
                ' check above skipped adding it.
                uc.Komonsaki.NaibuID = CmmKomonsakiSelectData.Komonsaki.NaibuID
                uc.Komonsaki.KomonsakiID = CmmKomonsakiSelectData.Komonsaki.KomonsakiID
                uc.Komonsaki.Name = CmmKomonsakiSelectData.Komonsaki.Name

                ' The parent context's basic range is taken from the working range, which at this
                ' point equals the basic range read from the row.
                uc.Komonsaki.FromBasicJigyoNendo = CmmKomonsakiSelectData.Komonsaki.FromJigyoNendo
                uc.Komonsaki.ToBasicJigyoNendo = CmmKomonsakiSelectData.Komonsaki.ToJigyoNendo

                uc.Komonsaki.FromJigyoNendo = CmmKomonsakiSelectData.Komonsaki.FromJigyoNendo
                uc.Komonsaki.ToJigyoNendo = CmmKomonsakiSelectData.Komonsaki.ToJigyoNendo
                uc.Komonsaki.ShimebiMonth = CmmKomonsakiSelectData.Komonsaki.ShimebiMonth
                uc.Komonsaki.ShimebiDay = CmmKomonsakiSelectData.Komonsaki.ShimebiDay

                ' ２回目の顧問先選択画面表示後に顧問先名の横のラジオボタンで年度選択した時にSubSystemVersionの値がクリアされる不具合に対応
                If UserContext Is Nothing OrElse Not UserContext.Komonsaki.IsKomonsakiChange Then
                    ' The current SubSystemVersion is kept only when this form has a UserContext
                    ' flagged as a client change; in every other case it is reset to 0.
                    uc.SubSystemVersion = 0
                End If

                ' 管掌県連員フラグを判定後、設定
                If kanendoFlg = True Then
                    ' kanendoFlg is recomputed only while it is True; once GetKanendoFlg returns
                    ' False it stays False for later calls, because nothing here sets it back.
                    kanendoFlg = GetKanendoFlg(CmmKomonsakiSelectData)
                End If

                ' IsKanendo is written for the first ID on every call, whether or not the flag was
                ' recomputed.
                uc.IsKanendo = kanendoFlg

                ' Kubunの設定
                If coRow("HojinKojinKbn") IsNot System.DBNull.Value Then
                    uc.Komonsaki.Kubun = CmmKomonsakiSelectData.Komonsaki.Kubun
                End If

                ' JimushoID is converted without a DBNull check, so that column must hold a value
                ' in the first ID's row or CStr throws.
                uc.JimushoID = CStr(coRow("JimushoID"))
                uc.Komonsaki.GroupNumber = CmmKomonsakiSelectData.Komonsaki.GroupNumber
            End If
        Next

    End Sub

    ''' <summary>
    ''' 指定されたコードの顧問先がUserContextに存在するか？
    ''' </summary>
    ''' <param name="naibuID">顧問先コード</param>
    ''' <returns>存在する場合はTrueです。存在しない場合はFalseです。</returns>
    Public Function HasUserContext(ByVal naibuID As Integer) As Boolean

        ' A collection that is Nothing counts as holding no IDs; otherwise a linear scan returns
        ' True at the first matching NaibuID.
        If Me.m_KomonsakiSelectCollection Is Nothing Then
            Return False
        End If

        For i As Integer = 0 To Me.m_KomonsakiSelectCollection.Count - 1
            If Me.m_KomonsakiSelectCollection.GetKomonsakiSelectData(i).Komonsaki.NaibuID = naibuID Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#Region " 親顧問先 "

    ''' <summary>
    ''' レスポンスから親コードを検索
    ''' </summary>
    ''' <param name="parentNumber">親コード（内部ID）</param>
    Private Function GetChildAry(ByVal parentNumber As Integer) As ArrayList

        ' Children are read from komonTable, while SearchBLResultData reads blResult, so a child
        ' ID has to be present in both for SelectToUserContext to finish.
        Dim rowsNcode() As DataRow
        Dim rowNumer As Integer
        Dim filter As String
        Dim sorting As String
        Dim sortedAry As New ArrayList

        'フィルタ式を組み立てる
        filter = "FukusuJigyoKbn = 1 and ParentKbn = 0 and ParentNumber = " + parentNumber.ToString
        'ソートの方法を指定する
        sorting = "NCode ASC"

        'テーブルからデータを抽出
        rowsNcode = komonTable.Select(filter, sorting)

        ' The filter keeps multi-year rows that are not parents and whose ParentNumber equals the
        ' argument, sorted by NCode; for example, parent 100 with children 103 and 101 yields
        ' ["101", "103"]. No match gives an empty list rather than Nothing.
        For rowNumer = 0 To rowsNcode.Length - 1
            sortedAry.Add(rowsNcode(rowNumer)("NCode").ToString)
        Next

        Return sortedAry

    End Function


    ''' <summary>
    ''' 選択されたデータが子供データで且つ親のデータであるか検証 
    ''' </summary>
    Private Function IsDataKbnParent() As Integer

        ' Returns the internal ID only when exactly one block of exactly one row is selected and
        ' that row is a multi-year parent; any other selection, including none, returns 0.
        Dim strArray() As String
        Dim area As Range
        Dim i As Integer
        Dim areas = CType(Sheet1, Sheet).GetBlocks(BlocksType.Body)
        Dim code As Integer

        If areas.Length > 1 Then
            Return 0
        End If

        For Each area In areas
            strArray = Split(area.Expression, ":")
            If CInt(strArray(0)) <> CInt(strArray(1)) Then
                Return 0
            End If

            ' For "7:7" both split parts name sheet row 6, so this loop checks the same row twice
            ' before falling through to 0.
            For i = 0 To strArray.Length - 1
                ' 選択が1つの時
                If CType(CType(Sheet1, Sheet)(HidenColFukusuJigyoKbn, CInt(strArray(i)) - 1).Value, Boolean) And CType(CType(Sheet1, Sheet)(HidenColParentKbn, CInt(strArray(i)) - 1).Value, Boolean) Then
                    code = CType(CType(Sheet1, Sheet)(0, CInt(strArray(0)) - 1).Value, Integer)

                    Return code
                End If
            Next
            Return 0
        Next
        Return 0
    End Function

    ''' <summary>
    ''' 複数選択時の親顧問先存在検証 
    ''' </summary>
    Private Function ChkParentSctKmn() As Boolean

        ' Returns True at the first multi-year parent found in any selected block, and False when
        ' none qualifies or nothing is selected.
        Dim chk As Boolean = False

        Dim strArray() As String
        Dim area As Range
        Dim i As Integer
        Dim areas = CType(Sheet1, Sheet).GetBlocks(BlocksType.Body)

        ' 選択が複数の時
        For Each area In areas
            strArray = Split(area.Expression, ":")

            ' Loops over the 1-based row numbers and subtracts 1 at each cell read, which reaches
            ' the same rows as the 0-based loop in SelectToUserContext.
            For i = CInt(strArray(0)) To CInt(strArray(1))
                ' 複数選択で親のものがあるかを調べる
                If CType(CType(Sheet1, Sheet)(HidenColFukusuJigyoKbn, i - 1).Value, Boolean) And CType(CType(Sheet1, Sheet)(HidenColParentKbn, i - 1).Value, Boolean) Then
                    Return True
                End If
            Next
        Next
        Return chk
    End Function

    ''' <summary>
    ''' 選択されている内部ｉｄの情報取得
    ''' </summary>
    ''' <param name="NaibuID">内部ID</param>
    ''' <returns>BizLogicの検索結果</returns>
    Private Function SearchBLResultData(ByVal NaibuID As Integer) As DataRow

        ' The lookup uses the first table of blResult.KomonData, so blResult must already hold a
        ' search result when this is called.
        Dim getData As DataTable = blResult.KomonData.Tables(0)
        Dim getTbl() As DataRow
        Dim coRow As DataRow

        getTbl = getData.Select("NCode = " & NaibuID)

        ' Only the first match is used; with no match, indexing the empty array throws
        ' IndexOutOfRangeException.
        coRow = getTbl(0)

        Return coRow

    End Function

#End Region

#Region " 表示切替ボタン"

    ''' <summary>
    ''' 表示切替ボタン押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnHyojiKirikae_Click(sender As Object, e As EventArgs) Handles btnHyojiKirikae.Click

        Try
            ' Repainting is held off while captions, alignment and every row's subsystem info
            ' change, and turned back on after the last row.
            Sheet1.Redraw = False
            Dim index As Integer

            ' The mode is read before it is toggled: with HyojiFlg 0 the label is shown, and with
            ' 1 captions are restored from SubSystemHeader00, whose element 0 belongs to column 4,
            ' so column 6 takes element 2.
            For index = 4 To SubSystemEndColIndex                'サブシステムの列 4から16まで

                If HyojiFlg = 0 Then
                    lblShoriJyokyo.Visible = True

                    Sheet1.Columns(index).AlignHorizontal = AlignHorizontal.Center

                Else
                    lblShoriJyokyo.Visible = False
                    Sheet1.ColumnHeaders(index, 0).Caption = SubSystemHeader00(index - 4)
                    Sheet1.Columns(index).AlignHorizontal = AlignHorizontal.Center
                End If


            Next

            '表示フラグの切替
            If HyojiFlg = 0 Then
                HyojiFlg = 1
            Else
                HyojiFlg = 0
            End If

            ' Rows are refreshed after the toggle, so SetSubSystemInfo sees the new HyojiFlg
            ' value.
            For index = 0 To CType(Sheet1, Sheet).MaxRows - 1
                SetSubSystemInfo(index)
            Next

            Sheet1.Redraw = True

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("表示切替に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

#End Region

#Region " 電子申告処理状況確認ボタン"

    ''' <summary>
    ''' 電子申告処理状況確認(事業運営課のみ)の画面を表示する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnDssRirekiKakunin_Click(sender As Object, e As EventArgs) Handles btnDssRirekiKakunin.Click

        Try
            'dynamic loadする画面の定義。
            Const DSS_SHORI_KAKUNIN_DLL As String = "Dss.UI.dll"
            Const DSS_SHORI_KAKUNIN_COMMON_UTIL_CLASS As String = "DssCommonUtil"
            Const DSS_SHORI_KAKUNIN_LOAD_METHOD As String = "DssRirekiKakuninLoad"

            Dim obj As Object
            ' The class is created by name from the named assembly at run time; Nothing means it
            ' could not be created here, and the handler stops after showing the message.
            obj = Framework.Library.InstanceUtil.CreateInstance(DSS_SHORI_KAKUNIN_DLL, DSS_SHORI_KAKUNIN_COMMON_UTIL_CLASS)

            If obj Is Nothing Then
                UIUtil.ShowErrorMessage("電子申告処理状況確認を表示できる環境にはありません。処理を中断します。")
                Return
            End If

            ' The method is invoked by name with this form, the business category and the year
            ' combo's text, in that order, so the loaded method's parameters must match.
            Framework.Library.InstanceUtil.ExcuteInstanceMethod(obj, DSS_SHORI_KAKUNIN_LOAD_METHOD, Me, UserContext.Komonsaki.BusinessKbn, cboNendo.Text)

        Catch ex As Exception
            Logger.Instance.WriteLine(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("電子申告処理状況確認ボタン押下時の処理でシステムエラーが発生しました。")
        End Try

    End Sub

#End Region

#Region " アカサタナ表示"

    Private Sub optAkasatana01_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana01.CheckedChanged

        Try
            ' Each option in this region writes its own index into key3num (00 writes 0, 01 writes
            ' 1, and so on through 11) and rebuilds the list with the other keys unchanged. The
            ' comparison skips the rebuild when key3num already holds that index, and the handler
            ' does not read the button's Checked state.
            If key3num <> 1 Then
                key3num = 1
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana02_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana02.CheckedChanged

        Try
            If key3num <> 2 Then
                key3num = 2
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana03_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana03.CheckedChanged

        Try
            If key3num <> 3 Then
                key3num = 3
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana04_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana04.CheckedChanged

        Try
            If key3num <> 4 Then
                key3num = 4
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana05_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana05.CheckedChanged

        Try
            If key3num <> 5 Then
                key3num = 5
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana06_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana06.CheckedChanged

        Try
            If key3num <> 6 Then
                key3num = 6
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana07_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana07.CheckedChanged

        Try
            If key3num <> 7 Then
                key3num = 7
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana08_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana08.CheckedChanged

        Try
            If key3num <> 8 Then
                key3num = 8
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub optAkasatana09_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana09.CheckedChanged

        Try
            If key3num <> 9 Then
                key3num = 9
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana10_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana10.CheckedChanged

        Try
            If key3num <> 10 Then
                key3num = 10
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana11_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana11.CheckedChanged

        Try
            If key3num <> 11 Then
                key3num = 11
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optAkasatana00_CheckedChanged(sender As Object, e As EventArgs) Handles optAkasatana00.CheckedChanged

        Try
            If key3num <> 0 Then
                key3num = 0
                SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)
            End If

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("あかさたな絞込み表示に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

#End Region

#Region " My 表示"

    Private Sub optMy_CheckedChanged(sender As Object, e As EventArgs) Handles optMy.CheckedChanged

        Try
            ' The person combo is disabled and key1str set to "My" before the list is rebuilt with
            ' all five keys.
            cboTanto.Enabled = False
            key1str = "My"
            SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("My顧問先表示切替に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub optTanto_CheckedChanged(sender As Object, e As EventArgs) Handles optTanto.CheckedChanged

        Try
            ' Runs the combo's SelectedIndexChanged handler directly with this button's sender and
            ' args, then enables the combo.
            cboTanto_SelectedIndexChanged(sender, e)
            cboTanto.Enabled = True

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("担当者表示切替に失敗しました。" & vbCrLf & ex.Message)
        End Try

    End Sub
#End Region

#Region "Spread範囲でシートを選択する"

    ''' <summary>
    ''' 顧問先選択Spreadのヘッダー行以外をすべて選択する。
    ''' </summary>
    Private Sub KomonsakiSelectRangeUI()
        '選択する範囲を指定する。
        Sheet1.CellRange = New Range("1:" & Sheet1.Rows.Count)
        '選択している範囲を確定する。
        Sheet1.UIAction = UIAction.SetActive
    End Sub


#End Region

#Region " My顧問先登録ボタン押下"

    Private Sub btnMyEntry_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMyEntry.Click

        Try
            'My顧問先登録画面起動
            Dim MyForm As New frmCmmMyKomonsakiSelect
            MyForm.IsModalDialog = True

            ' BusinessKbn is written to this form's UserContext before the dialog opens, so the
            ' value is in place when the dialog is shown.
            UserContext.Komonsaki.BusinessKbn = m_BusinessKbn
            Dim result As DialogResult = FormController.Instance.ShowDialog(MyForm, Me, Nothing)
            ' The dialog's result is not examined: blResult, which SearchBLResultData reads, is
            ' cleared and the list rebuilt with the current keys each time the dialog returns.
            blResult = Nothing

            SetKomonsakiList(key0num, key1str, key2num, key3num, key4num)

        Catch ex As Exception
            Logger.Instance.WriteTrace(LogLevel.Error, ex.ToString)
            UIUtil.ShowErrorMessage("My顧問先登録画面が表示できません。" & vbCrLf & ex.Message)
        End Try

    End Sub

#End Region

End Class
