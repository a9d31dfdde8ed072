' Reads and deletes backup history records for the logged-in office, using a parent history table
' and a per-subsystem history table linked on JimushoID and DataHistoryID. Each read method builds
' SQL text and named parameters, then passes them to the inherited ExecSelect together with
' CmmDataListHistoryRowConverter, and stores the returned DataSet on a new CmmDataListHistoryData.
' GetCmmDataListHistoryCount and GetCmmDataListHistory both append the text from
' GetWhereCondition, so the total that drives paging and the rows of a page are filtered the same
' way. Each public method apart from ConvertDriveKind uses the caller's connection and transaction
' when one is passed, and otherwise calls the base overload that takes neither. ConvertDriveKind
' opens, commits and disposes its own connection and transaction.
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.Data


''' <summary>
''' バックアップデータ履歴一覧データアクセス層クラス
''' </summary>
''' <remarks>
''' データアクセス層を実装する。
''' </remarks>
<ClassVersion("10.0.4")> _
Public Class CmmDataListHistoryDac
    Inherits DacBase

#Region " SQL文 "

    ''' <summary>バックアップデータ履歴削除SQL</summary>
    Private Const SQL_DELETE_CMMBACKUPDATAHISTORY As String = _
        "Delete T_CmmBackupDataHistory " & _
        " where jimushoid = @jimushoid " & _
        "   and DataHistoryID = @DataHistoryID" & _
        "   and BRKbn = @BRKbn"

    ''' <summary>バックアップサブシステムデータ履歴削除SQL</summary>
    Private Const SQL_DELETE_CMMBACKUPSUBSYSTEMDATAHISTORY As String = _
        "Delete T_CmmBackupSubSystemDataHistory " & _
        " where jimushoid = @jimushoid " & _
        "   and DataHistoryID = @DataHistoryID"

#End Region

#Region " データセット生成関数 "

    ''' <summary>
    ''' Builds a DataSet holding one empty table named CmmDataListHistory. Every select in this
    ''' class passes it to ExecSelect by AddressOf, so all results come back under that table name.
    ''' </summary>
    Private Function CmmDataListHistoryRowConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("CmmDataListHistory")
        Return ds
    End Function

#End Region

#Region " コンストラクタ "

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

#End Region
    ' 事業年度リスト戻る時、バックアップデータ履歴管理を削除する
    ' 1.	SQL文作成
    ' ＤＢアクセス
    ' con、transがNullの場合、コネクションを取得し、DB接続／トランザク ション開始、
    ' 取得したコネクション、”なし”をパラメータに、DBアクセスファンクションを呼ぶ
    '2.	パラメータ設定
    '	    @事務所ID：事務所ID 
    '3.	結果セットからのデータ取得：
    '   特になし。。
#Region " Delete データ処理 "

    ''' <summary>
    ''' バックアップデータ履歴管理を削除する
    ''' </summary>
    ''' <param name="User">ログインユーザー情報</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>実行レコード数</returns>
    ''' <remarks></remarks>
    Public Function DeleteCmmDataListHistory(ByVal User As Framework.Data.UserContextData, ByVal DataListHistoryID As ArrayList, ByVal BRKbn As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As Integer


        ' Deletes the listed history IDs for the user's office from both history tables and
        ' returns the sum of the counts reported by the two ExecDelete calls. An empty ID list
        ' returns 0 and runs no SQL.
        Dim retValue As Integer                     '戻り値
        Dim strWhere As New StringBuilder           'Where句連結用ビルダー
        Dim sql As String                           'sql文
        ' One parameter collection serves both DELETE statements, so the @DataHistoryIDn names
        ' created in the loop must stay the same for the second statement.
        Dim params As New ParameterCollection
        Dim i As Integer
        Dim sParam As String                        '個別パラメータ名称

        'パラメータの設定
        params.Add("@JimushoID")
        ' These two parameters are created without values. Their values are set only after the ID
        ' list is known to be non-empty.
        params.Add("@BRKbn")

        ' 戻り値初期化
        retValue = 0

        Try

            'バックアップリストデータがない場合、何もしない。
            If DataListHistoryID.Count <> 0 Then
                ' Builds one OR group with one numbered parameter per ID. For example, two IDs
                ' produce " ( DataHistoryID = @DataHistoryID0 OR DataHistoryID = @DataHistoryID1 )
                ' ". Because the loop index is part of each name, every name is unique within the
                ' collection.
                For i = 0 To DataListHistoryID.Count - 1
                    If i = 0 Then
                        strWhere.Append(" ( ")
                    Else
                        strWhere.Append(" OR ")
                    End If
                    '個別Keyパラメータ名称の設定
                    sParam = "@DataHistoryID" & i
                    strWhere.Append("DataHistoryID = ")
                    strWhere.Append(sParam)
                    'パラメータの設定
                    params.Add(sParam)
                    ' Each list element is converted with CInt. An element that cannot be
                    ' converted to Integer throws before any SQL runs.
                    params.Items(sParam).Value = CInt(DataListHistoryID(i))
                Next
                ' The surrounding parentheses keep the whole OR group under the AND that follows
                ' the office and BRKbn conditions. Without them, any single ID match would be
                ' deleted regardless of office.
                strWhere.Append(" ) ")
            Else
                ' With no IDs, the method returns early. This path never sets @JimushoID or
                ' @BRKbn.
                params = Nothing
                Return retValue
            End If

            'パラメータの設定
            params.Items("@JimushoID").Value = User.JimushoID
            ' The BRKbn filter is applied only to the parent table. The subsystem delete below
            ' does not include it.
            params.Items("@BRKbn").Value = BRKbn

            'sql文設定
            sql = "Delete T_CmmBackupDataHistory " & _
                        "where jimushoid = @jimushoid and BRKbn = @BRKbn and " & strWhere.ToString
            'DB接続／トランザクション開始
            '引数のコネクションがNothingの場合
            If con Is Nothing Then
                ' With no caller connection, the base overload without a connection is used, once
                ' for this statement and again for the second.
                retValue = retValue + Me.ExecDelete(sql, params, DataVersion)
            Else
                ' With a caller connection, both deletes run on the caller's connection and
                ' transaction, so the caller decides whether the two are committed together.
                retValue = retValue + Me.ExecDelete(con, trans, sql, params, DataVersion)
            End If

            'sql文設定
            sql = "Delete T_CmmBackupSubSystemDataHistory " & _
                        " where jimushoid = @jimushoid and " & strWhere.ToString

            'DB接続／トランザクション開始
            '引数のコネクションがNothingの場合
            If con Is Nothing Then
                ' Removes the subsystem rows for the same IDs, matched on office and ID only. It
                ' reuses strWhere and the same parameter values, and runs after the parent delete.
                retValue = retValue + Me.ExecDelete(sql, params, DataVersion)
            Else
                retValue = retValue + Me.ExecDelete(con, trans, sql, params, DataVersion)
            End If
            params = Nothing
            ' The returned value adds the row counts of both tables. Deleting one history that has
            ' three subsystem rows would report 1 + 3 = 4.
            Return retValue
        Catch oExcept As SqlClient.SqlException
            ' On any failure the collection reference is cleared and the exception is rethrown to
            ' the caller. No rollback is attempted here.
            params = Nothing
            Throw oExcept
        Catch oExcept As Exception
            params = Nothing
            Throw oExcept
        End Try
    End Function
    ''' <summary>
    ''' バックアップデータ事業年度データの取得
    ''' </summary>
    ''' <param name="User">ログインユーザー情報</param>
    ''' <param name="BRKbn">BR区分</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>取得レコード数</returns>
    ''' <remarks></remarks>
    Public Function GetJigyoNendo(ByVal User As Framework.Data.UserContextData, ByVal BRKbn As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListHistoryData

        '取得結果－子Data
        Dim JigyoNendoResult As New CmmDataListHistoryData

        'パラメータ作成
        Dim params As New ParameterCollection

        ' Returns the distinct starting years of the office's histories for one BRKbn, newest
        ' first, as text of the form year/1/1. Only histories that have at least one subsystem row
        ' are included.
        Dim sql As New StringBuilder    'sql文

        Try

            'sql文の設定
            sql.Append(" SELECT A.FromJigyoNendo")
            sql.Append(" FROM")
            sql.Append(" (SELECT ")
            ' When HojinKojinKbn is 0, the from and to dates fall in the same calendar year, and
            ' the period does not end on 31 December, the year is moved back by one. For example,
            ' FromJigyoNendo 2021-04-01 with ToJigyoNendo 2021-09-30 gives '2020/1/1', while
            ' 2021-01-01 to 2021-12-31 gives '2021/1/1'. GetWhereCondition applies the same rule
            ' when it filters by year.
            sql.Append("CASE WHEN M.HojinKojinKbn = 0 AND YEAR(M.FromJigyoNendo) = YEAR(M.ToJigyoNendo) AND (MONTH(M.ToJigyoNendo) <> 12 OR DAY(M.ToJigyoNendo) <> 31) ")
            sql.Append("THEN CAST(YEAR(M.FromJigyoNendo) - 1 as VARCHAR)+'/1/1' ")
            sql.Append("ELSE CAST(YEAR(M.FromJigyoNendo) as VARCHAR)+'/1/1' ")
            sql.Append("END AS FromJigyoNendo")
            sql.Append("     FROM")
            sql.Append("         T_CmmBackupDataHistory M,")
            ' The grouped subquery yields one row per office and history ID present in the
            ' subsystem table. Joining it keeps parents that have subsystem rows without repeating
            ' a parent once per subsystem row.
            sql.Append("         (SELECT")
            sql.Append("             S.JimushoID,")
            sql.Append("             S.DataHistoryID")
            sql.Append("         FROM")
            sql.Append("             T_CmmBackupSubSystemDataHistory S")
            sql.Append("         GROUP BY")
            sql.Append("             S.JimushoID,")
            sql.Append("             S.DataHistoryID) S")
            sql.Append("     WHERE ")
            sql.Append("         M.JimushoID = S.JimushoID ")
            sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
            sql.Append("     AND M.JimushoID = @jimushoid ")
            sql.Append("     AND M.BRKbn = @BRKbn ) A")
            ' Grouping on the computed text collapses histories that share a starting year into
            ' one row.
            sql.Append(" GROUP BY A.FromJigyoNendo")
            ' Sorting is on the VARCHAR result, so the order is by text, not by date.
            sql.Append(" ORDER BY A.FromJigyoNendo DESC")

            Dim sSql As String = sql.ToString

            'パラメータの設定
            params.Add("@JimushoID", User.JimushoID)
            params.Add("@BRKbn", BRKbn)

            ' With no caller connection, the base overload without a connection runs the query.
            ' Otherwise the caller's connection and transaction are used.
            If con Is Nothing Then
                'パラメータなしの場合、データを取得する
                JigyoNendoResult.CmmDataListHistoryDs = ExecSelect(sSql, params, AddressOf CmmDataListHistoryRowConverter, DataVersion)
            Else
                'パラメータつの場合、データを取得する
                JigyoNendoResult.CmmDataListHistoryDs = ExecSelect(con, _
                                                                        trans, _
                                                                        sSql, _
                                                                        params, _
                                                                        AddressOf CmmDataListHistoryRowConverter, _
                                                                        DataVersion)
            End If
            params = Nothing
            Return JigyoNendoResult
        Catch oExcept As SqlClient.SqlException
            params = Nothing
            Throw oExcept
        Catch oExcept As Exception
            params = Nothing
            Throw oExcept
        End Try
    End Function
    ''' <summary>
    ''' バックアップデータユニットデータの取得
    ''' </summary>
    ''' <param name="User">ログインユーザー情報</param>
    ''' <param name="BRKbn">BR区分</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>取得レコード数</returns>
    ''' <remarks></remarks>
    Public Function GetDevice(ByVal User As Framework.Data.UserContextData, ByVal BRKbn As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListHistoryData

        'パラメータ作成
        Dim params As New ParameterCollection

        ' Returns the distinct BackupDriveKind values among the office's histories for one BRKbn,
        ' in descending order. As in GetJigyoNendo, only histories with at least one subsystem row
        ' count.
        Dim DeviceResult As New CmmDataListHistoryData

        Dim sql As New StringBuilder

        Try

            sql.Append(" SELECT")
            sql.Append("     BackupDriveKind ")
            sql.Append(" FROM ")
            sql.Append("     T_CmmBackupDataHistory M,")
            sql.Append("     (SELECT")
            sql.Append("             S.JimushoID,")
            sql.Append("             S.DataHistoryID")
            sql.Append("         FROM")
            sql.Append("             T_CmmBackupSubSystemDataHistory S")
            sql.Append("         GROUP BY")
            sql.Append("             S.JimushoID,")
            sql.Append("             S.DataHistoryID) S")
            sql.Append(" WHERE ")
            sql.Append("     M.JimushoID = S.JimushoID ")
            sql.Append(" AND M.DataHistoryID = S.DataHistoryID ")
            sql.Append(" AND M.JimushoID = @jimushoid ")
            sql.Append(" AND M.BRKbn = @BRKbn ")
            ' Grouping on BackupDriveKind alone returns each kind once, however many histories use
            ' it.
            sql.Append(" GROUP BY BackupDriveKind")
            sql.Append(" ORDER BY BackupDriveKind DESC")

            Dim sSql As String = sql.ToString

            'パラメータの設定
            params.Add("@JimushoID", User.JimushoID)
            params.Add("@BRKbn", BRKbn)

            If con Is Nothing Then
                'パラメータなしの場合、データを取得する
                DeviceResult.CmmDataListHistoryDs = ExecSelect(sSql, params, AddressOf CmmDataListHistoryRowConverter, DataVersion)
            Else
                'パラメータつの場合、データを取得する
                DeviceResult.CmmDataListHistoryDs = ExecSelect(con, _
                                                                        trans, _
                                                                        sSql, _
                                                                        params, _
                                                                        AddressOf CmmDataListHistoryRowConverter, _
                                                                        DataVersion)
            End If
            params = Nothing
            Return DeviceResult
        Catch oExcept As SqlClient.SqlException
            params = Nothing
            Throw oExcept
        Catch oExcept As Exception
            params = Nothing
            Throw oExcept
        End Try
    End Function

#Region " 選択処理 "
    ''' <summary>
    ''' バックアップPerタブのデータの数を取得する
    ''' </summary>
    ''' <param name="User">ログインユーザー情報</param>
    ''' <param name="BRKbn">BR区分</param>
    ''' <param name="hojinKojinSelect">hojinKojinSelect</param>
    ''' <param name="deviceSelect">deviceSelect</param>
    ''' <param name="fromJigyoNendo">fromJigyoNendo</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>取得レコード数</returns>
    ''' <remarks></remarks>
    Public Function GetCmmDataListHistoryCount(ByVal User As Framework.Data.UserContextData, ByVal BRKbn As String, ByVal hojinKojinSelect As String, ByVal deviceSelect As String, ByVal fromJigyoNendo As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListHistoryData

        ' Counts matching parent histories for paging. It uses the same join to the grouped
        ' subsystem IDs and the same GetWhereCondition text as GetCmmDataListHistory, so this
        ' count is the value that method expects in its count argument. The result is one row with
        ' a DataCount column.
        Dim CmmDataList As New CmmDataListHistoryData
        'パラメータ作成
        Dim params As New ParameterCollection

        'sql文作成
        Dim sql As New StringBuilder
        sql.Append(" SELECT COUNT(M.DataHistoryID) AS DataCount")
        sql.Append(" FROM")
        sql.Append("     T_CmmBackupDataHistory M,")
        sql.Append("     (SELECT")
        sql.Append("             S.JimushoID,")
        sql.Append("             S.DataHistoryID")
        sql.Append("         FROM")
        sql.Append("             T_CmmBackupSubSystemDataHistory S")
        sql.Append("         GROUP BY")
        sql.Append("             S.JimushoID,")
        sql.Append("             S.DataHistoryID) S")
        sql.Append(" WHERE ")
        sql.Append("     M.JimushoID = S.JimushoID ")
        sql.Append(" AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append(" AND M.JimushoID = @jimushoid ")
        sql.Append(" AND M.BRKbn = @BRKbn ")

        ' Appends the optional filters. Any argument passed as Nothing makes GetWhereCondition
        ' throw, because it reads Length on each argument.
        sql.Append(GetWhereCondition(hojinKojinSelect, deviceSelect, fromJigyoNendo))

        Dim sSql As String = sql.ToString

        'パラメータの設定
        params.Add("@jimushoid", User.JimushoID)
        params.Add("@BRKbn", BRKbn)
        ' All three filter parameters are added even when their filters are empty and the SQL
        ' never refers to them.
        params.Add("@hojinKojinSelect", hojinKojinSelect)
        params.Add("@fromJigyoNendo", fromJigyoNendo)
        params.Add("@deviceSelect", deviceSelect)
        ' Only the execution is inside Try. Errors while building the SQL or parameters propagate
        ' directly.
        Try
            If con Is Nothing Then
                CmmDataList.CmmDataListHistoryDs = ExecSelect(sSql, params, AddressOf CmmDataListHistoryRowConverter, DataVersion)
            Else
                CmmDataList.CmmDataListHistoryDs = ExecSelect(con, trans, sSql, params, AddressOf CmmDataListHistoryRowConverter, DataVersion)
            End If
        Catch oExcept As SqlClient.SqlException
            Throw oExcept
        Catch oExcept As Exception
            Throw oExcept
        End Try

        ' The collection reference is cleared only on success. On failure the exception has
        ' already left the method.
        params = Nothing
        Return CmmDataList

    End Function

    ''' <summary>
    ''' バックアップPerタブのデータを取得する
    ''' </summary>
    ''' <param name="User">ログインユーザー情報</param>
    ''' <param name="BRKbn">BR区分</param>
    ''' <param name="pageIndex">pageIndex</param>
    ''' <param name="maxRow">maxRow</param>
    ''' <param name="count">count</param>
    ''' <param name="hojinKojinSelect">hojinKojinSelect</param>
    ''' <param name="deviceSelect">deviceSelect</param>
    ''' <param name="fromJigyoNendo">fromJigyoNendo</param>
    ''' <param name="con">コネクション</param>
    ''' <param name="trans">トランザクション</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns>取得レコード数</returns>
    ''' <remarks></remarks>
    Public Function GetCmmDataListHistory(ByVal User As Framework.Data.UserContextData, ByVal BRKbn As String, ByVal pageIndex As Integer, ByVal maxRow As Integer, ByVal count As Integer, ByVal hojinKojinSelect As String, ByVal deviceSelect As String, ByVal fromJigyoNendo As String, Optional ByVal con As SqlClient.SqlConnection = Nothing, Optional ByVal trans As System.Data.SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListHistoryData

        ' Returns one page of histories, ordered by BRUpdate newest first. Each row carries
        ' display columns plus the from and to dates of 13 subsystems, taken from separate left
        ' joins.
        Dim CmmDataList As New CmmDataListHistoryData
        'パラメータ作成
        Dim params As New ParameterCollection
        Dim currentRow As Integer
        'sql文作成
        Dim sql As New StringBuilder

        ' currentRow is the number of oldest rows that ends at this page, counting from the
        ' oldest. With count 25 and maxRow 10: page 0 gives 25, page 1 gives 15, and page 2 gives
        ' 5. The inner query keeps that many oldest rows, and the outer query keeps the newest
        ' maxRow of those.
        currentRow = count - (maxRow * pageIndex)
        ' A negative value is raised by one page size. With count 25, maxRow 10 and pageIndex 3,
        ' the result is -5 + 10 = 5.
        If currentRow < 0 Then
            currentRow = currentRow + maxRow
        End If
        sql.Append(" SELECT ")
        sql.Append("         MAIN.KomonsakiID,")
        sql.Append("         MAIN.KomonsakiName,")
        ' These columns are returned as empty strings. Nothing in this query fills them.
        sql.Append("         '' As FromJigyoNendoDraw,")
        sql.Append("         '' As Blank,")
        sql.Append("         '' As ToJigyoNendoDraw,")
        ' Maps HojinKojinKbn '0', '1' and '2' to their display labels. Any other value, including
        ' NULL, yields NULL.
        sql.Append("         (CASE MAIN.HojinKojinKbn WHEN '0' THEN '法人' WHEN '1' THEN '個人' WHEN '2' THEN 'すべて' ELSE NULL END) As HojinKojin,")
        sql.Append("         '' As BRUpdateDraw, ")
        ' The two named storage kinds are shown unchanged. Any other kind gets the upper-cased
        ' BackupDrive appended in parentheses, so kind K with drive 'e:' becomes 'K(E:)'. A NULL
        ' BackupDrive makes the whole value NULL.
        sql.Append("         (CASE MAIN.BackupDriveKind WHEN 'ゆりかごデータお預り所' THEN MAIN.BackupDriveKind WHEN 'データお預かり所' THEN MAIN.BackupDriveKind ELSE MAIN.BackupDriveKind + '(' + UPPER(MAIN.BackupDrive) + ')' END) As BackupDriveKind,")
        sql.Append("         '' As ZaiJigyoNendo,")
        sql.Append("         '' As GskJigyoNendo,")
        sql.Append("         '' As HtsJigyoNendo,")
        sql.Append("         '' As KusJigyoNendo,")
        sql.Append("         '' As JgsJigyoNendo,")
        sql.Append("         '' As HttJigyoNendo,")
        sql.Append("         '' As KojJigyoNendo,")
        sql.Append("         '' As KktJigyoNendo,")
        sql.Append("         '' As ShzJigyoNendo,")
        sql.Append("         '' As NenJigyoNendo,")
        sql.Append("         '' As HcsJigyoNendo,")
        sql.Append("         '' As NkyJigyoNendo,")
        sql.Append("         '' As SzkJigyoNendo,")
        ' The raw values are returned next to the display columns, so the original HojinKojinKbn,
        ' BackupDrive and dates remain available alongside the labels.
        sql.Append("         MAIN.DataHistoryID,")
        sql.Append("         MAIN.FromJigyoNendo,")
        sql.Append("         MAIN.ToJigyoNendo,")
        sql.Append("         MAIN.HojinKojinKbn,")
        sql.Append("         MAIN.BackupDrive,")
        sql.Append("         MAIN.BRUpdate,")
        sql.Append("         MAIN.BRKbn,")
        ' Each subsystem's period is exposed as a From/To pair named after its join alias. A
        ' subsystem with no row for the history yields NULL in both columns.
        sql.Append("         ZAI.FromJigyoNendo As ZaiFromJigyoNendo, ")
        sql.Append("         ZAI.ToJigyoNendo As ZaiToJigyoNendo, ")
        sql.Append("         GSK.FromJigyoNendo As GskFromJigyoNendo, ")
        sql.Append("         GSK.ToJigyoNendo As GskToJigyoNendo, ")
        sql.Append("         HTS.FromJigyoNendo As HtsFromJigyoNendo, ")
        sql.Append("         HTS.ToJigyoNendo As HtsToJigyoNendo,")
        sql.Append("         KUS.FromJigyoNendo As KusFromJigyoNendo, ")
        sql.Append("         KUS.ToJigyoNendo As KusToJigyoNendo, ")
        sql.Append("         JGS.FromJigyoNendo As JgsFromJigyoNendo, ")
        sql.Append("         JGS.ToJigyoNendo As JgsToJigyoNendo, ")
        sql.Append("         HTT.FromJigyoNendo As HttFromJigyoNendo, ")
        sql.Append("         HTT.ToJigyoNendo As HttToJigyoNendo, ")
        sql.Append("         KOJ.FromJigyoNendo As KojFromJigyoNendo, ")
        sql.Append("         KOJ.ToJigyoNendo As KojToJigyoNendo, ")
        sql.Append("         KKT.FromJigyoNendo As KktFromJigyoNendo, ")
        sql.Append("         KKT.ToJigyoNendo As KktToJigyoNendo, ")
        sql.Append("         SHZ.FromJigyoNendo As ShzFromJigyoNendo, ")
        sql.Append("         SHZ.ToJigyoNendo As ShzToJigyoNendo, ")
        sql.Append("         NEN.FromJigyoNendo As NenFromJigyoNendo, ")
        sql.Append("         NEN.ToJigyoNendo As NenToJigyoNendo, ")
        sql.Append("         HCS.FromJigyoNendo As HcsFromJigyoNendo, ")
        sql.Append("         HCS.ToJigyoNendo As HcsToJigyoNendo, ")
        sql.Append("         NKY.FromJigyoNendo As NkyFromJigyoNendo, ")
        sql.Append("         NKY.ToJigyoNendo As NkyToJigyoNendo, ")
        sql.Append("         SZK.FromJigyoNendo As SzkFromJigyoNendo, ")
        sql.Append("         SZK.ToJigyoNendo As SzkToJigyoNendo")
        sql.Append(" FROM")
        ' maxRow is written into the SQL text as a number, not passed as a parameter.
        sql.Append(" (SELECT  TOP ")
        sql.Append(maxRow)
        sql.Append("         M.DataHistoryID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         M.KomonsakiID, ")
        sql.Append("         M.KomonsakiName, ")
        sql.Append("         M.FromJigyoNendo, ")
        sql.Append("         M.ToJigyoNendo, ")
        sql.Append("         M.HojinKojinKbn, ")
        sql.Append("         M.BRUpdate, ")
        sql.Append("         M.BackupDrive, ")
        sql.Append("         M.BackupDriveKind, ")
        sql.Append("         M.JimushoID")
        sql.Append(" FROM")
        ' currentRow is also written into the text. The inner TOP ordered by BRUpdate ASC and the
        ' outer TOP ordered DESC together select the page window.
        sql.Append(" (SELECT TOP ")
        sql.Append(currentRow)
        sql.Append("         M.DataHistoryID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         M.KomonsakiID, ")
        sql.Append("         M.KomonsakiName, ")
        sql.Append("         M.FromJigyoNendo, ")
        sql.Append("         M.ToJigyoNendo, ")
        sql.Append("         M.HojinKojinKbn, ")
        sql.Append("         M.BRUpdate, ")
        sql.Append("         M.BackupDrive, ")
        sql.Append("         M.BackupDriveKind, ")
        sql.Append("         M.JimushoID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M,")
        sql.Append("         (SELECT")
        sql.Append("                 S.JimushoID,")
        sql.Append("                 S.DataHistoryID")
        sql.Append("             FROM")
        sql.Append("                 T_CmmBackupSubSystemDataHistory S")
        sql.Append("             GROUP BY")
        sql.Append("                 S.JimushoID,")
        sql.Append("                 S.DataHistoryID) S")
        sql.Append("     WHERE ")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND M.JimushoID = @jimushoid ")
        sql.Append("     AND M.BRKbn = @BRKbn ")
        ' Same filter text as the count query, so the window is taken from the same filtered set
        ' that was counted.
        sql.Append(GetWhereCondition(hojinKojinSelect, deviceSelect, fromJigyoNendo))
        ' The inner order is ascending so that TOP currentRow takes the oldest rows up to the end
        ' of this page.
        sql.Append("     ORDER BY M.BRUpdate ASC) M")
        ' The outer order is descending so that TOP maxRow keeps the newest of those rows.
        sql.Append(" ORDER BY M.BRUpdate DESC) MAIN")
        ' Each left join pairs parent and subsystem rows for one SubSystemID. A history without
        ' that subsystem still appears. If a subsystem has more than one row for a history, the
        ' main row repeats once per match.
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM ")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Zai') ZAI ")
        sql.Append(" ON  MAIN.DataHistoryID = ZAI.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = ZAI.JimushoID ")
        ' The join also matches BRKbn, taken from the parent row inside the subquery, so only the
        ' same history's subsystem data is attached.
        sql.Append(" AND MAIN.BRKbn = ZAI.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Gsk') GSK ")
        sql.Append(" ON MAIN.DataHistoryID = GSK.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = GSK.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = GSK.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Hts') HTS ")
        sql.Append(" ON  MAIN.DataHistoryID = HTS.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = HTS.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = HTS.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Kus') KUS ")
        sql.Append(" ON  MAIN.DataHistoryID = KUS.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = KUS.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = KUS.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Jgs') JGS ")
        sql.Append(" ON  MAIN.DataHistoryID = JGS.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = JGS.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = JGS.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Htt') HTT ")
        sql.Append(" ON  MAIN.DataHistoryID = HTT.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = HTT.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = HTT.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Koj') KOJ ")
        sql.Append(" ON  MAIN.DataHistoryID = KOJ.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = KOJ.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = KOJ.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Kkt') KKT ")
        sql.Append(" ON  MAIN.DataHistoryID = KKT.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = KKT.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = KKT.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID,")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Shz') SHZ ")
        sql.Append(" ON  MAIN.DataHistoryID = SHZ.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = SHZ.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = SHZ.BRKbn")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Nen') NEN ")
        sql.Append(" ON MAIN.DataHistoryID = NEN.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = NEN.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = NEN.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID, ")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Hcs') HCS ")
        sql.Append(" ON MAIN.DataHistoryID = HCS.DataHistoryID")
        sql.Append(" AND MAIN.JimushoID = HCS.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = HCS.BRKbn ")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID,")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Nky') NKY ")
        sql.Append(" ON  MAIN.DataHistoryID = NKY.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = NKY.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = NKY.BRKbn")
        sql.Append(" LEFT OUTER JOIN")
        sql.Append(" (SELECT M.DataHistoryID,")
        sql.Append("         M.JimushoID, ")
        sql.Append("         M.BRKbn, ")
        sql.Append("         S.FromJigyoNendo, ")
        sql.Append("         S.ToJigyoNendo, ")
        sql.Append("         S.SubSystemID")
        sql.Append("     FROM")
        sql.Append("         T_CmmBackupDataHistory M, ")
        sql.Append("         T_CmmBackupSubSystemDataHistory S")
        sql.Append("     WHERE")
        sql.Append("         M.JimushoID = S.JimushoID ")
        sql.Append("     AND M.DataHistoryID = S.DataHistoryID ")
        sql.Append("     AND S.SubSystemID = 'Szk') SZK ")
        sql.Append(" ON  MAIN.DataHistoryID = SZK.DataHistoryID ")
        sql.Append(" AND MAIN.JimushoID = SZK.JimushoID ")
        sql.Append(" AND MAIN.BRKbn = SZK.BRKbn")
        ' The window is re-sorted newest first, because the joins do not preserve the inner
        ' ordering.
        sql.Append(" ORDER BY")
        sql.Append("     MAIN.BRUpdate DESC")

        Dim sSql As String = sql.ToString

        'パラメータの設定
        params.Add("@jimushoid", User.JimushoID)
        params.Add("@BRKbn", BRKbn)
        params.Add("@hojinKojinSelect", hojinKojinSelect)
        params.Add("@fromJigyoNendo", fromJigyoNendo)
        params.Add("@deviceSelect", deviceSelect)
        ' Only execution is guarded. Failures propagate to the caller after the parameter
        ' reference is left set.
        Try
            If con Is Nothing Then
                CmmDataList.CmmDataListHistoryDs = ExecSelect(sSql, params, AddressOf CmmDataListHistoryRowConverter, DataVersion)
            Else
                CmmDataList.CmmDataListHistoryDs = ExecSelect(con, trans, sSql, params, AddressOf CmmDataListHistoryRowConverter, DataVersion)
            End If
        Catch oExcept As SqlClient.SqlException
            Throw oExcept
        Catch oExcept As Exception
            Throw oExcept
        End Try

        params = Nothing
        Return CmmDataList

    End Function

    ''' <summary>
    ''' WhereConditionクを取得
    ''' </summary>
    ''' <param name="hojinKojinSelect">hojinKojinSelect</param>
    ''' <param name="deviceSelect">deviceSelect</param>
    ''' <param name="fromJigyoNendo">fromJigyoNendo</param>
    ''' <returns>Object</returns>
    ''' <remarks></remarks>
    Private Function GetWhereCondition(ByVal hojinKojinSelect As String, ByVal deviceSelect As String, ByVal fromJigyoNendo As String)
        ' Builds extra AND conditions on alias M, for appending after a WHERE clause that already
        ' exists. An empty argument skips its filter, and an argument passed as Nothing throws on
        ' Length. The function has no declared return type, so it returns an Object holding the
        ' string, which callers append.
        Dim sql As New StringBuilder
        ' The column is left unqualified, which works in both callers because their grouped S
        ' subquery has no HojinKojinKbn column.
        If Not hojinKojinSelect.Length = 0 Then
            sql.Append(" AND HojinKojinKbn = @hojinKojinSelect")
        End If
        If Not fromJigyoNendo.Length = 0 Then
            ' The value "-1" asks for the latest period of each client (KomonsakiID). Any other
            ' non-empty value is treated as a year.
            If fromJigyoNendo.Equals("-1") Then
                sql.Append(" AND M.DataHistoryID IN (SELECT M.DataHistoryID")
                sql.Append("     FROM")
                sql.Append("         T_CmmBackupDataHistory M INNER JOIN")
                sql.Append("         (SELECT M.JimushoID,M.BRKbn,M.KomonsakiID,")
                ' The correlated subquery takes, for this office, client and @BRKbn, the maximum
                ' adjusted start date over every parent row, whether or not it has subsystem rows.
                sql.Append("                 (SELECT MAX(BDH2.FromJigyoDate) FROM ")
                sql.Append("                         (SELECT BDH1.JimushoID,BDH1.BRKbn,BDH1.KomonsakiID,BDH1.DataHistoryID,")
                ' Uses the same adjustment as GetJigyoNendo, but keeps a date. For example,
                ' 2021-04-01 to 2021-09-30 with HojinKojinKbn 0 gives 2020-04-01.
                sql.Append("                                 CASE WHEN BDH1.HojinKojinKbn = 0 AND YEAR(BDH1.FromJigyoNendo) = YEAR(BDH1.ToJigyoNendo) AND (MONTH(BDH1.ToJigyoNendo) <> 12 OR DAY(BDH1.ToJigyoNendo) <> 31) ")
                sql.Append("                                      THEN DATEADD(year, -1, BDH1.FromJigyoNendo) ")
                sql.Append("                                      ELSE BDH1.FromJigyoNendo ")
                sql.Append("                                 END AS FromJigyoDate ")
                sql.Append("                             FROM T_CmmBackupDataHistory as BDH1")
                sql.Append("                          ) BDH2")
                sql.Append("                     WHERE BDH2.JimushoID = M.JimushoID AND ")
                sql.Append("                           BDH2.KomonsakiID = M.KomonsakiID AND ")
                sql.Append("                           BDH2.BRKbn = @BRKbn ")
                sql.Append("                     GROUP BY  BDH2.JimushoID, BDH2.BRKbn, BDH2.KomonsakiID")
                sql.Append("                  ) AS FromNendo ")
                sql.Append("             FROM")
                sql.Append("                 T_CmmBackupDataHistory M,")
                sql.Append("                 (SELECT")
                sql.Append("                         S.JimushoID,")
                sql.Append("                         S.DataHistoryID")
                sql.Append("                     FROM")
                sql.Append("                         T_CmmBackupSubSystemDataHistory S")
                sql.Append("                     GROUP BY")
                sql.Append("                         S.JimushoID,")
                sql.Append("                         S.DataHistoryID) S")
                sql.Append("             WHERE ")
                sql.Append("                     M.JimushoID = S.JimushoID ")
                sql.Append("                 AND M.DataHistoryID = S.DataHistoryID ")
                sql.Append("                 AND M.JimushoID = @jimushoid ")
                sql.Append("                 AND M.BRKbn = @BRKbn ")
                ' One SUB row is produced per office, BRKbn and client, carrying that client's
                ' latest adjusted start date as FromNendo.
                sql.Append("             GROUP BY  M.JimushoID,M.BRKbn,M.KomonsakiID")
                sql.Append("         ) SUB ON  M.JimushoID = SUB.JimushoID")
                sql.Append("               AND M.BRKbn = SUB.BRKbn")
                sql.Append("               AND M.KomonsakiID = SUB.KomonsakiID")
                sql.Append(" AND ")
                sql.Append("(")
                sql.Append(" (")
                ' Rows that met the adjustment rule match when their start date minus one year
                ' equals FromNendo.
                sql.Append("  (M.HojinKojinKbn = 0 AND YEAR(M.FromJigyoNendo) = YEAR(M.ToJigyoNendo) AND (MONTH(M.ToJigyoNendo) <> 12 OR DAY(M.ToJigyoNendo) <> 31)) AND ")
                sql.Append("  (DATEADD(year, -1, M.FromJigyoNendo) = SUB.FromNendo)")
                sql.Append(" )")
                sql.Append(" OR ")
                sql.Append(" (")
                ' Other rows match on their unadjusted start date. A row with HojinKojinKbn 2
                ' whose period falls within one year and does not end on 31 December meets neither
                ' branch, so it is left out.
                sql.Append("  (M.HojinKojinKbn = 1 OR YEAR(M.FromJigyoNendo) <> YEAR(M.ToJigyoNendo) OR (MONTH(M.ToJigyoNendo) = 12 AND DAY(M.ToJigyoNendo) = 31)) AND")
                sql.Append("  (M.FromJigyoNendo = SUB.FromNendo)")
                sql.Append(" )")
                sql.Append(")")
                sql.Append(")")

            Else
                ' Year filter. The caller's text gets '/01/01' and '/12/31' appended, so a value
                ' such as '2020' gives the range 2020/01/01 to 2020/12/31, both ends included.
                sql.Append(" AND ")
                sql.Append("(")
                sql.Append(" (")
                sql.Append("  (M.HojinKojinKbn = 0 AND YEAR(M.FromJigyoNendo) = YEAR(M.ToJigyoNendo) AND (MONTH(M.ToJigyoNendo) <> 12 OR DAY(M.ToJigyoNendo) <> 31)) AND ")
                ' An adjusted row is placed by its start date minus one year. A 2021-04-01 start
                ' within one year, not ending on 31 December, is therefore listed under 2020.
                sql.Append("  (DATEADD(year, -1, M.FromJigyoNendo)  >= @fromJigyoNendo + '/01/01' AND DATEADD(year, -1, M.FromJigyoNendo)  <= @fromJigyoNendo + '/12/31')")
                sql.Append(" )")
                sql.Append(" OR ")
                sql.Append(" (")
                sql.Append("  (M.HojinKojinKbn = 1 OR YEAR(M.FromJigyoNendo) <> YEAR(M.ToJigyoNendo) OR (MONTH(M.ToJigyoNendo) = 12 AND DAY(M.ToJigyoNendo) = 31)) AND")
                sql.Append("  (M.FromJigyoNendo >= @fromJigyoNendo + '/01/01' AND M.FromJigyoNendo <= @fromJigyoNendo + '/12/31')")
                sql.Append(" )")
                sql.Append(")")
            End If
        End If

        ' Filters on the stored BackupDriveKind, not on the display text built in the list query.
        If Not deviceSelect.Length = 0 Then
            sql.Append(" AND BackupDriveKind = @deviceSelect")
        End If
        Return sql.ToString
    End Function

#End Region


#End Region
    ''' <summary>
    ''' DriveKind変換する
    ''' </summary>
    ''' <param name="userContext">UserContextData</param>
    ''' <remarks></remarks>
    Public Sub ConvertDriveKind(ByVal userContext As UserContextData)
        ' Renames the office's old BackupDriveKind label to the new label on every matching parent
        ' history row, within its own committed transaction.
        Dim sql As New StringBuilder
        Dim params As New ParameterCollection
        Dim con As SqlClient.SqlConnection = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing

        Try
            sql.Append("UPDATE T_CmmBackupDataHistory SET ")
            sql.Append("BackupDriveKind = @BackupDriveKind ")
            ' Only rows of this office whose kind equals the old label change. Running the method
            ' again finds no rows and changes nothing.
            sql.Append("WHERE JimushoID = @JimushoID AND BackupDriveKind = @LastBackupDriveKind")

            params.Add("@JimushoID", userContext.JimushoID)
            params.Add("@BackupDriveKind", "データお預かり所")
            params.Add("@LastBackupDriveKind", "広場データお預かり所")

            ' Opens a connection by the name Pap05LogDB, not the caller's connection, so this
            ' update is independent of any outer transaction.
            con = Connection.Create("Pap05LogDB")
            con.Open()
            trans = con.BeginTransaction

            ' Passes 0 as the data version argument.
            Me.ExecUpdate(con, trans, sql.ToString, params, 0)

            ' The commit comes before Close. Closing first would lose the uncommitted update.
            trans.Commit()
            con.Close()

        Catch ex As Exception
            ' The rollback is attempted only if the transaction was started. A failure while
            ' opening the connection has no transaction to roll back.
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            Throw ex
        Finally
            ' Disposal runs on both success and failure. The connection is disposed before the
            ' transaction object.
            If con IsNot Nothing Then
                con.Dispose()
            End If
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
            ' Clears the collection after use. On the success path the connection is already
            ' closed by this point.
            params.Clear()
        End Try
    End Sub

End Class
