' Reads, inserts, deletes and updates the automatic-backup settings rows of M_CmmBackupInfo, keyed
' by the office ID JimushoID. The two reads pass a factory method to the inherited ExecSelect,
' which fills the empty DataSet that the factory returns. The insert builds its column list from
' the passed DataSet's first table and writes every row in one transaction that it opens itself.
' The delete either runs on its own or joins a caller's connection and transaction. The update
' copies a fixed set of columns from the first row, using a raw SqlCommand.
Imports System.Text
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports System.Data.SqlClient
Imports Jalnorex.Ixvorio.Framework.Library.Attribute

''' <summary>
''' 概要: データ自動バックアップ設定マスターデータアクセスクラス
''' </summary>
''' <remarks>推奨処理方式:スーパーバイザー 又は 現在処理への操作</remarks>
<ClassVersionAttribute("11.1.0")> _
Public Class CmmDataAutoBackupSetteiDac
    Inherits DacBase
    ''' <summary>NULL時取得用</summary>
    Public Const NULL_DATE As String = "0001/01/01"

    Private Const SQL_DATELE_BACKUPINFO As String = "DELETE     m_CmmBackupInfo " & _
                                         " WHERE     JimushoID = @JimushoID "


    ''' <summary>
    ''' 処理概要: データ自動バックアップ設定マスター検索
    ''' </summary>
    ''' <param name="User">会社コード、ユーザーID、支社コード、事務所コード</param>
    ''' <returns>CmmDataAutoBackupSetteiData</returns>
    ''' <remarks>
    ''' 処理概要: データ自動バックアップ設定マスターからのデータを取得
    ''' 推奨処理方法:事務所識別コード
    ''' </remarks>
    Public Function GetCmmDataAutoBackupSettei(ByVal User As Framework.Data.UserContextData) As CmmDataAutoBackupSetteiData

        '戻り用データーテーブル作成
        Dim dsWork As DataSet = New DataSet
        Dim dtWork As DataTable = New DataTable

        '戻り値
        Dim objDataRet As CmmDataAutoBackupSetteiData = New CmmDataAutoBackupSetteiData

        '表示件数
        Dim intKensu As Integer = 0

        'パラメータ定義
        Dim params As ParameterCollection = New ParameterCollection

        'SQL文
        Dim sql As String = "SELECT * FROM M_CmmBackupInfo " _
            & "WHERE JimushoID = @JimushoID"

        'パラメータ設定
        params.Add("@JimushoID", User.JimushoID)

        ' ExecSelect fills the DataSet built by CmmDataAutoBackupSetteiDacDS, so callers read the
        ' rows from its table named CmmDataAutoBackupSettei. intKensu, still 0, goes in the fourth
        ' argument, the slot where GetCmmBackupInfoBackupDrive passes its DataVersion.
        Try
            'データセット取得

            ' 2014/01/17 CHANGE START
            objDataRet.CmmDataAutoBackupSetteiDataDs = Me.ExecSelect(sql, params, _
                    New DacBase.GetDataSet(AddressOf CmmDataAutoBackupSetteiDacDS), _
                    intKensu)
            ' 2014/01/17 CHANGE E N D

            Return objDataRet
        Catch ex As System.Data.SqlClient.SqlException
            ' Both handlers rethrow, so callers get the failure directly; unlike
            ' SetCmmDataAutoBackupSettei, nothing is logged here.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 処理概要: データセットの作成
    ''' </summary>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Private Function CmmDataAutoBackupSetteiDacDS() As DataSet

        'データセット作成
        Dim dsResult As DataSet = New DataSet

        'テーブル名
        dsResult.Tables.Add("CmmDataAutoBackupSettei")

        ' A fresh DataSet is built on each call, so results from separate reads never share a
        ' table.
        Return dsResult

    End Function

    ''' <summary>
    ''' 処理概要 データ自動バックアップ設定マスターテーブル登録処理
    ''' </summary>
    ''' <param name="User">更新者会社コード、ユーザーID、支社コード、事務所コード、端末ID</param>
    ''' <remarks></remarks>
    Public Function SetCmmDataAutoBackupSettei(ByVal User As UserContextData _
                        , ByVal CmmDataAutoBackupSetteiData As CmmDataAutoBackupSetteiData _
                        , Optional ByVal DataVersion As Integer = 0) As Integer

        'パラメータ定義
        Dim params As ParameterCollection = New ParameterCollection

        Dim strColumnName As String

        Dim cmmColumnInfo As DataColumn
        Dim rowCol As DataRow
        '各テーブルの挿入文
        Dim objInsert As Object

        '登録件数
        Dim intKensu As Integer = 0

        'SqlClient.SqlConnection型オブジェクトの宣言
        Dim sqlConn As System.Data.SqlClient.SqlConnection = Nothing
        ' The transaction stays Nothing until BeginTransaction succeeds; the Catch and Finally
        ' blocks test for this before rolling back or disposing.
        Dim sqlTrans As System.Data.SqlClient.SqlTransaction = Nothing

        ' The head builder collects "INSERT INTO M_CmmBackupInfo (col ,col ..." and the body
        ' builder collects the matching " VALUES(@col ,@col ...", so the two lists stay aligned
        ' position by position.
        Dim strInsHeadSql As New StringBuilder

        Dim strInsBodySql As New StringBuilder

        ' One transaction covers the inserts of all rows, so a failure on any row undoes the
        ' earlier ones. intKensu adds up ExecInsert's result for each row; with an empty table the
        ' statement is built but never run, and 0 is returned.
        Try
            'データベース接続
            sqlConn = Framework.DataAccess.Connection.Create("Pap05DB")

            'コネクションオープン
            sqlConn.Open()

            'トランザクション開始
            sqlTrans = sqlConn.BeginTransaction()

            '-------------------------------------------------------------------------
            'M_CmmBackupInfo Insert文
            '-------------------------------------------------------------------------
            For Each cmmColumnInfo In CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Columns
                ' The trimmed name serves as both the SQL column name and the parameter name after
                ' "@", so padded column names still produce valid SQL.
                strColumnName = cmmColumnInfo.ColumnName.Trim()

                ' Comparing upper-case text makes the match case-insensitive, so "RowVersion" and
                ' "ROWVERSION" take the same branch.
                Select Case cmmColumnInfo.ColumnName.Trim().ToUpper
                    ' The empty branch leaves ROWVERSION out of the column list, the VALUES list
                    ' and the parameters.
                    Case "ROWVERSION"
                    ' The leading comma assumes that an ordinary column came earlier in the table
                    ' and already started the INSERT text.
                    Case "LASTUPDATEUSERID"
                        'SQL文の作成ヘッダー部
                        strInsHeadSql.Append(" ,LastUpdateUserID")

                        'SQL文の作成ボディー部
                        strInsBodySql.Append(" ,@LastUpdateUserID")

                        'パラメータ追加
                        params.Add("@LastUpdateUserID")
                        ' This value is set once, not per row. The row loop skips this column, so
                        ' every inserted row carries the logged-in user's ID.
                        params("@LastUpdateUserID").Value = User.User.UserID

                    ' No parameter is added; getdate() takes the database clock when each row is
                    ' inserted.
                    Case "LASTUPDATETIME"
                        'SQL文の作成ヘッダー部
                        strInsHeadSql.Append(" ,LastUpdateTime")

                        'SQL文の作成ボディー部
                        strInsBodySql.Append(" ,getdate()")
                    ' The first ordinary column opens both lists and later ones add a comma. For
                    ' example, columns JimushoID then BackupDrive give "INSERT INTO
                    ' M_CmmBackupInfo (JimushoID ,BackupDrive" and " VALUES(@JimushoID
                    ' ,@BackupDrive".
                    Case Else

                        'SQL文の作成ヘッダー部
                        If strInsHeadSql.Length <= 0 Then
                            strInsHeadSql.Append("INSERT INTO M_CmmBackupInfo (")
                            strInsBodySql.Append(" VALUES(@")
                        Else
                            strInsHeadSql.Append(" ,")
                            strInsBodySql.Append(" ,@")
                        End If

                        'SQL文の作成ヘッダー部
                        strInsHeadSql.Append(strColumnName)

                        'SQL文の作成ボディー部
                        strInsBodySql.Append(strColumnName)

                        'パラメータ追加
                        params.Add("@" + strColumnName)

                End Select
            Next

            ' Closing both lists turns the example into "INSERT INTO M_CmmBackupInfo (JimushoID
            ' ,BackupDrive)  VALUES(@JimushoID ,@BackupDrive)", which is then run once per row.
            objInsert = strInsHeadSql.ToString & ") " & strInsBodySql.ToString() & ")"

            '-------------------------------------------------------------------------
            'M_CmmBackupInfo 登録
            '-------------------------------------------------------------------------
            For Each rowCol In CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Rows
                ' The same parameter collection is reused for every row, and only the values are
                ' overwritten. Walking the same table's columns again guarantees that each name
                ' looked up was added in the first loop.
                For Each cmmColumnInfo In CmmDataAutoBackupSetteiData.CmmDataAutoBackupSetteiDataDs.Tables(0).Columns
                    strColumnName = cmmColumnInfo.ColumnName.Trim()
                    ' These three exclusions mirror the Select Case above. ROWVERSION has no
                    ' parameter, and the user ID and time are not taken from the row.
                    If Not strColumnName.ToUpper.Equals("ROWVERSION") AndAlso _
                            Not strColumnName.ToUpper.Equals("LASTUPDATEUSERID") AndAlso _
                                Not strColumnName.ToUpper.Equals("LASTUPDATETIME") Then
                        ' Each cell value, DBNull included, is passed to the parameter unchanged.
                        params("@" + strColumnName).Value = rowCol(strColumnName)
                    End If
                Next

                'SQLステートメント実行
                intKensu = intKensu + MyBase.ExecInsert(sqlConn, sqlTrans, CStr(objInsert), params, DataVersion)
            Next

            'コミット
            sqlTrans.Commit()
        Catch ex As Exception
            'ロールバック
            If Not sqlTrans Is Nothing Then
                ' A rollback happens only if the transaction was begun; if Create, Open or
                ' BeginTransaction failed, there is nothing to undo.
                sqlTrans.Rollback()
            End If

            'エラー出力
            Dim errDac As New CmmErrLogDac()
            ' The exception is written to the error log before it is rethrown, so the log gets an
            ' entry even when the caller also handles the error.
            errDac.WriteErrLog(ex, "")
            errDac = Nothing

            '例外スロー
            Throw ex
        Finally
            ' This block runs on success and on failure alike. The transaction is disposed first,
            ' then the connection that owns it.
            If Not sqlTrans Is Nothing Then
                sqlTrans.Dispose()
            End If
            'コネクションのクローズ
            If Not sqlConn Is Nothing Then
                ' Disposing the connection also closes it.
                sqlConn.Dispose()
            End If
        End Try

        'データ返却
        Return intKensu

    End Function

    ''' <summary>
    ''' データ自動バックアップ設定削除（個別）
    ''' </summary>
    ''' <param name="User">会社コード、ユーザーID、支社コード、事務所コード</param>
    ''' <param name="BackupInfoData">CmmBackupInfoData（シーケンスの時のみ）</param>
    ''' <param name="ArgSqlCon">SqlConnection（外部SQLを実行する場合）</param>
    ''' <param name="ArgSqlTrans">SqlTransaction（外部SQLを実行する場合）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DeleteCmmBackupInfo(ByVal User As UserContextData, _
                        ByVal BackupInfoData As CmmBackupInfoData, _
                        Optional ByVal ArgSqlCon As SqlClient.SqlConnection = Nothing, _
                        Optional ByVal ArgSqlTrans As SqlClient.SqlTransaction = Nothing, _
                        Optional ByVal DataVersion As Integer = 0) As Integer

        ' kensu adds up the ExecDelete result of each input row, so it is 0 when the input table
        ' has no rows.
        Dim kensu As Integer

        'パラメータ定義
        Dim params As ParameterCollection = New ParameterCollection

        '削除SQL文
        Dim strDeleteSqlDelete As String = SQL_DATELE_BACKUPINFO

        'パラメータ設定
        params.Add("@JimushoID")

        'SQL発行件数保持変数初期化
        kensu = 0

        ' Each row of the input's first table names one office. A duplicate JimushoID simply runs
        ' the delete again for that office.
        Try

            ' Without ArgSqlCon, the ExecDelete overload that takes no connection is used. With
            ' ArgSqlCon, the caller's connection and ArgSqlTrans are passed through, so commit and
            ' rollback stay with the caller. ArgSqlTrans is used only when ArgSqlCon is given.
            Dim row As DataRow = Nothing

            '-------------------------------------------------------------------------
            'データ自動バックアップ設定削除
            '-------------------------------------------------------------------------
            For Each row In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows

                'パラメータ项目設定
                params("@JimushoID").Value = row("JimushoID")

                'SQLステートメント実行
                If ArgSqlCon Is Nothing Then
                    '引数の DB接続の指定がない場合 (通常のトランザクション用)
                    kensu = kensu + ExecDelete(strDeleteSqlDelete, params, DataVersion)
                Else
                    '引数で DB接続の指定がある場合 (外部トランザクション用)
                    kensu = kensu + ExecDelete(ArgSqlCon, ArgSqlTrans, strDeleteSqlDelete, params, DataVersion)
                End If
            Next

            'データ返却
            Return kensu

        Catch ex As System.Data.SqlClient.SqlException
            ' Both handlers rethrow without logging, so callers that share a transaction decide
            ' whether to roll back.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 処理概要: データ自動バックアップ選択
    ''' </summary>
    ''' <param name="User">会社コード、ユーザーID、支社コード、事務所コード</param>
    ''' <returns>CmmBackupInfoData</returns>
    ''' <remarks>
    ''' 処理概要: データ自動バックアップ選択
    ''' 推奨処理方法:事務所識別コード
    ''' </remarks>
    Public Function GetCmmBackupInfoBackupDrive(ByVal User As Framework.Data.UserContextData _
                              , Optional ByVal DataVersion As Integer = 0) As CmmBackupInfoData

        '戻り値
        Dim objDataRet As CmmBackupInfoData = New CmmBackupInfoData

        'パラメータ定義
        Dim params As ParameterCollection = New ParameterCollection

        'SQL文
        Dim sql As String = "select backupDrive from M_CmmBackupInfo where JimushoID = @jimushoid"

        'パラメータ設定
        params.Add("@jimushoid", User.JimushoID)

        'データセット取得
        objDataRet.CmmBackupInfoDataDs = Me.ExecSelect(sql, params, _
                New DacBase.GetDataSet(AddressOf CmmBackupInfoBackupDriveRowConverter), DataVersion)

        ' The result holds only the backupDrive column of the user's office, in the table named by
        ' CmmBackupInfoBackupDriveRowConverter. DataVersion is passed to ExecSelect unchanged.
        Return objDataRet
    End Function


    ''' <summary>
    ''' 処理概要: データセットの作成
    ''' </summary>
    ''' <returns>DataSet</returns>
    ''' <remarks></remarks>
    Private Function CmmBackupInfoBackupDriveRowConverter() As DataSet

        'データセット作成
        Dim dsResult As DataSet = New DataSet

        'テーブル名
        dsResult.Tables.Add("CmmBackupInfoDs")

        ' This works like CmmDataAutoBackupSetteiDacDS, but the table is named CmmBackupInfoDs,
        ' and callers of GetCmmBackupInfoBackupDrive look for that name.
        Return dsResult

    End Function

    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <param name="UserContext">ログインユーザー情報</param>
    ''' <param name="CmmDataAutoBackupSetteiData"></param>
    ''' <returns>SQLの実行結果又は、異常情報を配列にセット</returns>
    ''' <remarks></remarks>
    Public Function UpCmmDataAutoBackupSettei(ByVal UserContext As UserContextData, ByVal CmmDataAutoBackupSetteiData As System.Data.DataSet) As String()
        Dim sysDate As System.DateTime = Now
        ' sqlCmd starts as Nothing so the Finally block can tell whether a command was ever
        ' created.
        Dim sqlCmd As SqlClient.SqlCommand = Nothing
        Dim sqlCon As SqlClient.SqlConnection = Nothing
        Dim param As SqlClient.SqlParameter
        Dim sqlTran As SqlClient.SqlTransaction

        ' The connection is opened only after the whole command and its parameters are built, so a
        ' failure while building never opens it.
        Try
            'データベースに接続
            sqlCon = Framework.DataAccess.Connection.Create("Pap05DB")
            'SQLコマンドに接続とタイムアウト時間を指定
            sqlCmd = sqlCon.CreateCommand
            sqlCmd.CommandType = CommandType.Text
            ' The timeout comes from the server configuration entry for the same connection name
            ' used to create the connection.
            sqlCmd.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            'データ自動バックアップ設定の更新処理
            '(SQL作成)共通処理
            sqlCmd.CommandText = "UPDATE M_CmmBackupInfo SET "

            ' Each column in this SET list needs a parameter of the same name in the With block
            ' below; a name here without a matching parameter fails at execution.
            sqlCmd.CommandText &= " AutomaticStartingChk = @AutomaticStartingChk "
            sqlCmd.CommandText &= ",SundayChk = @SundayChk "
            sqlCmd.CommandText &= ",SundayTime = @SundayTime "
            sqlCmd.CommandText &= ",SundayBackupSakiKbn = @SundayBackupSakiKbn "
            sqlCmd.CommandText &= ",MondayChk = @MondayChk "
            sqlCmd.CommandText &= ",MondayTime = @MondayTime "
            sqlCmd.CommandText &= ",MondayBackupSakiKbn = @MondayBackupSakiKbn "
            sqlCmd.CommandText &= ",TuesdayChk = @TuesdayChk "
            sqlCmd.CommandText &= ",TuesdayTime = @TuesdayTime "
            sqlCmd.CommandText &= ",TuesdayBackupSakiKbn = @TuesdayBackupSakiKbn "
            sqlCmd.CommandText &= ",WednesdayChk = @WednesdayChk "
            sqlCmd.CommandText &= ",WednesdayTime = @WednesdayTime "
            sqlCmd.CommandText &= ",WednesdayBackupSakiKbn = @WednesdayBackupSakiKbn "
            sqlCmd.CommandText &= ",ThursdayChk = @ThursdayChk "
            sqlCmd.CommandText &= ",ThursdayTime = @ThursdayTime "
            sqlCmd.CommandText &= ",ThursdayBackupSakiKbn = @ThursdayBackupSakiKbn "
            sqlCmd.CommandText &= ",FridayChk = @FridayChk "
            sqlCmd.CommandText &= ",FridayTime = @FridayTime "
            sqlCmd.CommandText &= ",FridayBackupSakiKbn = @FridayBackupSakiKbn "
            sqlCmd.CommandText &= ",SaturdayChk = @SaturdayChk "
            sqlCmd.CommandText &= ",SaturdayTime = @SaturdayTime "
            sqlCmd.CommandText &= ",SaturdayBackupSakiKbn = @SaturdayBackupSakiKbn "

            ' 2014/01/17 ADD START
            sqlCmd.CommandText &= ",EverydayChk = @EverydayChk "
            sqlCmd.CommandText &= ",EverydayTime = @EverydayTime "
            sqlCmd.CommandText &= ",EverydayBackupSakiKbn = @EverydayBackupSakiKbn "
            ' 2014/01/17 ADD E N D

            sqlCmd.CommandText &= ",ShutdownChk = @ShutdownChk "
            sqlCmd.CommandText &= ",CompulsionChk = @CompulsionChk "
            sqlCmd.CommandText &= ",NendoKbn = @NendoKbn "
            sqlCmd.CommandText &= ",AutoServiceChk = @AutoServiceChk "

            ' 2014/01/17 CHANGE START
            sqlCmd.CommandText &= ",AutomaticMyNumber = @AutomaticMyNumber "
            ' 2014/01/17 CHANGE E N D

            'Where条件
            sqlCmd.CommandText &= "WHERE "
            ' Only the logged-in user's office is updated. The office comes from UserContext, not
            ' from the passed DataSet.
            sqlCmd.CommandText &= "(JimushoID = @JimushoID)"

            ' Only the first row of the first table is read, and any other rows are ignored. An
            ' empty table makes Rows(0) throw before the connection is opened.
            With CmmDataAutoBackupSetteiData.Tables(0).Rows(0)
                '(SQL設定)更新処理項目設定
                param = sqlCmd.Parameters.Add("@AutomaticStartingChk", SqlDbType.Bit)
                ' Each value is copied from the row as it is. A column name missing from the table
                ' makes .Item throw.
                param.Value = .Item("AutomaticStartingChk")

                param = sqlCmd.Parameters.Add("@SundayChk", SqlDbType.Bit)
                param.Value = .Item("SundayChk")

                param = sqlCmd.Parameters.Add("@SundayTime", SqlDbType.DateTime)
                param.Value = .Item("SundayTime")

                param = sqlCmd.Parameters.Add("@SundayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("SundayBackupSakiKbn")

                param = sqlCmd.Parameters.Add("@MondayChk", SqlDbType.Bit)
                param.Value = .Item("MondayChk")

                param = sqlCmd.Parameters.Add("@MondayTime", SqlDbType.DateTime)
                param.Value = .Item("MondayTime")

                param = sqlCmd.Parameters.Add("@MondayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("MondayBackupSakiKbn")

                param = sqlCmd.Parameters.Add("@TuesdayChk", SqlDbType.Bit)
                param.Value = .Item("TuesdayChk")

                param = sqlCmd.Parameters.Add("@TuesdayTime", SqlDbType.DateTime)
                param.Value = .Item("TuesdayTime")

                param = sqlCmd.Parameters.Add("@TuesdayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("TuesdayBackupSakiKbn")

                param = sqlCmd.Parameters.Add("@WednesdayChk", SqlDbType.Bit)
                param.Value = .Item("WednesdayChk")

                param = sqlCmd.Parameters.Add("@WednesdayTime", SqlDbType.DateTime)
                param.Value = .Item("WednesdayTime")

                param = sqlCmd.Parameters.Add("@WednesdayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("WednesdayBackupSakiKbn")

                param = sqlCmd.Parameters.Add("@ThursdayChk", SqlDbType.Bit)
                param.Value = .Item("ThursdayChk")

                param = sqlCmd.Parameters.Add("@ThursdayTime", SqlDbType.DateTime)
                param.Value = .Item("ThursdayTime")

                param = sqlCmd.Parameters.Add("@ThursdayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("ThursdayBackupSakiKbn")

                param = sqlCmd.Parameters.Add("@FridayChk", SqlDbType.Bit)
                param.Value = .Item("FridayChk")

                param = sqlCmd.Parameters.Add("@FridayTime", SqlDbType.DateTime)
                param.Value = .Item("FridayTime")

                param = sqlCmd.Parameters.Add("@FridayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("FridayBackupSakiKbn")

                param = sqlCmd.Parameters.Add("@SaturdayChk", SqlDbType.Bit)
                param.Value = .Item("SaturdayChk")

                param = sqlCmd.Parameters.Add("@SaturdayTime", SqlDbType.DateTime)
                param.Value = .Item("SaturdayTime")

                param = sqlCmd.Parameters.Add("@SaturdayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("SaturdayBackupSakiKbn")

                ' 2014/01/17 ADD START

                param = sqlCmd.Parameters.Add("@EverydayChk", SqlDbType.Bit)
                ' The everyday settings follow the weekday pattern: a Bit flag, a DateTime time
                ' and a Char destination code.
                param.Value = .Item("EverydayChk")

                param = sqlCmd.Parameters.Add("@EverydayTime", SqlDbType.DateTime)
                param.Value = .Item("EverydayTime")

                param = sqlCmd.Parameters.Add("@EverydayBackupSakiKbn", SqlDbType.Char)
                param.Value = .Item("EverydayBackupSakiKbn")

                ' 2014/01/17 ADD E N D

                param = sqlCmd.Parameters.Add("@ShutdownChk", SqlDbType.Bit)
                param.Value = .Item("ShutdownChk")

                param = sqlCmd.Parameters.Add("@CompulsionChk", SqlDbType.Bit)
                param.Value = .Item("CompulsionChk")

                ' NendoKbn is sent as a Bit like the check flags, so the row value must convert to
                ' a boolean.
                param = sqlCmd.Parameters.Add("@NendoKbn", SqlDbType.Bit)
                param.Value = .Item("NendoKbn")


                param = sqlCmd.Parameters.Add("@AutoServiceChk", SqlDbType.Bit)
                param.Value = .Item("AutoServiceChk")

                ' 2014/01/17 CHANGE START
                param = sqlCmd.Parameters.Add("@AutomaticMyNumber", SqlDbType.Bit)
                param.Value = .Item("AutomaticMyNumber")
                ' 2014/01/17 CHANGE E N D

                param = sqlCmd.Parameters.Add("@JimushoID", SqlDbType.VarChar)
                ' This is the only parameter typed VarChar; it fills the WHERE filter built above.
                param.Value = UserContext.JimushoID

            End With

            'DB接続、トランザクション開始、コマンドへのトランザクション設定、実行処理
            sqlCon.Open()
            ' The command must be given the transaction before it executes, because ADO.NET
            ' rejects a command without the active transaction on this connection.
            sqlTran = sqlCon.BeginTransaction(IsolationLevel.ReadCommitted)
            sqlCmd.Transaction = sqlTran
            ' If the office has no row, the UPDATE changes nothing and raises no error.
            sqlCmd.ExecuteNonQuery()

            'トランザクションのコミット
            sqlTran.Commit()

        Catch ex As System.Data.SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            'コネクションのクローズ
            If Not sqlCmd Is Nothing Then
                ' The command is disposed before the connection. Closing the connection without a
                ' commit leaves the update unsaved.
                sqlCmd.Dispose()
            End If
            If Not sqlCon Is Nothing Then
                sqlCon.Dispose()
            End If
        End Try


    End Function

End Class
