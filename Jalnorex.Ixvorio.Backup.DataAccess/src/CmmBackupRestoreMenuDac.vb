' Maintains the M_CmmBackupInfo rows of one office (JimushoID) for the pre-processing screen.
' GetCmmBackupRestoreMenu reads the user's office rows. SetCmmBackupRestoreMenu replaces those
' rows: it builds an INSERT from the dataset's column list, calls DeleteCmmBackupRestoreMenu on
' its own connection and transaction, inserts every row, and commits, rolling back and logging
' through CmmErrLogDac on any error. UpStartCmmBackupRestoreMenu and UpEndCmmBackupRestoreMenu
' each update a fixed set of columns of the office's row, using values from the first row of the
' given DataSet. Both use a raw SqlCommand on a "Pap05DB" connection inside a ReadCommitted
' transaction.
Imports System.Text
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.Library

#Region " CmmBackupRestoreMenuDac "
''' <summary>前処理画面DACクラス</summary>
''' <remarks></remarks>
<ClassVersion("1.5.1")> _
Public Class CmmBackupRestoreMenuDac
    Inherits DacBase

#Region "定数定義"
    Public Const NULL_DATE As String = "0001/01/01"

    ''' <summary>前処理で削除するSQL文定数</summary>
    ''' <remarks></remarks>
    Private Const SQL_DATELE_BACKUPINFO As String = _
            "DELETE     m_CmmBackupInfo" _
        & "  WHERE     JimushoID = @JimushoID "

#End Region

    ''' <summary>
    ''' 前処理画面用データ取得メソッド
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupRestoreMenu(ByVal User As UserContextData) As CmmBackupRestoreMenuData

        '初期化
        Dim ds As System.Data.DataSet = New DataSet
        Dim table As System.Data.DataTable = New DataTable
        Dim Params As ParameterCollection
        ' DataVersion is fixed at 0 for this read and is not taken from the caller.
        Dim DataVersion As Integer = 0
        Dim sql As String
        Dim ReturnValue As New CmmBackupRestoreMenuData


        'パラメータクラス初期化
        Params = New ParameterCollection
        'SQL文
        sql = "SELECT * FROM M_CmmBackupInfo WHERE JimushoID = @JimushoID"

        'パラメータにカラム名を追加
        Params.Add("@JimushoID", User.JimushoID)

        '処理
        Try

            '前処理DBから前処理を取得
            ReturnValue.CmmBackupRestoreMenuDataDs = _
                 ExecSelect(sql, Params, AddressOf CmmBackupRestoreMenuDacDS, DataVersion)

        Catch exp As SqlClient.SqlException
            ' Both catch branches pass the exception to the caller unchanged.
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try

        ' CmmBackupRestoreMenuDataDs holds every column of M_CmmBackupInfo for the user's
        ' JimushoID; when the office has no rows, the table is empty.
        Return ReturnValue
    End Function

    ''' <summary>前処理画面用データセットを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CmmBackupRestoreMenuDacDS() As DataSet
        ' The factory gives ExecSelect a fresh DataSet whose single table is named
        ' CmmBackupRestoreMenu.
        Dim resultDS As DataSet
        resultDS = New DataSet
        resultDS.Tables.Add("CmmBackupRestoreMenu")
        Return resultDS
    End Function
    ''' <summary>
    ''' 前処理用登録メソッド
    ''' </summary>
    ''' <param name="User">ユーザーコンテキスト</param>
    ''' <param name="CmmBackupRestoreMenuData">戻り入力データセット</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCmmBackupRestoreMenu(ByVal User As UserContextData, _
                                           ByVal CmmBackupRestoreMenuData As CmmBackupRestoreMenuData, _
                                           Optional ByVal DataVersion As Integer = 0) As Integer

        ' cnt adds up the ExecInsert results for every row and becomes the return value.
        Dim cnt As Integer
        Dim columnName As String
        Dim column As DataColumn
        Dim row As DataRow
        Dim Params As New DacBase.ParameterCollection
        Dim sql As Object
        Dim con As SqlClient.SqlConnection = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing
        ' paramSQL collects the column list and paramValues the matching VALUES list; both gain
        ' exactly one entry per accepted column, so the positions stay aligned.
        Dim paramSQL As New StringBuilder
        Dim paramValues As New StringBuilder
        Dim ErrLogDac As CmmErrLogDac

        Try
            Try
                'パラメータ数設定
                cnt = 0

                'コネクション
                con = Connection.Create("Pap05DB")
                ' This method creates and opens its own connection and transaction, and disposes
                ' them itself in the outer Finally.
                con.Open()

                'トランザクション開始
                trans = con.BeginTransaction

                '前処理用データセットのカラムを調べてSQL文設定
                For Each column In CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Columns

                    '前処理用データセットのカラムをカラム名変数に設定
                    columnName = column.ColumnName.Trim()

                    '更新者、更新日のパラメータを用意
                    Select Case column.ColumnName.Trim().ToUpper()
                        ' A RowVersion column is left out of both the column list and the
                        ' parameters.
                        Case "ROWVERSION"
                            '何もしない
                        Case "LASTUPDATEUSERID"
                            ' LastUpdateUserID is always filled from the user context, never from
                            ' the dataset row.
                            paramSQL.Append(" ,LastUpdateUserID")
                            paramValues.Append(" ,@LastUpdateUserID")
                            Params.Add("@LastUpdateUserID")
                            Params.Item("@LastUpdateUserID").Value = User.User.UserID
                        Case "LASTUPDATETIME"
                            paramSQL.Append(" ,LastUpdateTime")
                            ' LastUpdateTime gets the server's getdate() inline and needs no
                            ' parameter.
                            paramValues.Append(" ,getdate()")

                        Case Else
                            ' The first ordinary column writes the INSERT prefix. For columns
                            ' JimushoID, ExecutionChk and LastUpdateTime, the final text is
                            ' "INSERT INTO M_CmmBackupInfo (JimushoID ,ExecutionChk
                            ' ,LastUpdateTime)  VALUES(@JimushoID ,@ExecutionChk ,getdate())". At
                            ' least one ordinary column must come before any audit column for the
                            ' prefix to lead the statement.
                            If paramSQL.Length <= 0 Then
                                paramSQL.Append("INSERT INTO M_CmmBackupInfo (")
                                paramValues.Append(" VALUES(@")
                            Else
                                paramSQL.Append(" ,")
                                paramValues.Append(" ,@")
                            End If

                            paramSQL.Append(columnName)
                            paramValues.Append(columnName)
                            ' The trimmed column name serves as both the SQL column name and the
                            ' parameter name, so each per-row lookup of "@" plus the name finds
                            ' this entry.
                            Params.Add("@" & columnName)

                    End Select
                Next

                ' The statement is built once from the schema and reused for every row. The
                ' following delete runs after this step and before any insert, on the same
                ' transaction, so the old rows are swapped for the new ones as a single unit.
                sql = paramSQL.ToString() & ") " & paramValues.ToString() & ")"

                '既存のレコードを削除
                DeleteCmmBackupRestoreMenu(User, CmmBackupRestoreMenuData, con, trans)

                '前処理用データセットの行分、登録
                For Each row In CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows

                    '前処理用データセットのカラム分、処理
                    For Each column In CmmBackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Columns

                        '前処理用データセットのカラムをカラム名変数に設定
                        columnName = column.ColumnName.Trim()

                        'カラム名がRowVersionではなかったら
                        If Not columnName.ToUpper().Equals("ROWVERSION") AndAlso _
                            Not columnName.ToUpper().Equals("LASTUPDATEUSERID") AndAlso _
                            Not columnName.ToUpper().Equals("LASTUPDATETIME") Then

                            'カラム名に対応するプロパティに対象をセット、取得
                            Params.Item("@" & columnName).Value = row.Item(columnName)

                        End If

                    Next

                    '前処理用データセット行をDBに登録

                    cnt += ExecInsert(con, trans, sql, Params, DataVersion)
                Next
                ' The commit happens only after every row has been inserted; an exception at any
                ' point before it goes to the catch block instead.
                trans.Commit()
            Catch ex As Exception
                'エラー処理
                If trans IsNot Nothing Then
                    ' Rolling back also undoes the earlier delete, so the office's previous rows
                    ' stay in place.
                    trans.Rollback()
                End If
                'エラーログ出力処理
                ErrLogDac = New CmmErrLogDac()
                ' The exception is written to the error log before it is rethrown to the caller.
                ErrLogDac.WriteErrLog(ex, "")
                ErrLogDac = Nothing
                Throw ex
            End Try
        Finally
            ' The Finally block runs on both success and failure, disposing the transaction before
            ' the connection.
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try

        ' The count is returned only after a successful commit.
        Return cnt

    End Function


#Region "DELETE文 後処理情報テーブル"
    ''' <summary>
    ''' 後処理情報削除メソッド
    ''' </summary>
    ''' <param name="BackupRestoreMenuData">前処理入力データセット</param>
    ''' <param name="DataVersion">データバージョン</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteCmmBackupRestoreMenu _
                                                 (ByVal User As UserContextData, _
                                                  ByVal BackupRestoreMenuData As CmmBackupRestoreMenuData, _
                                                  Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                                                  Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing, _
                                                  Optional ByVal DataVersion As Integer = 0) As Integer
        'パラメータ数設定
        Dim Params As New ParameterCollection
        Dim sql As String
        ' One delete removes every M_CmmBackupInfo row for a JimushoID, whatever the other column
        ' values are.
        sql = SQL_DATELE_BACKUPINFO

        'パラメータにカラム名を追加
        With Params
            ' A single parameter is declared once and has its value reassigned for each row.
            .Add("@JimushoID")
        End With

        '処理順削除
        Dim cnt As Integer = 0
        Try
            'パラメータ数設定
            For Each row As DataRow In BackupRestoreMenuData.CmmBackupRestoreMenuDataDs.Tables(0).Rows
                '事務所ID
                Params.Item("@JimushoID").Value = row.Item("JimushoID")
                ' When a connection is passed, as SetCmmBackupRestoreMenu does, the delete joins
                ' that caller's transaction.
                If ArgSqlCon Is Nothing Then
                    ' One delete is issued per dataset row. If two rows share JimushoID A, the
                    ' first delete removes A's existing rows and the second finds none, so cnt
                    ' totals ExecDelete's results across all rows.
                    cnt += ExecDelete(sql, Params, DataVersion)
                Else
                    cnt += ExecDelete(ArgSqlCon, ArgSqlTrans, sql, Params, DataVersion)
                End If
            Next
            ' The result is the sum of the ExecDelete results for every row, or 0 if the table has
            ' no rows.
            Return cnt
        Catch exp As SqlClient.SqlException
            Throw exp
        Catch exp As Exception
            Throw exp
        End Try
    End Function
#End Region



    ''' <summary>前処理画面起動時処理メソッド
    ''' </summary>
    ''' <param name="UserContext">ユーザーコンテキスト</param>
    ''' <param name="CmmBackupRestoreMenuData">テーブル戻り入力データセット</param>
    ''' <returns>メッセージIDの配列（0:エラー項目、1:エラーメッセージＩＤ）</returns>
    ''' <remarks></remarks>
    Public Function UpStartCmmBackupRestoreMenu(ByVal UserContext As UserContextData, _
                                                 ByVal CmmBackupRestoreMenuData As DataSet) As String()
        ' This method writes with a SqlCommand directly instead of the DacBase helpers, and owns
        ' the command, connection and transaction it creates.
        Dim cmd As SqlClient.SqlCommand = Nothing
        Dim con As SqlClient.SqlConnection = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing
        Dim DateNow As Date = Now
        Try
            ' The connection is created here, but it is only opened after the command text and
            ' parameters are complete.
            con = Connection.Create("Pap05DB")
            cmd = con.CreateCommand()
            'コマンドタイプ
            cmd.CommandType = CommandType.Text
            'コマンドタイムアウト設定
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
            'SQL文
            cmd.CommandText = "UPDATE M_CmmBackupInfo SET "
            'SQL文字列追記
            cmd.CommandText &= " ExecutionChk = @ExecutionChk "
            cmd.CommandText &= " ,BackupSakiYuriChk = @BackupSakiYuriChk "
            cmd.CommandText &= " ,BackupSakiDriveChk = @BackupSakiDriveChk "
            cmd.CommandText &= " ,IDPasswordKbn = @IDPasswordKbn "
            cmd.CommandText &= " ,RestorationKbn = @RestorationKbn "
            cmd.CommandText &= " ,DeleteKbn = @DeleteKbn "
            ' LastUpdateUserID is bound through the @UserID parameter, and LastUpdateTime is set
            ' by the server's getdate().
            cmd.CommandText &= " ,LastUpdateUserID = @UserID "
            cmd.CommandText &= " ,LastUpdateTime = getdate() "
            cmd.CommandText &= "WHERE "

            ' Only the row or rows of the user's office are updated.
            cmd.CommandText &= "(JimushoID = @JimushoID)"

            'パラメータセット
            With CmmBackupRestoreMenuData.Tables(0).Rows.Item(0)
                ' All values come from the first row of the first table, and any further rows are
                ' ignored; an empty table makes this access fail before the connection is opened.
                ' The Add(name, value) overload infers each parameter's type from the value it
                ' receives.
                cmd.Parameters.Add("@ExecutionChk", .Item("ExecutionChk"))
                cmd.Parameters.Add("@BackupSakiYuriChk", .Item("BackupSakiYuriChk"))
                cmd.Parameters.Add("@BackupSakiDriveChk", .Item("BackupSakiDriveChk"))
                cmd.Parameters.Add("@IDPasswordKbn", .Item("IDPasswordKbn"))
                cmd.Parameters.Add("@RestorationKbn", .Item("RestorationKbn"))
                cmd.Parameters.Add("@DeleteKbn", .Item("DeleteKbn"))
                ' The key comes from the user context, not from the dataset row.
                cmd.Parameters.Add("@JimushoID", UserContext.JimushoID)
                cmd.Parameters.Add("@UserID", UserContext.User.UserID)
            End With
            'コネクションオープン
            con.Open()
            'トランザクション
            trans = con.BeginTransaction(IsolationLevel.ReadCommitted)
            Try
                ' The transaction is assigned to the command because SqlCommand will not execute
                ' on a connection that has a pending local transaction unless that transaction is
                ' attached.
                cmd.Transaction = trans
                'コマンド実行
                cmd.ExecuteNonQuery()
                'コミット
                trans.Commit()
            Catch exp As SqlClient.SqlException
                'ロールバック
                trans.Rollback()
                ' A SqlException is rolled back explicitly; other exceptions go straight to
                ' Finally, where disposing the uncommitted transaction rolls it back.
                Throw exp
            End Try

        Finally
            ' Resources are released in the order command, transaction, connection, on both
            ' success and failure.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try
    End Function


    ''' <summary>前処理画面終了時処理
    ''' </summary>
    ''' <param name="UserContext">ユーザーコンテキスト</param>
    ''' <param name="CmmBackupRestoreMenuData">テーブル入力データセット</param>
    ''' <returns>メッセージIDの配列（0:エラー項目、1:エラーメッセージＩＤ）</returns>
    ''' <remarks></remarks>
    Public Function UpEndCmmBackupRestoreMenu(ByVal UserContext As UserContextData, _
                                                 ByVal CmmBackupRestoreMenuData As DataSet) As String()
        ' Unlike the start-up update, this one sets no LastUpdateUserID or LastUpdateTime, and it
        ' gives each parameter an explicit SqlDbType.
        Dim cmd As SqlClient.SqlCommand = Nothing
        Dim con As SqlClient.SqlConnection = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing
        Dim DateNow As Date = Now
        Try
            con = Connection.Create("Pap05DB")
            cmd = con.CreateCommand()
            'コマンドタイプ
            cmd.CommandType = CommandType.Text
            'コマンドタイムアウト設定
            cmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")
            'SQL文
            cmd.CommandText = "UPDATE M_CmmBackupInfo SET "
            'SQL文字列追記
            cmd.CommandText &= " ExecutionChk = @ExecutionChk "
            ' This update sets ExecutionChk, RestorationKbn and DeleteKbn again, and adds
            ' BackupCapacityChk and FileInfoChk.
            cmd.CommandText &= ",RestorationKbn = @RestorationKbn "
            cmd.CommandText &= ",DeleteKbn = @DeleteKbn "
            cmd.CommandText &= ",BackupCapacityChk = @BackupCapacityChk "
            cmd.CommandText &= ",FileInfoChk = @FileInfoChk "

            cmd.CommandText &= "WHERE "

            cmd.CommandText &= "(JimushoID = @JimushoID)"

            'パラメータセット
            Dim prm As SqlClient.SqlParameter
            With CmmBackupRestoreMenuData.Tables(0).Rows.Item(0)
                '実行処理フラグ
                prm = cmd.Parameters.Add("@ExecutionChk", SqlDbType.Bit)
                ' The parameter is typed as Bit regardless of the column's .NET type in the row,
                ' and a DBNull value is sent as SQL NULL.
                prm.Value = .Item("ExecutionChk")
                '復旧区分
                prm = cmd.Parameters.Add("@RestorationKbn", SqlDbType.Bit)
                prm.Value = .Item("RestorationKbn")
                '削除区分
                prm = cmd.Parameters.Add("@DeleteKbn", SqlDbType.Bit)
                prm.Value = .Item("DeleteKbn")
                'バックアップ資源量
                prm = cmd.Parameters.Add("@BackupCapacityChk", SqlDbType.Bit)
                prm.Value = .Item("BackupCapacityChk")
                'ファイル情報更新
                prm = cmd.Parameters.Add("@FileInfoChk", SqlDbType.Bit)
                prm.Value = .Item("FileInfoChk")
                '事務所ID
                prm = cmd.Parameters.Add("@JimushoID", SqlDbType.NVarChar)
                ' No size is given for this NVarChar parameter, so SqlParameter derives the size
                ' from the value it is assigned.
                prm.Value = UserContext.JimushoID
            End With
            'コネクションオープン
            con.Open()
            'トランザクション
            trans = con.BeginTransaction(IsolationLevel.ReadCommitted)
            Try
                cmd.Transaction = trans
                'コマンド実行
                cmd.ExecuteNonQuery()
                'コミット
                trans.Commit()
            Catch exp As SqlClient.SqlException
                'ロールバック
                trans.Rollback()
                ' Only a SqlException triggers the explicit rollback; the empty Finally adds
                ' nothing.
                Throw exp
            Finally
            End Try

        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
            If trans IsNot Nothing Then
                trans.Dispose()
            End If
            If con IsNot Nothing Then
                con.Dispose()
            End If
        End Try

    End Function


#Region "前処理画面のバックアップドライブ名コンボ用"
    ''' <summary>
    ''' 後処理のサブシステム名のドロップダウンリスト表示            
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CmmBackupRestoreMenuBackupDriveRowConverter() As DataSet
        ' The factory returns a DataSet whose one empty table is named CmmBackupRestoreMenuDs.
        Dim resultDS As DataSet
        resultDS = New DataSet
        resultDS.Tables.Add("CmmBackupRestoreMenuDs")
        Return resultDS

    End Function

#End Region

End Class


#End Region
