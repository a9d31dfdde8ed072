' Reads, replaces, deletes and partly updates rows of the M_CmmBackupInfo table, always keyed by
' JimushoID. The two read methods build a parameterized SELECT and pass ExecSelect a factory
' delegate that returns an empty DataSet with one named table. SetCmmBackupInfo builds one INSERT
' statement from the columns of the first table of the supplied data. On one connection and
' transaction it calls DeleteCmmBackupInfo and then inserts every row, so the deletes and inserts
' commit or roll back together. UpCmmBackupInfoIDPassword uses its own SqlCommand to update only
' the ID and password columns and the audit columns for the caller's office.
Imports Jalnorex.Ixvorio.Backup.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Framework.BusinessLogic.Logs

'// データアクセスクラス宣言
<ClassVersionAttribute("1.5.1")> _
Public Class DorveraBackupFileInfoSetteiDac
    Inherits DacBase
    '// 定数定義
    Public Const NULL_DATE As String = "0001/01/01"

#Region "SQL定数定義"

    ''' <summary>
    ''' The filter is JimushoID alone, so one run removes every row of that office;
    ''' DeleteCmmBackupInfo runs it once per input row.
    ''' </summary>
    Private Const SQL_DATELE_BACKUPINFO As String = "DELETE     m_CmmBackupInfo  " & _
                                             "WHERE     JimushoID = @JimushoID "

#End Region

#Region "現行バックアップ情報を取得する"
    ''' <summary>現行バックアップ情報を取得する</summary>
    ''' <returns>現行バックアップ情報データを返す</returns>
    ''' <remarks>現行バックアップ情報テーブルより取得</remarks>
    Public Function GetCmmBackupInfo(ByVal User As UserContextData) As CmmBackupInfoData

        Dim DMyDs As New DataSet
        Dim DMyDt As New DataTable
        Dim WkCmmBackupInfoData As New CmmBackupInfoData
        Dim wkPc As ParameterCollection
        Dim ReCount As Integer = 0

        '件数取得用
        wkPc = New ParameterCollection

        ' The rows returned depend only on the JimushoID of the caller's context, never on any
        ' data passed in.
        Dim sql As String = "SELECT * FROM M_CmmBackupInfo WHERE JimushoID = @JimushoID"

        wkPc.Add("@JimushoID", User.JimushoID)

        Try
            ' The result lands in the table named CmmBackupInfo that CmmBackupInfoDacDS supplies,
            ' so callers read it as Tables(0).
            WkCmmBackupInfoData.CmmBackupInfoDataDs = ExecSelect(sql, wkPc _
                                                            , AddressOf CmmBackupInfoDacDS _
                                                            , ReCount)
            Return WkCmmBackupInfoData

        Catch ex As SqlClient.SqlException
            '// データアクセスで例外が発生
            Throw ex
        Catch ex As Exception
            '// それ以外の例外
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Passed to ExecSelect by AddressOf as a factory: it supplies a fresh, empty DataSet with a
    ''' single table named CmmBackupInfo.
    ''' </summary>
    Private Function CmmBackupInfoDacDS() As DataSet

        '// ＤＳ生成
        Dim ds As New DataSet

        '// ＤＴ生成
        ds.Tables.Add("CmmBackupInfo")

        Return ds
    End Function

#End Region

#Region "現行バックアップ情報を登録する"
    ''' <summary>現行バックアップ情報を登録する</summary>
    ''' <returns>登録した件数</returns>
    ''' <remarks>現行バックアップ情報テーブルに登録する</remarks>
    Public Function SetCmmBackupInfo(ByVal User As UserContextData, _
                                    ByVal BackupInfoData As CmmBackupInfoData, Optional ByVal DataVersion As Integer = 0) As Integer

        '// パラメータコレクション生成
        Dim p As New ParameterCollection
        Dim sql As String

        ' Declared as Nothing outside the Try so the Finally block can test each one before
        ' disposing it, even if Create or Open fails.
        Dim con As SqlClient.SqlConnection = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing

        Dim sb As New System.Text.StringBuilder
        Dim sbVal As New System.Text.StringBuilder

        Try
            Dim ret As Integer = 0

            '// データベース接続生成
            con = Connection.Create("Pap05DB")
            con.Open()
            ' The transaction starts before the SQL is built because the delete and every insert
            ' must share it.
            trans = con.BeginTransaction

            Try

                '// SQL生成
                Dim colcol As DataColumn
                Dim strColName As String
                ' Builds the column list and the VALUES list in one pass. For example, columns
                ' JimushoID, BackupDrive, RowVersion and LastUpdateTime give "INSERT INTO
                ' M_CmmBackupInfo (JimushoID ,BackupDrive ,LastUpdateTime)  VALUES(@JimushoID
                ' ,@BackupDrive ,getdate())".
                For Each colcol In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Columns

                    strColName = colcol.ColumnName.Trim

                    ' Matching trims and ignores case, but the column and parameter names keep the
                    ' trimmed original casing.
                    Select Case colcol.ColumnName.Trim.ToUpper
                        ' RowVersion gets no column, value or parameter, so the database supplies
                        ' it.
                        Case "ROWVERSION"
                            Continue For
                        Case "LASTUPDATEUSERID"
                            sb.Append(" ,LastUpdateUserID")
                            sbVal.Append(" ,@LastUpdateUserID")
                            p.Add("@LastUpdateUserID")
                            ' The update user comes from the caller's context, not from the rows.
                            ' It is set once here and reused unchanged for every inserted row.
                            p.Items("@LastUpdateUserID").Value = User.User.UserID
                        Case "LASTUPDATETIME"
                            sb.Append(" ,LastUpdateTime")
                            ' The server clock fills LastUpdateTime, so this column needs no
                            ' parameter.
                            sbVal.Append(" ,getdate()")
                        Case Else
                            If sb.Length <= 0 Then
                                sb.Append("INSERT INTO M_CmmBackupInfo (")
                                sbVal.Append(" VALUES(@")
                            Else
                                sb.Append(" ,")
                                sbVal.Append(" ,@")
                            End If
                            sb.Append(strColName)
                            sbVal.Append(strColName)
                            ' The parameter is created without a value; the row loop below fills
                            ' it for each row.
                            p.Add("@" & strColName)

                    End Select
                Next

                sql = sb.ToString & ") " & sbVal.ToString & ")"

                '// 登録前の既存レコードを削除。
                DeleteCmmBackupInfo(User, BackupInfoData, con, trans, 0)

                ' The delete just above runs on the same connection and transaction, so a later
                ' failed insert also undoes it.
                Dim DRow As DataRow
                For Each DRow In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows

                    '// パラメータオプジェクト生成
                    For Each colcol In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Columns

                        strColName = colcol.ColumnName.Trim

                        ' These three checks mirror the skipped cases of the Select Case above.
                        ' Only parameters created there are looked up, and @LastUpdateUserID keeps
                        ' its value.
                        If Not strColName.ToUpper.Equals("ROWVERSION") Then
                            '上でコレクションが生成されていれば値を入れる
                            If Not strColName.ToUpper.Equals("LASTUPDATEUSERID") Then
                                If Not strColName.ToUpper.Equals("LASTUPDATETIME") Then
                                    '// パラメータオプジェクト生成
                                    p.Items("@" & strColName).Value = DRow(strColName)
                                End If
                            End If
                        End If
                    Next


                    '// 登録実行【INSERT】
                    ret += ExecInsert(con, trans, sql, p, DataVersion)

                Next

                '// コミット
                trans.Commit()

                ' ret is the sum of the ExecInsert results for all rows. It is 0 when the table
                ' has no rows, and the commit has already happened.
                Return ret

            Catch ex As Exception
                '// ロールバック
                trans.Rollback()

                '2007/11/20 未実装エラーログ出力
                Dim CmmErrLogDac As New CmmErrLogDac
                ' Logging happens after the rollback, and the original exception is then rethrown
                ' to the caller.
                CmmErrLogDac.WriteErrLog(ex, "")
                CmmErrLogDac = Nothing

                '// エラー送出
                Throw ex
            End Try
        Finally
            ' Runs on both success and failure, disposing the transaction before its connection.
            If trans IsNot Nothing Then trans.Dispose()
            If con IsNot Nothing Then con.Dispose()
        End Try

    End Function
#End Region

#Region "現行バックアップ情報テーブルから該当レコードを全て削除する"
    ''' <summary>現行バックアップ情報テーブルから該当レコードを全て削除する</summary>
    ''' <returns>削除件数</returns>
    Public Function DeleteCmmBackupInfo(ByVal User As UserContextData, _
                                ByVal BackupInfoData As CmmBackupInfoData, _
                                Optional ByVal Connection As SqlClient.SqlConnection = Nothing, _
                                Optional ByVal Trans As SqlClient.SqlTransaction = Nothing, _
                                Optional ByVal DataVersion As Integer = 0 _
                    ) As Integer
        '// パラメータコレクション生成
        Dim p As New ParameterCollection
        Dim sql As String

        sql = SQL_DATELE_BACKUPINFO

        '// パラメータオプジェクト生成
        p.Add("@JimushoID")

        ' Sums the ExecDelete results over all rows. With no rows, no statement is run and 0 is
        ' returned.
        Dim DelCount As Integer = 0
        Try
            '// 現行環境ループ
            Dim DRow As DataRow
            ' One delete runs per row. A second row with the same JimushoID runs the same delete
            ' again after that office's rows are already gone.
            For Each DRow In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows

                '// パラメータ値設定
                p.Items("@JimushoID").Value = DRow("JimushoID")

                '// データアクセス実行
                If Connection IsNot Nothing AndAlso Trans IsNot Nothing Then
                    ' The caller's connection and transaction are used only when both are given,
                    ' as SetCmmBackupInfo does, so its rollback covers this delete.
                    DelCount += ExecDelete(Connection, Trans, sql, p, DataVersion)
                Else
                    ' With either argument missing, the ExecDelete overload without a connection
                    ' is used for each row.
                    DelCount += ExecDelete(sql, p, DataVersion)
                End If

            Next

            Return DelCount

        Catch ex As SqlClient.SqlException
            '// データアクセスで例外が発生
            Throw ex
        Catch ex As Exception
            '// それ以外の例外
            Throw ex
        End Try

    End Function
#End Region

#Region "現行環境のリストを取得する"
    ''' <summary>現行環境のリストを取得する</summary>
    ''' <remarks>現行バックアップ情報テーブル　→　Backupdriveのみ取得</remarks>
    Public Function GetCmmBackupInfoBackupDrive(ByVal User As UserContextData, Optional ByVal DataVersion As Integer = 0) As CmmBackupInfoData

        Dim WkCmmBackupInfoData As New CmmBackupInfoData
        Dim wkPc As ParameterCollection

        '件数取得用
        wkPc = New ParameterCollection

        ' Only the backupDrive column is read, into the table named CmmBackupInfoDs from
        ' CmmBackupInfoBackupDriveRowConverter.
        Dim sql As String = "select backupDrive from M_CmmBackupInfo where jimushoid = @jimushoid"

        wkPc.Add("@jimushoid", User.JimushoID)

        Try
            ' Here DataVersion is the fourth argument, where GetCmmBackupInfo passes its ReCount.
            WkCmmBackupInfoData.CmmBackupInfoDataDs = ExecSelect(sql, wkPc _
                                                            , AddressOf CmmBackupInfoBackupDriveRowConverter _
                                                            , DataVersion)
            Return WkCmmBackupInfoData

        Catch ex As SqlClient.SqlException
            '// データアクセスで例外が発生
            Throw ex
        Catch ex As Exception
            '// それ以外の例外
            Throw ex
        End Try

    End Function
#End Region

#Region " 現行環境のパスワードを更新する(UpCmmBackupInfoIDPassword)"

    ''' <summary>現行環境のパスワードを更新</summary>
    ''' <param name="CmmBackupInfoData">変更後の値を格納したDataSet</param>
    ''' <remarks>現行バックアップ情報テーブルよりフォルダIDとパスワードのみを更新する</remarks>
    Public Function UpCmmBackupInfoIDPassword(ByVal UserContext As UserContextData, _
                ByVal CmmBackupInfoData As DataSet) As String()

        ' The timestamp is taken once from the client clock and becomes @LastUpdateTime;
        ' SetCmmBackupInfo uses the server's getdate() instead.
        Dim sysDate As DateTime = Now

        Try
            ' Using disposes the command and connection even when an exception escapes.
            Using Connection As SqlClient.SqlConnection = Jalnorex.Ixvorio.Framework.DataAccess.Connection.Create("Pap05DB") _
                , Command As SqlClient.SqlCommand = Connection.CreateCommand

                Dim parm As SqlClient.SqlParameter
                Dim Trans As SqlClient.SqlTransaction

                '共通コマンドオブジェクト設定
                Command.CommandType = CommandType.Text
                ' The timeout is read from configuration under the same database name that Create
                ' uses.
                Command.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

                '更新SQLの作成
                Command.CommandText = "UPDATE M_CmmBackupInfo SET "
                Command.CommandText &= " IDPasswordKbn = @IDPasswordKbn "
                Command.CommandText &= ",FolderID = @FolderID "
                Command.CommandText &= ",Password = @Password "
                Command.CommandText &= ",LastUpdateUserID = @LastUpdateUserID "
                Command.CommandText &= ",LastUpdateTime = @LastUpdateTime "
                Command.CommandText &= "WHERE "
                Command.CommandText &= "(JimushoID = @JimushoID)"


                ' Only the first row is read. An empty table throws here, before the connection is
                ' opened, and that is not a SqlException, so it passes the outer Catch unchanged.
                Dim Row As DataRow = CmmBackupInfoData.Tables(0).Rows(0)

                parm = Command.Parameters.Add("@IDPasswordKbn", SqlDbType.NChar)
                parm.Value = Row("IDPasswordKbn")

                parm = Command.Parameters.Add("@FolderID", SqlDbType.NVarChar)
                parm.Value = Row("FolderID")

                parm = Command.Parameters.Add("@Password", SqlDbType.NVarChar)
                parm.Value = Row("Password")

                parm = Command.Parameters.Add("@LastUpdateUserID", SqlDbType.NVarChar)
                parm.Value = UserContext.User.UserID

                parm = Command.Parameters.Add("@LastUpdateTime", SqlDbType.DateTime)
                parm.Value = sysDate

                parm = Command.Parameters.Add("@JimushoID", SqlDbType.NVarChar)
                ' The WHERE key comes from the user context, not from the row, so every row of
                ' that office gets the same values.
                parm.Value = UserContext.JimushoID

                Row = Nothing

                ' The connection opens only after all parameters are set, which keeps it open for
                ' as little time as possible.
                Connection.Open()
                Trans = Connection.BeginTransaction(IsolationLevel.ReadCommitted)

                ' Only a SqlException triggers the explicit rollback here; other exceptions leave
                ' the transaction to be discarded when the connection is disposed.
                Try
                    Command.Transaction = Trans
                    '更新SQL実行
                    Command.ExecuteNonQuery()

                    'コミット
                    Trans.Commit()
                Catch ex As SqlClient.SqlException
                    'ロールバック
                    Trans.Rollback()
                    'スロー
                    Throw ex
                End Try
            End Using
        Catch ex As SqlClient.SqlException
            '// データアクセスで例外が発生
            Throw ex
        End Try


    End Function

#End Region

#Region "現行環境のリスト1"
    ''' <summary>現行環境のリスト1</summary>
    ''' <remarks>現行バックアップ情報テーブルのみ取得</remarks>
    Private Function CmmBackupInfoBackupDriveRowConverter() As DataSet

        '// ＤＳ生成
        Dim ds As New DataSet

        '// ＤＴ生成
        ds.Tables.Add("CmmBackupInfoDs")

        ' The factory for GetCmmBackupInfoBackupDrive: an empty DataSet whose single table is
        ' named CmmBackupInfoDs.
        Return ds
    End Function
#End Region

End Class
