' Moves subsystem data between data versions during conversion and keeps the version bookkeeping
' in M_CmmKomonsakiShoriKbn in step. GetTableData reads the customer-scoped tables (TableAttribute
' 2), or every listed table when ConvertKbn is True, into a DataSet whose tables carry the
' version-suffixed table names. PutTableData writes a DataSet of that shape by deleting rows with
' matching primary keys and then inserting each row. UpdateDataVersion moves the
' processing-category row from the caller's current version to the target version, and during a
' batch fiscal-year update it follows the previous-year NaibuID chain to update linked customers.
' The customer lookups read the versioned customer tables registered in M_FwkDataList.
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Common.Data
Imports Jalnorex.Ixvorio.Framework.Data

Public Class ConvertTableDac
    Inherits DacBase

    ''' <summary>
    ''' データバージョンの書き込み
    ''' </summary>
    ''' <param name="UserContext">ユーザー</param>
    ''' <param name="IsBatch">一括年度更新のコンバート中かを識別するフラグ、
    ''' 一括更新時、前年度と当年度の事業年度が異なる場合を考慮して更新</param>
    Public Sub UpdateDataVersion(ByVal UserContext As UserContextData, ByVal ToVersion As Integer, Optional ByVal con As System.Data.SqlClient.SqlConnection = Nothing, Optional ByVal Trans As System.Data.SqlClient.SqlTransaction = Nothing, Optional ByVal IsBatch As Boolean = False, Optional ByVal ToNaibuID As Integer = 0)

        Dim Count As Integer
        Dim Param As New ParameterCollection
        Dim sql As String
        ' In batch mode the row is also flagged SubSystemUseFlg = 1 and stamped with the
        ' customer's from and to fiscal years, while both branches share the WHERE clause appended
        ' below.
        If IsBatch Then
            '一括年度更新中の場合は処理区分に事業年度を登録
            sql = "UPDATE M_CmmKomonsakiShoriKbn SET DataVersion = @ToDataVersion, SubSystemUseFlg = 1," _
                & " FromJigyoNendo = @FromJigyoNendo, ToJigyoNendo = @ToJigyoNendo, LastUpdateTime = getdate()"
            Param.Add("@FromJigyoNendo", UserContext.Komonsaki.FromJigyoNendo)
            Param.Add("@ToJigyoNendo", UserContext.Komonsaki.ToJigyoNendo)
        Else
            sql = "UPDATE M_CmmKomonsakiShoriKbn SET DataVersion = @ToDataVersion, LastUpdateTime = getdate() "
        End If
        ' The DataVersion = @FromDataVersion condition matches the row only while it still holds
        ' the caller's SubSystemVersion; for example with SubSystemVersion 4 and ToVersion 5, a
        ' row already at 5 is not matched and Count stays 0.
        sql += "WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND SubSystemID = @SubSystemID AND DataVersion = @FromDataVersion"

        Param.Add("@JimushoID", UserContext.JimushoID)
        Param.Add("@NaibuID", UserContext.Komonsaki.NaibuID)
        Param.Add("@SubSystemID", UserContext.SubSystemID)
        Param.Add("@FromDataVersion", UserContext.SubSystemVersion)
        Param.Add("@ToDataVersion", ToVersion)

        ' The supplied connection and transaction are used only when both are given; if either is
        ' Nothing the overload without them is called.
        If Not con Is Nothing And Not Trans Is Nothing Then
            Count = ExecUpdate(con, Trans, sql, Param, 0)
        Else
            Count = ExecUpdate(sql, Param, 0)
        End If

        ' The chained update runs before the Count check, so it is issued even when the main row
        ' was not matched.
        If IsBatch Then
            '一括年度更新時前年度と当年度で顧問先IDが異なるレコードを考慮して連結先の処理区分も更新する
            UpdateTransferedDataVersion(UserContext, ToVersion, con, Trans, ToNaibuID)
        End If

        ' Zero affected rows means no processing-category row exists for this office, customer and
        ' subsystem at the current version, which is reported as an argument error.
        If Count = 0 Then
            Throw New Framework.Library.Pap05ArgumentException("M_CmmKomonsakiShoriKbnテーブルに該当するレコードがありません。")
        End If

    End Sub

    ''' <summary>
    ''' 一括更新時連結元の前年度の顧問先IDに該当する連結先のレコードのデータバージョンを更新
    ''' </summary>
    ''' <param name="ZennenUser">実行ユーザー情報(今回のUserConextではない点に注意)</param>
    ''' <param name="ToVersion">更新後データバージョン</param>
    ''' <param name="ToNaibuID">バージョンアップ先の内部ID</param>
    Private Sub UpdateTransferedDataVersion(ByVal ZennenUser As UserContextData, ByVal ToVersion As Integer,
                                            ByVal con As System.Data.SqlClient.SqlConnection,
                                            ByVal Trans As System.Data.SqlClient.SqlTransaction, ByVal ToNaibuID As Integer)

        ' 変更する年度の内部IDが同じとき、顧問先コードが変わっていないことはあきらか
        If ZennenUser.Komonsaki.NaibuID = ToNaibuID Then
            ' This equality is also the stop condition of the recursion below: once the chain
            ' reaches the target NaibuID no further lookup is made.
            Exit Sub
        End If
        ' 年度更新元の前年度の顧問先IDが年度更新後とは内部ID異なる場合（顧問先コードの変更があった場合）
        ' 処理区分のレコード（年度更新元の内部IDとサブシステムの組み合わせが同じ）を取ってきて
        ' データバージョンを更新するべきものをすべてアップデート
        Dim sql As String = "SELECT NaibuID FROM m_CmmKomonsakiInfo WHERE JimushoID = @JimushoID AND ZennenNaibuID = @ZennenNaibuID"
        Dim Param As New ParameterCollection
        Param.Add("@JimushoID", ZennenUser.JimushoID)
        Param.Add("@ZennenNaibuID", ZennenUser.Komonsaki.NaibuID)
        ' Finds every customer whose ZennenNaibuID points at the current NaibuID, and this method
        ' always uses the given connection and transaction for it.
        Dim ds As DataSet = ExecSelect(con, Trans, sql, Param, AddressOf GetTable, 0)

        If ds IsNot Nothing Then
            ' No successor customer ends this branch of the chain.
            If ds.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If
            Dim naibuID As Integer
            ' zennenUser2 has its Komonsaki.NaibuID swapped to each successor before recursing,
            ' and the Finally restores the ID saved in zennenNaibuID so the next iteration and the
            ' caller see the original value.
            Dim zennenUser2 As UserContextData = ZennenUser
            Dim zennenNaibuID As Integer = ZennenUser.Komonsaki.NaibuID

            For rowCnt As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Param.Clear()
                Param = New ParameterCollection

                ' 選択された内部IDの処理区分を更新
                naibuID = NInt(ds.Tables(0).Rows(rowCnt)("NaibuID"))

                ' Unlike the main update, this one has no DataVersion condition and no fiscal-year
                ' fields, so the successor row is set to ToVersion whatever version it holds.
                sql = "UPDATE M_CmmKomonsakiShoriKbn SET DataVersion = @ToDataVersion, LastUpdateTime = getdate()" _
                    & " WHERE JimushoID = @JimushoID AND NaibuID = @NaibuID AND SubSystemID = @SubSystemID"
                Param.Add("@ToDataVersion", ToVersion)
                Param.Add("@JimushoID", ZennenUser.JimushoID)
                Param.Add("@NaibuID", naibuID)
                Param.Add("@SubSystemID", ZennenUser.SubSystemID)

                ExecUpdate(con, Trans, sql, Param, 0)

                '再帰処理用のアカウント情報を作成
                zennenUser2.Komonsaki.NaibuID = naibuID
                Try
                    ' Example: ZennenUser NaibuID 10, ToNaibuID 30, and m_CmmKomonsakiInfo rows 20
                    ' (ZennenNaibuID 10) and 30 (ZennenNaibuID 20): row 20 is updated, the
                    ' recursion from 20 updates 30, and the call for 30 exits at the equality
                    ' check.
                    UpdateTransferedDataVersion(zennenUser2, ToVersion, con, Trans, ToNaibuID)
                Finally
                    zennenUser2.Komonsaki.NaibuID = zennenNaibuID
                End Try
            Next

        End If

    End Sub

    ''' <summary>
    ''' 指定制度の指定されたテーブルのデータを取得する
    ''' </summary>
    ''' <param name="UserContext">制度と顧問先が取得される</param>
    ''' <param name="ConvertKbn">顧問先区分、共通区分の区別を行うフラグ</param>
    ''' <remarks>引数のConvertKbn ⇒ 
    ''' Trueにより顧問先区分、共通区分の区別を行う　true は必ずdelete-insert方式（物理削除）</remarks>
    Public Function GetTableData(ByVal UserContext As UserContextData, ByVal ConvertKbn As Boolean,
                                 Optional ByVal con As System.Data.SqlClient.SqlConnection = Nothing,
                                 Optional ByVal Trans As System.Data.SqlClient.SqlTransaction = Nothing) As DataSet

        Dim ConvertResult As New DataSet
        Dim ds As DataSet

        ' データリスト情報を取得
        Dim dlDac As New DataListDac
        ' The subsystem's data list drives the loop; each row supplies TableName, NendoKbn and
        ' TableAttribute.
        Dim dlDataResult As DataListResultData = dlDac.GetDataList(UserContext.SubSystemID, con, Trans)

        ' データリストに登録されているテーブルにデータが存在すれば取得
        Dim sql, TableName As String
        Dim param As ParameterCollection

        Dim dt As DataTable = dlDataResult.DataList.Tables(0)
        Dim cnt As Integer
        For cnt = 0 To dt.Rows.Count - 1

            ' Year-dependent tables carry the current SubSystemVersion as a name suffix, so
            ' TableName T_Sample with version 5 reads T_Sample5.
            If NBool(dt.Rows(cnt)("NendoKbn")) Then
                TableName = NStr(dt.Rows(cnt)("TableName")) & UserContext.SubSystemVersion
            Else
                TableName = NStr(dt.Rows(cnt)("TableName"))
            End If

            ' Only customer-scoped tables (TableAttribute 2) are read unless ConvertKbn is True,
            ' in which case every listed table is read.
            If NInt(dt.Rows(cnt)("TableAttribute")) = 2 Or ConvertKbn Then
                ' 共通区分と顧問先区分で区別する場合顧問先のみ
                ' テーブル削除 メモ　顧問先区分は顧問先のみコンバート
                ' 共通区分の削除と挿入は必ず行われる
                'Trueにより顧問先区分、共通区分の区別を行う　true は必ずdelete-insert方式(物理削除)

                sql = "SELECT * FROM SYSOBJECTS WHERE ID = OBJECT_ID(@TableName)"

                param = New ParameterCollection
                param.Add("@TableName", TableName)
                ' The existence check looks up OBJECT_ID of the built name through the overload
                ' without the caller's connection and transaction; a missing table is skipped
                ' rather than raising an error.
                Dim d As DataSet = ExecSelect(sql, param, AddressOf GetTable, 0)

                If d.Tables(0).Rows.Count > 0 Then

                    ' Customer-scoped tables are filtered to the caller's office and NaibuID, and
                    ' other tables reach this point only with ConvertKbn and are read whole; the
                    ' @TableName parameter stays in the collection but these queries do not
                    ' reference it.
                    If CStr(dt.Rows(cnt)("TableAttribute")).Equals("2") Then
                        sql = "SELECT * FROM " & TableName _
                            & " WHERE JimushoID = @JimushoID" _
                            & " AND NaibuID = @NaibuID"
                        param.Add("@JimushoID", UserContext.JimushoID)
                        param.Add("@NaibuID", UserContext.Komonsaki.NaibuID)
                    ElseIf ConvertKbn Then
                        sql = "SELECT * FROM " & TableName
                    End If

                    If Not con Is Nothing And Not Trans Is Nothing Then
                        ds = ExecSelect(con, Trans, sql, param, AddressOf GetTable, 0)
                    Else
                        ds = ExecSelect(sql, param, AddressOf GetTable, 0)
                    End If

                    ' The copy is renamed to the versioned table name, which PutTableData uses as
                    ' the target of its SP_PKEYS lookup, DELETE and INSERT.
                    ConvertResult.Tables.Add(ds.Tables(0).Copy)
                    ConvertResult.Tables(ConvertResult.Tables.Count - 1).TableName = TableName
                End If

                param.Clear()

            End If

        Next cnt
        dt = Nothing
        Return ConvertResult

    End Function

    ''' <summary>
    ''' バージョンアップ後のDBにデータをTableDataに格納された情報に基づき格納する
    ''' </summary>
    ''' <param name="ConvertedData">バージョンアップ後データ</param>
    ''' <param name="Trans">トランザクション</param>
    ''' <param name="Con">コネクション</param>
    Public Function PutTableData(ByVal UserContext As UserContextData, ByVal ConvertedData As DataSet,
        ByVal ToVersion As Integer,
        ByVal Con As SqlClient.SqlConnection,
        ByVal Trans As SqlClient.SqlTransaction) As Boolean

        Dim UpdateCount As Integer = 0
        Try

            Dim TableDataCnt, DataCnt, PKCnt As Integer
            Dim PkDs As DataSet
            ' Each DataTable is handled in turn: build key-based count and delete statements,
            ' build one INSERT statement, then write every row.
            For TableDataCnt = 0 To ConvertedData.Tables.Count - 1

                'バージョンアップ先に削除対象のデータが存在しているかどうか検索するSQL文字列生成
                'まずは4DS情報からPKを取得 SP_PKEYSの仕様上数カラムのPKが返される
                Dim pkSql As String = "SP_PKEYS @TABLE_NAME='" & ConvertedData.Tables(TableDataCnt).TableName & "'"

                Dim param As New ParameterCollection
                ' sp_pkeys returns one row per primary-key column with its name in COLUMN_NAME;
                ' because the table name is built into the command text, the DataTable's TableName
                ' must match an existing table.
                PkDs = ExecSelect(Con, Trans, pkSql, param, AddressOf GetTable, 0)
                param.Clear()

                ' 次に、取得したSP_PKEYSの情報から実質的なPK情報をデータセットや引数情報から取得
                Dim selectSql As String = ""
                Dim deleteSql As String = ""
                ' A table without a primary key leaves selectSql empty, so its rows are inserted
                ' without any prior delete.
                If Not PkDs Is Nothing AndAlso PkDs.Tables(0).Rows.Count > 0 Then
                    ' selectsql：探査対象データ等
                    ' deletesql：探査対象データがあれば削除するためのsql
                    selectSql = "SELECT COUNT(*) FROM " & ConvertedData.Tables(TableDataCnt).TableName & " WHERE "
                    deleteSql = "DELETE FROM " & ConvertedData.Tables(TableDataCnt).TableName & " WHERE "

                    For PKCnt = 0 To PkDs.Tables(0).Rows.Count - 1
                        If PKCnt > 0 Then
                            selectSql &= " AND "
                            deleteSql &= " AND "
                        End If
                        ' Key columns bind by position to @PARAM0, @PARAM1 and so on; for keys
                        ' JimushoID and NaibuID the delete becomes DELETE FROM T WHERE JimushoID =
                        ' @PARAM0 AND NaibuID = @PARAM1.
                        selectSql &= NStr(PkDs.Tables(0).Rows(PKCnt)("COLUMN_NAME")) & " = @PARAM" & PKCnt
                        deleteSql &= NStr(PkDs.Tables(0).Rows(PKCnt)("COLUMN_NAME")) & " = @PARAM" & PKCnt
                    Next PKCnt
                End If

                '挿入データ用sql用前処理
                Dim InsertSql As String = "INSERT INTO " & ConvertedData.Tables(TableDataCnt).TableName & "("
                Dim ValueSql As String = " VALUES("
                For DataCnt = 0 To ConvertedData.Tables(TableDataCnt).Columns.Count - 1
                    ' RowVersionでなければ(かならず）自動更新のため不要｀）
                    If ConvertedData.Tables(TableDataCnt).Columns(DataCnt).ColumnName <> "RowVersion" Then
                        ' A comma is added only once ValueSql holds its first value, so columns A,
                        ' RowVersion, B give INSERT INTO T(A,B) VALUES(@A,@B).
                        If ValueSql <> " VALUES(" Then
                            InsertSql &= ","
                            ValueSql &= ","
                        End If
                        InsertSql &= ConvertedData.Tables(TableDataCnt).Columns(DataCnt).ColumnName
                        ValueSql &= "@" & ConvertedData.Tables(TableDataCnt).Columns(DataCnt).ColumnName
                    End If
                Next DataCnt
                InsertSql &= ")" & ValueSql & ")"

                'データを挿入してゆく
                For DataCnt = 0 To ConvertedData.Tables(TableDataCnt).Rows.Count - 1

                    param = New ParameterCollection
                    'データが存在する場合前件削除　削除を最初に行わないと（データ上）主キー制約違反
                    If selectSql <> "" Then
                        Dim SelectDs As DataSet
                        ' The same @PARAMn values, read from this row's key columns, serve both
                        ' the count query and the delete.
                        For PKCnt = 0 To PkDs.Tables(0).Rows.Count - 1
                            param.Add("@PARAM" & PKCnt, ConvertedData.Tables(TableDataCnt).Rows(DataCnt)(NStr(PkDs.Tables(0).Rows(PKCnt)("COLUMN_NAME"))))
                        Next PKCnt
                        SelectDs = ExecSelect(Con, Trans, selectSql, param, AddressOf GetTable, 0)

                        ' A matching key is removed first so the converted row replaces the
                        ' existing one instead of being rejected by the key.
                        If Not SelectDs Is Nothing AndAlso NInt(SelectDs.Tables(0).Rows(0)(0)) > 0 Then
                            'なんらかのデータが存在しているので削除
                            ExecDelete(Con, Trans, deleteSql, param, 0)
                        End If
                        param.Clear()
                    End If

                    '登録データ格納
                    Dim InsertParam As New ParameterCollection
                    ' Insert parameters are named after the DataTable columns to match the @Column
                    ' placeholders in InsertSql; PKCnt is reused here as the column index.
                    For PKCnt = 0 To ConvertedData.Tables(TableDataCnt).Columns.Count - 1
                        If ConvertedData.Tables(TableDataCnt).Columns(PKCnt).ColumnName <> "RowVersion" Then
                            InsertParam.Add("@" & ConvertedData.Tables(TableDataCnt).Columns(PKCnt).ColumnName,
                                            ConvertedData.Tables(TableDataCnt).Rows(DataCnt)(PKCnt))
                        End If
                    Next PKCnt
                    'データ挿入
                    UpdateCount += ExecInsert(Con, Trans, InsertSql, InsertParam, 0)
                    InsertParam.Clear()
                Next DataCnt
            Next TableDataCnt

            ' The result only says whether any row was inserted, so an empty DataSet or tables
            ' with no rows return False.
            If UpdateCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>指定されたサブシステムのコンバート対象顧問先の情報を取得</summary>
    ''' <param name="UserContext">ユーザー情報（処理事務所、顧問先情報）</param>
    ''' <param name="SubSystemID">ターゲットサブシステムID</param>
    ''' <param name="DataVersion">検索対象のサブシステムバージョン</param>
    ''' <param name="Con">コネクション</param>
    ''' <param name="Trans">トランザクション</param>
    ''' <remarks>指定されたバージョンのコンバート対象サブシステムテーブル５７のバージョンごとのコンバート対象顧問先を取得</remarks>
    Public Function GetSubSystemKomonsakiList(ByVal UserContext As UserContextData,
                                              ByVal SubSystemID As String, ByVal DataVersion As Integer,
                                              Optional ByVal Con As SqlClient.SqlConnection = Nothing,
                                              Optional ByVal Trans As SqlClient.SqlTransaction = Nothing) As DataSet

        ' NaibuID 0 drops the NaibuID condition, so every customer of the office in the versioned
        ' customer tables is returned, and Nothing comes back when no such table exists.
        Return GetSubSystemKomonsakiData(UserContext, 0, SubSystemID, DataVersion, Con, Trans)

    End Function

    ''' <summary>指定されたサブシステムのコンバート対象顧問先の情報を取得</summary>
    ''' <param name="UserContext">ユーザー情報（処理事務所、顧問先情報）</param>
    ''' <param name="SubSystemID">検索対象のサブシステムID</param>
    ''' <param name="DataVersion">検索対象のサブシステムバージョン</param>
    ''' <param name="Con">コネクション</param>
    ''' <param name="Trans">トランザクション</param>
    ''' <remarks>指定されたバージョンのコンバート対象サブシステムテーブル５７のバージョンごとのコンバート対象顧問先を取得(個別チェック)</remarks>
    Public Function IsExistNaibuID(ByVal UserContext As UserContextData, ByVal NaibuID As Integer,
                              ByVal SubSystemID As String, ByVal DataVersion As Integer,
                              Optional ByVal Con As SqlClient.SqlConnection = Nothing,
                              Optional ByVal Trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim dsKomon As DataSet
        dsKomon = GetSubSystemKomonsakiData(UserContext, NaibuID, SubSystemID, DataVersion, Con, Trans)
        ' Nothing (no versioned customer table for this DataVersion) and an empty result both
        ' count as not found.
        If dsKomon Is Nothing OrElse dsKomon.Tables(0).Rows.Count = 0 Then
            Return False
        End If

        Return True

    End Function

    ''' <summary> 指定事務所、サブシステムバージョンの顧問先情報を取得（サブシステムテーブル５７から取得）</summary>
    ''' <param name="UserContext">ユーザー情報</param>
    ''' <param name="NaibuID">内部ID0の場合は全顧問先が対象</param>
    ''' <param name="SubSystemID">サブシステムID</param>
    ''' <param name="DataVersion">バージョン番号</param>
    ''' <param name="Con">SQLコネクション</param>
    ''' <param name="Trans">トランザクション</param>
    ''' <returns>顧問先情報ディーエス</returns>
    Private Function GetSubSystemKomonsakiData(ByVal UserContext As UserContextData, ByVal NaibuID As Integer,
                                              ByVal SubSystemID As String, ByVal DataVersion As Integer,
                                              Optional ByVal Con As SqlClient.SqlConnection = Nothing,
                                              Optional ByVal Trans As SqlClient.SqlTransaction = Nothing) As DataSet

        Dim sql As String
        Dim param As New ParameterCollection

        Dim dlDac As New DataListDac

        ' 指定サブシステムの顧問先テーブルを取得 ' データリストマスタに登録されているサブシステムであることを前提とする
        sql = "SELECT TableName FROM M_FwkDataList WHERE SubSystemID = @SubSystemID AND TableAttribute = '2'"
        param.Add("@SubSystemID", SubSystemID)
        Dim TableDs As DataSet
        ' Both connection and transaction must be given to be used; if either is Nothing the query
        ' runs through the overload without them.
        If Con Is Nothing Or Trans Is Nothing Then
            TableDs = ExecSelect(sql, param, AddressOf GetTable, 0)
        Else
            TableDs = ExecSelect(Con, Trans, sql, param, AddressOf GetTable, 0)
        End If
        ' At least one customer-scoped table must be registered for the subsystem, otherwise an
        ' argument error is raised.
        If TableDs.Tables(0).Rows.Count = 0 Then
            Throw New Framework.Library.Pap05ArgumentException("コンバート対象サブシステムの顧問先テーブルが定義されていません。")
        End If

        ' 顧問先一覧情報取得
        sql = ""
        param.Clear()
        param = New ParameterCollection
        Dim rtDataCnt As Integer = 0
        Dim tb As String
        Dim tbCnt As Integer
        For tbCnt = 0 To TableDs.Tables(0).Rows.Count - 1
            tb = NStr(TableDs.Tables(0).Rows(tbCnt)("TableName")) & DataVersion
            ' Existence is checked without a connection or transaction, and registered tables that
            ' have no copy for this DataVersion are skipped.
            If dlDac.ExistTable(tb, Nothing, Nothing) Then
                ' With tables T_A and T_B, DataVersion 3 and NaibuID 0 the query becomes SELECT
                ' NaibuID FROM T_A3 WHERE JimushoID = @JimushoID UNION SELECT NaibuID FROM T_B3
                ' WHERE JimushoID = @JimushoID, and UNION removes customers present in both.
                If rtDataCnt > 0 Then
                    sql += " UNION "
                End If
                sql &= "SELECT NaibuID FROM " & tb & " WHERE JimushoID = @JimushoID"
                If NaibuID > 0 Then
                    sql &= " AND NaibuID = @NaibuID"
                End If
                rtDataCnt += 1
            End If
        Next tbCnt
        If rtDataCnt = 0 Then
            '対象SS該当年度のテーブルなし
            Return Nothing
        End If

        ' Parameters are added once after the loop because every UNION branch uses the same
        ' @JimushoID and @NaibuID names.
        param.Add("@JimushoID", UserContext.JimushoID)
        If NaibuID > 0 Then param.Add("@NaibuID", NaibuID)

        Dim ds As DataSet
        If Con Is Nothing Or Trans Is Nothing Then
            ds = ExecSelect(sql, param, AddressOf GetTable, 0)
        Else
            ds = ExecSelect(Con, Trans, sql, param, AddressOf GetTable, 0)
        End If
        Return ds

    End Function

    ''' <summary>
    ''' Reads the highest DataVersion recorded in T_FwkVersionControl for the office and subsystem;
    ''' MAX yields one row even with no matching records, so Rows(0) exists and a NULL value goes
    ''' through NInt.
    ''' </summary>
    Public Function GetMaxSubsystemVersion(ByVal JimushoID As String, ByVal SubSystemID As String) As Integer
        Dim sql As String = "SELECT MAX(DataVersion) As MaxVersion FROM T_FwkVersionControl WHERE JimushoID = @JimushoID AND SubSystemID = @SubSystemID"
        Dim param As New ParameterCollection
        param.Add("@JimushoID", JimushoID)
        param.Add("@SubSystemID", SubSystemID)
        Dim ds As DataSet
        ds = ExecSelect(sql, param, AddressOf GetTable, 0)

        Return NInt(ds.Tables(0).Rows(0)("MaxVersion"))

    End Function

    ''' <summary>
    ''' テーブルの作成
    ''' </summary>
    ''' <returns>空のテーブルが作成された Dataset　型</returns>
    Private Function GetTable() As DataSet
        ' Every ExecSelect call in this class receives this factory by AddressOf, and results are
        ' then read through Tables(0).
        Dim retDs As New DataSet

        retDs.Tables.Add("Table")
        Return retDs
    End Function

End Class
