' Runs the SQL for backup bookkeeping. It reads whole tables for export, deletes and inserts the
' rows of an imported DataTable, and records, lists, counts and removes backup history headers
' with their per-subsystem detail rows. Every public method takes optional con and trans: when con
' is Nothing the DacBase overload without them is called, and otherwise the statement runs on the
' caller's connection and transaction, so a caller can group several of these calls in one
' transaction. Results come back inside a CmmDataListProgressData, whose DataSets each start from
' a small converter function that only adds a named table. Export first checks the table and its
' JimushoID column through sp_tables and sp_columns on connections of their own, outside any
' transaction the caller passed.
Imports System.Data.SqlClient
Imports System.Text

Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Library
Imports Jalnorex.Ixvorio.Framework.BusinessLogic

''' <summary>
''' クラス名：CmmDataListProgressDac
''' </summary>
''' <remarks>CmmDataListProgressDacの説明 
''' <para>作成情報：2011/02/22</para>
''' <para>改訂情報：</para>
''' </remarks>
<ClassVersion("10.2.0")> _
Public Class CmmDataListProgressDac
    Inherits DacBase

#Region "UpdateHistory"
    ''' <summary>
    ''' Joins each history header with its per-subsystem rows, so a header with no subsystem row is
    ''' not returned and a header with three subsystem rows comes back as three rows. FromJigyoNendo
    ''' and ToJigyoNendo appear twice in the result, first from the header and then from the
    ''' subsystem row.
    ''' </summary>
    Private Const SQL_SELECT_CMMBACKUPDATAHISTORY As String = _
    "select        M.DataHistoryID " & _
    "     ,M.BRKbn " & _
    "      ,M.KomonsakiID " & _
    "      ,M.KomonsakiName " & _
    "      ,M.FromJigyoNendo " & _
    "      ,M.ToJigyoNendo " & _
    "      ,M.HojinKojinKbn " & _
    "      ,M.BRUpdate " & _
    "      ,M.BackupDrive " & _
    "      ,M.BackupDriveKind " & _
    "      ,S.FromJigyoNendo " & _
    "      ,S.ToJigyoNendo " & _
    "      ,S.SubSystemID " & _
    " from T_CmmBackupDataHistory M, " & _
    "      T_CmmBackupSubSystemDataHistory S" & _
    " where M.JimushoID = S.JimushoID" & _
    "   and M.DataHistoryID = S.DataHistoryID" & _
    "   and M.JimushoID = @JimushoID" & _
    "   and M.BRKbn = @BRKbn" & _
    "   order by M.DataHistoryID"

    ''' <summary>
    ''' Removes only the header row; DeleteCmmDataListHistory runs the subsystem delete right after
    ''' it with the same parameter collection.
    ''' </summary>
    Private Const SQL_DELETE_CMMBACKUPDATAHISTORY As String = _
    "Delete T_CmmBackupDataHistory " & _
    " where jimushoid = @jimushoid " & _
    "   and DataHistoryID = @DataHistoryID" & _
    "   and BRKbn = @BRKbn"

    ''' <summary>
    ''' Has no BRKbn condition, so it removes every subsystem row for that office and history ID
    ''' whatever BRKbn the header had.
    ''' </summary>
    Private Const SQL_DELETE_CMMBACKUPSUBSYSTEMDATAHISTORY As String = _
    "Delete T_CmmBackupSubSystemDataHistory " & _
    " where jimushoid = @jimushoid " & _
    "   and DataHistoryID = @DataHistoryID"

#End Region

#Region "バックアップ履歴情報"
    ''' <summary>
    ''' Counts every history row in the table for all offices, since the statement has no where
    ''' clause.
    ''' </summary>
    Private Const SQL_COUNT_BACKUPDATAHISTORY As String = _
"SELECT COUNT(*) FROM T_CmmBackupDataHistory"
#End Region

#Region "バックアップ履歴削除対象取得"
    ''' <summary>
    ''' Returns the row or rows holding the earliest BRUpdate across all offices; rows tied on that
    ''' time all come back, and an empty table returns no rows because MIN yields NULL and the
    ''' comparison never matches.
    ''' </summary>
    Private Const SQL_SELECT_BACKUPDATAHISTORY As String = _
"SELECT " & _
"    b1.JimushoID " & _
"   ,b1.DataHistoryID " & _
"   ,b1.BRKbn" & _
" FROM T_CmmBackupDataHistory b1" & _
" WHERE " & _
"    b1.BRUpdate = (SELECT MIN(b2.BRUpdate)" & _
"                    FROM T_CmmBackupDataHistory b2)"
#End Region

#Region "バックアップ履歴"
    ''' <summary>
    ''' BRUpdate and LastUpdateTime take the database server's clock through getdate(), not a value
    ''' supplied by the caller.
    ''' </summary>
    Private Const SQL_INSERT_BACKUPDATAHISTORY As String = _
"INSERT T_CmmBackupDataHistory (" & _
"     JimushoID" & _
"    ,DataHistoryID" & _
"    ,BRKbn" & _
"    ,KomonsakiID" & _
"    ,KomonsakiName" & _
"    ,FromJigyoNendo" & _
"    ,ToJigyoNendo" & _
"    ,HojinKojinKbn" & _
"    ,BRUpdate" & _
"    ,BackupDrive" & _
"    ,BackupDriveKind" & _
"    ,LastUpdateUserID" & _
"    ,LastUpdateTime)" & _
"VALUES(" & _
"     @JimushoID" & _
"    ,@DataHistoryID" & _
"    ,@BRKbn" & _
"    ,@KomonsakiID" & _
"    ,@KomonsakiName" & _
"    ,@FromJigyoNendo" & _
"    ,@ToJigyoNendo" & _
"    ,@HojinKojinKbn" & _
"    ,getdate()" & _
"    ,@BackupDrive" & _
"    ,@BackupDriveKind" & _
"    ,@LastUpdateUserID" & _
"    ,getdate())"

#End Region

#Region "システム別履歴情報"
    Private Const SQL_INSERT_BACKUPSUBSYSTEMDATAHISTORY As String = _
"INSERT T_CmmBackupSubSystemDataHistory (" & _
"     JimushoID" & _
"    ,DataHistoryID" & _
"    ,SubSystemDataHistoryID" & _
"    ,SubSystemID" & _
"    ,FromJigyoNendo" & _
"    ,ToJigyoNendo" & _
"    ,LastUpdateUserID" & _
"    ,LastUpdateTime)" & _
"VALUES(" & _
"     @JimushoID" & _
"    ,@DataHistoryID" & _
"    ,@SubSystemDataHistoryID" & _
"    ,@SubSystemID" & _
"    ,@FromJigyoNendo" & _
"    ,@ToJigyoNendo" & _
"    ,@LastUpdateUserID" & _
"    ,@LastUpdateTime)"

#End Region

#Region "エクスポート"
    ''' <summary>
    ''' Deliberately ends at FROM; GetExportData appends the table name straight after it.
    ''' </summary>
    Private Const SQL_SELECT_ExportData As String = _
"SELECT *  " & _
"FROM "

    ''' <summary>
    ''' A where clause with no verb of its own; DeleteImportData appends it after the delete and
    ''' table name when TypeNumber is 0.
    ''' </summary>
    Private Const SQL_DELETE_IMPORTDATACONTROL As String = _
    " where jimushoid = @jimushoid " & _
    "   and naibuid = @naibuid "

#End Region

    ''' <summary>
    ''' GetExportData Method
    ''' </summary>
    ''' <returns> Success; CmmDataListProgressData; Err CmmDataListProgressData.Resultdata.code <>0 </returns>
    ''' <remarks>
    ''' 作成情報：2011/02/22  <br/>
    ''' </remarks>
    Public Function GetExportData(ByVal NaibuID() As String, ByVal JimushoID As String, ByVal TableName As String, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListProgressData

        Dim ret As New CmmDataListProgressData
        Dim ParaCollection As New DacBase.ParameterCollection
        Dim Sqlstring As String
        Dim ChkField As Boolean
        Dim count As Integer

        ' CheckTable asks sp_tables for the name; when nothing matches, the method returns at once
        ' with Code 9 and no DataSet, before any SQL is built.
        If CheckTable(TableName) = False Then
            ret.Code = 9
            Return ret
        End If

        ' The table name is appended exactly as given, without brackets, once CheckTable has found
        ' it.
        Sqlstring = SQL_SELECT_ExportData & TableName
        ' The office filter is added only when the table really has a JimushoID column, and that
        ' same flag decides whether the NaibuID filter opens with where or with AND.
        ChkField = PrvFuncExistField(TableName, "JimushoID")
        If ChkField = True Then
            Sqlstring += " where jimushoid = @jimushoid "
            ParaCollection.Add("@JimushoID", JimushoID)
        End If
        ' The NaibuID filter depends on the first element: if NaibuID(0) is blank the whole array
        ' is ignored, and the array must hold at least one element because NaibuID(0) is read
        ' before the loop.
        If NaibuID IsNot Nothing Then
            If Trim(NaibuID(0)) <> "" Then
                If ChkField = False Then
                    Sqlstring += " where NaibuId IN("
                Else
                    Sqlstring += " AND NaibuId IN("
                End If

                ' Each ID gets its own numbered parameter. Example: {"A","B"} on a table with
                ' JimushoID produces where jimushoid = @jimushoid  AND NaibuId
                ' IN(@NaibuID0,@NaibuID1).
                For count = 0 To NaibuID.Length - 1
                    ParaCollection.Add("@NaibuID" & count.ToString, NaibuID(count))
                    If count = NaibuID.Length - 1 Then
                        Sqlstring = Sqlstring & "@NaibuID" & count.ToString & ")"
                    Else
                        Sqlstring = Sqlstring & "@NaibuID" & count.ToString & ","
                    End If
                Next
            End If
        End If

        Try
            If con Is Nothing Then
                ret.CmmExportDataDS = ExecSelect(Sqlstring, ParaCollection, AddressOf ExportDataConverter, DataVersion)
            Else
                ret.CmmExportDataDS = ExecSelect(con, trans, Sqlstring, ParaCollection, AddressOf ExportDataConverter, DataVersion)
            End If
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return ret

    End Function

    ''' <summary>
    ''' Reports whether sp_tables returns any row for the trimmed name. It uses a fresh connection
    ''' from the server configuration rather than any connection the caller holds, and Finally
    ''' closes and disposes that connection on both the normal and the exception path.
    ''' </summary>
    Private Function CheckTable(ByVal ArgStrTable As String) As Boolean
        'Step.1 コネクションの設定

        Dim myConnection As New SqlConnection(ServerConfiguration.Instance.ConnectionString("Pap05DB"))

        'Step.2 コマンド定義
        Dim myCommand As New SqlCommand ' ストアドプロシージャを扱うコマンドオブジェクトの生成 
        Try
            myCommand.Connection = myConnection ' コマンドオブジェクトのコネクション設定
            myCommand.CommandText = "sp_tables" ' ストアド名設定
            myCommand.Parameters.Add("@table_name", Trim(ArgStrTable)) ' パラメータの設定

            myCommand.CommandType = CommandType.StoredProcedure ' コマンドオブジェクトをストアド指定で使う

            'Step.3 実行

            myConnection.Open()

            Dim reader As SqlDataReader = myCommand.ExecuteReader()

            Dim ret As Boolean = False
            If reader.HasRows = True Then

                ret = True
            Else

                ret = False
            End If


            Return ret

        Catch ex As Exception
            Throw ex
        Finally
            If myConnection IsNot Nothing Then
                myConnection.Close()
                myConnection.Dispose()
            End If
        End Try


    End Function

    ''' <summary>
    ''' Walks the sp_columns result for the table and returns True at the first column whose trimmed
    ''' name equals the trimmed field name. A table without that column, or a name sp_columns
    ''' returns nothing for, gives False.
    ''' </summary>
    Private Function PrvFuncExistField(ByVal ArgStrTable As String, ByVal ArgStrField As String) As Boolean
        'Step.1 コネクションの設定
        Dim myConnection As New SqlConnection(ServerConfiguration.Instance.ConnectionString("Pap05DB"))
        'Step.2 コマンド定義
        Dim myCommand As New SqlCommand ' ストアドプロシージャを扱うコマンドオブジェクトの生成 
        Try
            myCommand.Connection = myConnection ' コマンドオブジェクトのコネクション設定
            myCommand.CommandText = "sp_columns" ' ストアド名設定
            myCommand.Parameters.Add("@table_name", Trim(ArgStrTable)) ' パラメータの設定
            myCommand.CommandType = CommandType.StoredProcedure ' コマンドオブジェクトをストアド指定で使う 
            'Step.3 実行
            myConnection.Open()
            Dim reader As SqlDataReader = myCommand.ExecuteReader()
            While reader.Read()
                If Trim(ArgStrField) = Trim(reader("COLUMN_NAME")) Then
                    myConnection.Close()
                    Return True
                End If
            End While
            Return False
        Catch ex As Exception
            Throw ex
        Finally
            If myConnection IsNot Nothing Then
                myConnection.Close()
                myConnection.Dispose()
            End If
        End Try


    End Function

    ''' <summary>
    ''' ImportDataの中でもIUD関連はTypeNumberで判定する
    ''' </summary>
    ''' <param name="ImportData">インポートするデータ</param>
    ''' <param name="TypeNumber">処理内容）D:0 I:1</param>
    ''' <returns>成功（0）</returns>
    ''' <remarks>データのインポート処理 
    ''' <para>作成情報：2011/02/22</para>
    ''' </remarks>
    Public Function DeleteImportData(ByVal ImportData As DataTable, ByVal TypeNumber As Integer, _
                         Optional ByVal con As SqlConnection = Nothing, _
                         Optional ByVal trans As SqlTransaction = Nothing, _
                         Optional ByVal DataVersion As Integer = Nothing) As Integer

        'SQL
        Dim Sqlstring As String
        'パラメータセット
        Dim ParaCollection As New DacBase.ParameterCollection
        'カウント
        Dim count As Integer

        '文字列の定義
        Sqlstring = " delete "
        ' The table name is bracketed part by part, so dbo.T_Data becomes [dbo].[T_Data].
        Sqlstring += QuoteTableName(ImportData.TableName)


        ' Only TypeNumber 0 adds the where clause and its two parameters; any other value leaves
        ' the statement as a delete with no condition.
        If TypeNumber = 0 Then
            Sqlstring += SQL_DELETE_IMPORTDATACONTROL
            ParaCollection.Add("@JimushoID")
            ParaCollection.Add("@NaibuID")

        End If

        Try
            '行ループ
            For count = 0 To ImportData.Rows.Count - 1

                ' Each row supplies its own JimushoID and NaibuID, so ImportData needs both
                ' columns when TypeNumber is 0. One delete runs per row, reusing the same two
                ' parameters.
                If TypeNumber = 0 Then

                    ParaCollection.Item("@JimushoID").Value = ImportData.Rows(count).Item("JimushoID")
                    ParaCollection.Item("@NaibuID").Value = ImportData.Rows(count).Item("NaibuID")

                End If


                ' The delete goes through ExecSelect and its returned DataSet is not kept; the
                ' method returns 0 whenever no exception is thrown.
                If con Is Nothing Then
                    ExecSelect(Sqlstring, ParaCollection, AddressOf ExportDataConverter, DataVersion)
                Else
                    ExecSelect(con, trans, Sqlstring, ParaCollection, AddressOf ExportDataConverter, DataVersion)

                End If

            Next

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' ImportDataの中でもIUD関連はTypeNumberで判定する
    ''' </summary>
    ''' <param name="ImportData">インポートするデータ</param>
    ''' <returns>インサート処理が成功した場合（0）</returns>
    ''' <remarks>データのインポート処理 
    ''' <para>作成情報：2011/02/22</para>
    ''' </remarks>
    Public Function InsertImportData(ByVal ImportData As DataTable, _
Optional ByVal con As SqlConnection = Nothing, _
Optional ByVal trans As SqlTransaction = Nothing, _
Optional ByVal DataVersion As Integer = Nothing) As Integer

        'SQL
        Dim Sqlstring As String
        'パラメータセット
        Dim ParaCollection As New DacBase.ParameterCollection
        'カウント
        Dim count As Integer
        Dim subcount As Integer

        ' The statement is built from the column count, so an empty DataTable inserts nothing.
        Sqlstring = " insert "
        Sqlstring += QuoteTableName(ImportData.TableName)
        Sqlstring += "("
        ' RowVersion is left out of the column list, and the names are bracketed through
        ' QuoteName.
        For subcount = 0 To ImportData.Columns.Count - 1
            If ImportData.Columns(subcount).ColumnName = "RowVersion" Then
                Continue For
            End If
            Sqlstring += QuoteName(ImportData.Columns(subcount).ColumnName)
            If subcount <> ImportData.Columns.Count - 1 Then
                Sqlstring += ","
            End If
        Next
        Sqlstring += ")VALUES("
        ' Parameters are named by column ordinal rather than by position in the list, and the last
        ' column gets getdate() instead of a parameter. Example: columns A, B and LastUpdateTime
        ' give insert [T]([A],[B],[LastUpdateTime])VALUES(@P0,@P1,getdate()).
        For subcount = 0 To ImportData.Columns.Count - 1
            If ImportData.Columns(subcount).ColumnName = "RowVersion" Then
                Continue For
            End If
            If subcount = ImportData.Columns.Count - 1 Then
                Sqlstring += "getdate())"
            Else
                Sqlstring += "@P" & subcount.ToString
                Sqlstring += ","
                ParaCollection.Add("@P" & subcount.ToString)
            End If
        Next
        Try

            '行ループ
            For count = 0 To ImportData.Rows.Count - 1
                '列ループ
                For subcount = 0 To ImportData.Rows(count).ItemArray.Length - 2
                    If ImportData.Columns(subcount).ColumnName = "RowVersion" Then
                        Continue For
                    End If
                    ' The column loop above stops one short of the last column to match the
                    ' getdate() slot, and it copies each row's values into the shared parameters
                    ' before that row's insert runs.
                    ParaCollection.Item("@P" & subcount.ToString).Value = ImportData.Rows(count).Item(subcount)
                Next

                If con Is Nothing Then
                    ExecSelect(Sqlstring, ParaCollection, AddressOf ExportDataConverter, DataVersion)
                Else
                    ExecSelect(con, trans, Sqlstring, ParaCollection, AddressOf ExportDataConverter, DataVersion)
                End If

            Next


        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return 0

    End Function

    ''' <summary>
    ''' Trims the name, doubles any closing bracket and wraps the result in brackets, so a]b becomes
    ''' [a]]b].
    ''' </summary>
    Private Function QuoteName(ByVal name As String) As String
        Return "[" & Trim(name).Replace("]", "]]") & "]"
    End Function

    Private Function QuoteTableName(ByVal name As String) As String
        ' Splits on dots before quoting each part, so a schema-qualified name keeps its dots
        ' outside the brackets; a dot inside a single name is split as well.
        Dim parts() As String = Trim(name).Split("."c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = QuoteName(parts(i))
        Next
        Return String.Join(".", parts)
    End Function

#Region "まとめ処理履歴情報取得"
    ''' <summary>
    ''' まとめ履歴情報を取得します。
    ''' </summary>
    ''' <param name="user">ユーザーコンテキストデータ</param>
    ''' <param name="BRKbn">個別or一括</param>
    ''' <param name="con">同一の接続オブジェクトを使用する場合は設定してください。</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/25</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function GetCmmDataListHistory(ByVal User As UserContextData, ByVal BRKbn As String, _
                                Optional ByVal con As SqlConnection = Nothing, _
                                Optional ByVal trans As SqlTransaction = Nothing, _
                                Optional ByVal DataVersion As Integer = Nothing) As CmmDataListProgressData

        Dim ret As New CmmDataListProgressData
        Dim pc As New DacBase.ParameterCollection
        Dim strSql As String

        strSql = SQL_SELECT_CMMBACKUPDATAHISTORY
        ' Filters by the user's office and the given BRKbn; the query returns the rows ordered by
        ' DataHistoryID.
        pc.Add("@jimushoid", User.JimushoID)
        pc.Add("@BRKbn", BRKbn)

        If con Is Nothing Then
            ret.CmmBackupDataHistoryDS = ExecSelect(strSql, pc, AddressOf CmmDataListHistoryRowConverter, DataVersion)
        Else
            ret.CmmBackupDataHistoryDS = ExecSelect(con, trans, strSql, pc, AddressOf CmmDataListHistoryRowConverter, DataVersion)
        End If

        pc = Nothing

        Return ret

    End Function

    ''' <summary>
    ''' Supplies the DataSet, holding one table named CmmDataListHistory, that ExecSelect receives
    ''' through AddressOf.
    ''' </summary>
    Private Function CmmDataListHistoryRowConverter() As DataSet
        Dim ds As New DataSet
        ds.Tables.Add("CmmDataListHistory")
        Return ds
    End Function
#End Region

#Region "まとめ処理履歴情報削除"
    ''' <summary>
    ''' まとめ履歴情報を削除します。
    ''' </summary>
    ''' <param name="User">ユーザーコンテキストデータ</param>
    ''' <param name="JimushoID">事務所ID</param>
    ''' <param name="DataHistoryID">データ精ID</param>
    ''' <param name="BRKbn">個別or一括</param>
    ''' <param name="con">同一の接続オブジェクトを使用する場合は設定してください。</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/25</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function DeleteCmmDataListHistory(ByVal User As UserContextData, ByVal JimushoID As String, ByVal DataHistoryID As Integer, ByVal BRKbn As String, _
                                             Optional ByVal con As SqlConnection = Nothing, _
                                             Optional ByVal trans As SqlTransaction = Nothing, _
                                             Optional ByVal DataVersion As Integer = Nothing) As Integer

        Dim pc As New DacBase.ParameterCollection
        Dim strSql As String
        Dim cnt As Integer

        ' A single collection serves both deletes; the subsystem delete text refers only to
        ' @jimushoid and @DataHistoryID.
        pc.Add("@JimushoID")
        pc.Add("@DataHistoryID")
        pc.Add("@BRKbn")

        cnt = 0
        Try
            pc.Item("@JimushoID").Value = JimushoID
            pc.Item("@DataHistoryID").Value = DataHistoryID
            pc.Item("@BRKbn").Value = BRKbn

            ' The header row is deleted before its subsystem rows. With con and trans given, both
            ' deletes run in the caller's transaction; otherwise each is a separate call.
            strSql = SQL_DELETE_CMMBACKUPDATAHISTORY
            If con Is Nothing Then
                cnt += ExecDelete(strSql, pc, DataVersion)
            Else
                cnt += ExecDelete(con, trans, strSql, pc, DataVersion)
            End If

            strSql = SQL_DELETE_CMMBACKUPSUBSYSTEMDATAHISTORY
            If con Is Nothing Then
                cnt += ExecDelete(strSql, pc, DataVersion)
            Else
                cnt += ExecDelete(con, trans, strSql, pc, DataVersion)
            End If

            ' The total of both deletes. Example: one header and three subsystem rows return 4.
            Return cnt

        Catch ex As SqlException
            pc = Nothing
            Throw ex
        Catch ex As Exception
            pc = Nothing
            Throw ex
        Finally
            pc = Nothing
        End Try

    End Function
#End Region

#Region "バックアップ履歴情報"
    ''' <summary>
    ''' バックアップ件数(履歴数)
    ''' </summary>
    ''' <param name="user">UserContextData結果</param>
    ''' <returns>バックアップ件数返却します。</returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/25</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function SelectBackupDataHistory(ByVal user As UserContextData, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListProgressData

        Dim param = New DacBase.ParameterCollection

        Dim ret As New CmmDataListProgressData
        Dim Sqlstring As String

        ' The count query returns one row with one value, which goes into the DataHistoryCnt
        ' table.
        Sqlstring = SQL_COUNT_BACKUPDATAHISTORY

        Try
            If con Is Nothing Then
                ret.CmmBackupDataHistoryDS = ExecSelect(Sqlstring, param, AddressOf BackupDataHistoryConverterCnt, DataVersion)
            Else
                ret.CmmBackupDataHistoryDS = ExecSelect(con, trans, Sqlstring, param, AddressOf BackupDataHistoryConverterCnt, DataVersion)
            End If
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' テーブル名設定
    ''' </summary>
    ''' <returns>データセット</returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/25</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Private Function BackupDataHistoryConverterCnt() As DataSet
        Dim ds As New DataSet
        'テーブル名追加
        ds.Tables.Add("DataHistoryCnt")
        Return ds
    End Function

#End Region

#Region "バックアップ履歴削除対象取得"
    ''' <summary>
    ''' 最古のデータ取得
    ''' </summary>
    ''' <param name="user">UserContextData結果</param>
    ''' <returns>バックアップ件数返却します。</returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/25</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function SelectBackupDataHistoryDel(ByVal user As UserContextData, Optional ByVal con As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = Nothing) As CmmDataListProgressData

        Dim param = New DacBase.ParameterCollection

        Dim ret As New CmmDataListProgressData
        Dim Sqlstring As String

        ' The result goes into CmmBackupDataHistoryDelDS, a DataSet separate from the one the
        ' history and count queries fill.
        Sqlstring = SQL_SELECT_BACKUPDATAHISTORY

        Try
            If con Is Nothing Then
                ret.CmmBackupDataHistoryDelDS = ExecSelect(Sqlstring, param, AddressOf BackupDataHistoryConverterDel, DataVersion)
            Else
                ret.CmmBackupDataHistoryDelDS = ExecSelect(con, trans, Sqlstring, param, AddressOf BackupDataHistoryConverterDel, DataVersion)
            End If
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' テーブル名設定
    ''' </summary>
    ''' <returns>データセット</returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/25</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Private Function BackupDataHistoryConverterDel() As DataSet
        Dim ds As New DataSet
        'テーブル名追加
        ds.Tables.Add("DataHistoryDelete")
        Return ds
    End Function

#End Region

#Region "バックアップ履歴の登録"
    ''' <summary>
    ''' バックアップ履歴を登録します。
    ''' </summary>
    ''' <param name="user">ユーザーコンテキストデータ</param>
    ''' <param name="naibuID">内部ID</param>
    ''' <param name="saiban">採番値</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/21</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function InsertBackupDataHistory(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal saiban As Integer, ByVal backupUpdateData() As String, _
                                            Optional ByVal con As SqlConnection = Nothing, _
                                            Optional ByVal trans As SqlTransaction = Nothing, _
                                            Optional ByVal dataVersion As Integer = Nothing) As Integer

        Dim strSql As String
        Dim cnt As Integer
        Dim pc As New DacBase.ParameterCollection

        strSql = SQL_INSERT_BACKUPDATAHISTORY

        pc.Add("@JimushoID")
        pc.Add("@DataHistoryID")
        pc.Add("@BRKbn")
        pc.Add("@KomonsakiID")
        pc.Add("@KomonsakiName")
        pc.Add("@FromJigyoNendo")
        pc.Add("@ToJigyoNendo")
        pc.Add("@HojinKojinKbn")
        pc.Add("@BackupDrive")
        pc.Add("@BackupDriveKind")
        pc.Add("@LastUpdateUserID")
        pc.Add("@LastUpdateTime")

        Try

            cnt = 0

            pc.Item("@JimushoID").Value = user.JimushoID
            ' The history ID is the caller's saiban value; nothing is numbered here.
            pc.Item("@DataHistoryID").Value = saiban
            ' backupUpdateData is read by fixed index: 0 BRKbn, 1 KomonsakiID, 2 KomonsakiName, 3
            ' and 4 the year range, 5 HojinKojinKbn, 7 BackupDrive and 8 BackupDriveKind. Index 6
            ' is not read, and the array needs at least nine elements.
            pc.Item("@BRKbn").Value = backupUpdateData(0)
            pc.Item("@KomonsakiID").Value = backupUpdateData(1)
            pc.Item("@KomonsakiName").Value = backupUpdateData(2)

            ' In VB, comparing a string = Nothing is also True for an empty string, so both give
            ' DBNull. Any other value must parse with CDate and is sent in its string form.
            If backupUpdateData(3) = Nothing Then
                pc.Item("@FromJigyoNendo").Value = DBNull.Value
            Else
                pc.Item("@FromJigyoNendo").Value = CDate(backupUpdateData(3)).ToString
            End If
            If backupUpdateData(4) = Nothing Then
                pc.Item("@ToJigyoNendo").Value = DBNull.Value
            Else
                pc.Item("@ToJigyoNendo").Value = CDate(backupUpdateData(4)).ToString
            End If
            pc.Item("@HojinKojinKbn").Value = backupUpdateData(5)
            pc.Item("@BackupDrive").Value = backupUpdateData(7)
            pc.Item("@BackupDriveKind").Value = backupUpdateData(8)
            pc.Item("@LastUpdateUserID").Value = user.User.UserID
            pc.Item("@LastUpdateTime").Value = DateTime.Now


            If con Is Nothing Then
                ' cnt is whatever ExecInsert returns for this single statement.
                cnt = ExecInsert(strSql, pc, dataVersion)
            Else
                cnt = ExecInsert(con, trans, strSql, pc, dataVersion)
            End If
        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return cnt
    End Function

#End Region

#Region "システム別履歴情報の登録"
    ''' <summary>
    ''' システム別履歴情報を登録します。
    ''' </summary>
    ''' <param name="user">ユーザーコンテキストデータ</param>
    ''' <param name="naibuID">内部ID</param>
    ''' <param name="DataHistoryID">データ履歴ID</param>
    ''' <returns>処理件数</returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/21</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function InsertBackupSubSystemDataHistory(ByVal user As UserContextData, ByVal naibuID As Integer, ByVal dataHistoryID As Integer, ByVal subSystemUpdateData() As String, _
                                                     Optional ByVal con As SqlConnection = Nothing, _
                                                     Optional ByVal trans As SqlTransaction = Nothing, _
                                                     Optional ByVal DataVersion As Integer = Nothing) As Integer

        Dim strSql As String
        Dim cnt As Integer
        Dim pc As New DacBase.ParameterCollection
        Dim i As Integer
        'システム別履歴情報履歴ID
        Dim subSystemDataHistoryID As Integer
        Dim saibanLogic As New FwkSaibanLogic

        strSql = SQL_INSERT_BACKUPSUBSYSTEMDATAHISTORY

        pc.Add("@JimushoID")
        pc.Add("@DataHistoryID")
        pc.Add("@SubSystemDataHistoryID")
        pc.Add("@SubSystemID")
        pc.Add("@FromJigyoNendo")
        pc.Add("@ToJigyoNendo")
        pc.Add("@LastUpdateUserID")
        pc.Add("@LastUpdateTime")

        Try


            cnt = 0

            ' subSystemUpdateData is read in triples of SubSystemID, from year and to year.
            ' Example: {"10","2020/04/01","2021/03/31","20","",""} inserts two rows, the second
            ' with NULL years.
            For i = 0 To subSystemUpdateData.Length - 1 Step 3
                'システム別履歴情報履歴ID
                subSystemDataHistoryID = saibanLogic.GetLogNumber(user, "BackupSubDataHistory")
                pc.Item("@JimushoID").Value = user.JimushoID
                pc.Item("@DataHistoryID").Value = dataHistoryID
                pc.Item("@SubSystemDataHistoryID").Value = subSystemDataHistoryID
                ' A Nothing or empty SubSystemID ends the loop, so trailing empty triples are
                ' skipped. Without such an end, the array length must be a multiple of three, or
                ' reading i + 1 or i + 2 goes past the end.
                If subSystemUpdateData(i) = Nothing Then
                    Exit For
                End If
                pc.Item("@SubSystemID").Value = subSystemUpdateData(i)

                If subSystemUpdateData(i + 1) = Nothing Then
                    pc.Item("@FromJigyoNendo").Value = DBNull.Value
                Else
                    pc.Item("@FromJigyoNendo").Value = CDate(subSystemUpdateData(i + 1)).ToString
                End If
                If subSystemUpdateData(i + 2) = Nothing Then
                    pc.Item("@ToJigyoNendo").Value = DBNull.Value
                Else
                    pc.Item("@ToJigyoNendo").Value = CDate(subSystemUpdateData(i + 2)).ToString
                End If

                pc.Item("@LastUpdateUserID").Value = user.User.UserID
                pc.Item("@LastUpdateTime").Value = DateTime.Now


                If con Is Nothing Then
                    ' cnt accumulates on each pass, so the result is the total of all inserts,
                    ' or 0 when nothing was inserted.
                    cnt += ExecInsert(strSql, pc, DataVersion)
                Else
                    cnt += ExecInsert(con, trans, strSql, pc, DataVersion)
                End If
            Next

        Catch ex As SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
        Return cnt
    End Function
#End Region

    ''' <summary>
    ''' ExportDataConverterの説明
    ''' </summary>
    ''' <returns>データテーブル(処理結果リスト)</returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/22</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Private Function ExportDataConverter() As DataSet

        ' DeleteImportData and InsertImportData also pass this converter, because their statements
        ' run through ExecSelect.
        Dim ret As New DataSet
        ret.Tables.Add("ExportData")
        Return ret

    End Function

#Region "企業会計課税売上計算対象業務情報の登録"
    ''' <summary>
    ''' 企業会計課税売上計算対象業務情報を登録します。
    ''' </summary>
    ''' <param name="userContext"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' <para>作成情報：2011/02/28</para>
    ''' <para>改訂情報：</para>
    ''' </remarks>
    Public Function InsertCmmKomonsakiKanyoZeirishiInfo(ByVal userContext As UserContextData, _
                                                        Optional ByVal con As SqlConnection = Nothing, _
                                                        Optional ByVal trans As SqlTransaction = Nothing, _
                                                        Optional ByVal dataVersion As Integer = Nothing _
                                                   ) As Integer
        Dim home As New StringBuilder
        Dim pc As New DacBase.ParameterCollection

        home.Append("INSERT INTO M_CmmKomonsakiKanyoZeirishiInfo ")
        home.Append("(JimushoID, NaibuID, ZeirishiChokujyu, JimushoNameOutputKbn, ZeirishiNameOutputKbn, DssZeirishiNameOutputKbn, LastUpdateUserID, LastUpdateTime) ")
        ' Adds one row with every flag set to 0 for each M_CmmKomonsakiInfo row that has no
        ' matching JimushoID and NaibuID in this table, across all offices. The LEFT JOIN with IS
        ' NULL leaves existing rows alone, so a second call inserts nothing.
        home.Append("SELECT Kmn.JimushoID, Kmn.NaibuID, 0, 0, 0, 0, @LastUpdateUserID, getDate() ")
        home.Append("FROM M_CmmKomonsakiInfo Kmn ")
        home.Append("LEFT JOIN M_CmmKomonsakiKanyoZeirishiInfo Zei ")
        home.Append("ON Kmn.JimushoID = Zei.JimushoID ")
        home.Append("AND Kmn.NaibuID = Zei.NaibuID ")
        home.Append("WHERE Zei.JimushoID IS NULL ")

        ' This is the only parameter; the key columns come from the select itself.
        pc.Add("@LastUpdateUserID", userContext.User.UserID)

        If con Is Nothing Then
            Return ExecInsert(home.ToString, pc, dataVersion)
        Else
            Return ExecInsert(con, trans, home.ToString, pc, dataVersion)
        End If

    End Function
#End Region

End Class
