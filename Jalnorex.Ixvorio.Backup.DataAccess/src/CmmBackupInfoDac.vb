Imports Jalnorex.Ixvorio.Framework
Imports Jalnorex.Ixvorio.Framework.Data
Imports Jalnorex.Ixvorio.Framework.DataAccess
Imports Jalnorex.Ixvorio.Framework.DataAccess.DacBase
Imports Jalnorex.Ixvorio.Framework.Library.Attribute
Imports Jalnorex.Ixvorio.Backup.Data
Imports System.Text

''' <summary>
''' Reads and writes M_CmmBackupInfo rows keyed by JimushoID. Whole-row replacement (delete, then
''' insert) runs in one transaction, and the other methods update selected columns for the logged-in
''' user's office.
''' </summary>
<ClassVersionAttribute("1.5.3")> Public Class CmmBackupInfoDac
    Inherits DacBase
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' NullDate内容定数定義
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Const NULL_DATE As String = "0001/01/01"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SQL BackupInfo削除
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Const SQL_DATELE_BACKUPINFO As String = _
    "DELETE     m_CmmBackupInfo  " & _
    "WHERE     JimushoID = @JimushoID "

    ''' <summary>
    ''' デフォルトコンストラクタです
    ''' </summary> 
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Returns every column of the user's office row, or rows, wrapped in a CmmBackupInfoData. The
    ''' data version passed to ExecSelect is always 0 here.
    ''' </summary>
    Public Function GetCmmBackupInfo(ByVal User As UserContextData) As CmmBackupInfoData
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim placeData As New CmmBackupInfoData
        Dim dataVersion As Integer = 0
        '検索パラメーター作成 
        Dim params As New DacBase.ParameterCollection
        '事務所ID
        Dim sql As String = _
        "SELECT *" & _
        " FROM M_CmmBackupInfo" & _
        " WHERE JimushoID = @JimushoID"
        params.Add("@JimushoID", User.JimushoID)
        Try
            ' The DataSet produced by ExecSelect, whose table comes from CmmBackupInfoDacDS,
            ' becomes CmmBackupInfoDataDs. Callers read the rows from its first table.
            placeData.CmmBackupInfoDataDs = Me.ExecSelect(sql, params, AddressOf CmmBackupInfoDacDS, dataVersion)
            Return placeData
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <returns>データセット</returns>
    ''' <remarks></remarks>
    Private Function CmmBackupInfoDacDS() As DataSet
        Dim ds As New DataSet
        ' Table name used for the result of GetCmmBackupInfo. SetCmmBackupInfo and
        ' DeleteCmmBackupInfo read Tables(0) of such a DataSet, not a table by name.
        ds.Tables.Add("CmmBackupInfo")
        Return ds
    End Function


    ''' <summary>
    ''' Replaces stored rows with the rows of BackupInfoData. It builds one INSERT from the first
    ''' table's column list, deletes the existing rows, inserts each data row, and commits. It uses
    ''' its own Pap05DB connection, so nothing is written unless every step succeeds. The result is
    ''' the sum of the ExecInsert results.
    ''' </summary>
    Public Function SetCmmBackupInfo(ByVal User As UserContextData, ByVal BackupInfoData As CmmBackupInfoData, Optional ByVal DataVersion As Integer = 0) As Integer
        Dim insertCnt As Integer = 0
        Dim strColumnName As String
        Dim dc As DataColumn
        Dim dr As DataRow
        Dim params As New DacBase.ParameterCollection
        Dim sql As String
        Dim con As SqlClient.SqlConnection = Nothing
        Dim trans As SqlClient.SqlTransaction = Nothing
        Dim stbColumns As New System.Text.StringBuilder
        Dim stbValues As New System.Text.StringBuilder

        Try
            'insert文を作成します
            '挿入値がNothingの場合、Insert対象外としています
            con = Connection.Create("Pap05DB")
            con.Open()
            ' The delete and all inserts share this transaction. A failure on any insert therefore
            ' also undoes the delete, and the office's earlier rows are kept.
            trans = con.BeginTransaction()
            ' RowVersion is left out of the INSERT. LastUpdateUserID always takes the caller's
            ' user ID rather than the row value, and LastUpdateTime takes the database server's
            ' getdate(). Every other column becomes a parameter.
            For Each dc In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Columns
                strColumnName = dc.ColumnName.Trim
                Select Case dc.ColumnName.Trim.ToUpper
                    Case "ROWVERSION"
                    Case "LASTUPDATEUSERID"
                        stbColumns.Append(" ,LastUpdateUserID")
                        stbValues.Append(" ,@LastUpdateUserID")
                        params.Add("@LastUpdateUserID")
                        params("@LastUpdateUserID").Value = User.User.UserID
                    Case "LASTUPDATETIME"
                        stbColumns.Append(" ,LastUpdateTime")
                        stbValues.Append(" ,getdate()")
                    Case Else
                        ' The first ordinary column opens both the column list and the VALUES
                        ' list; each later column adds a comma separator before its entry.
                        If stbColumns.Length <= 0 Then
                            stbColumns.Append("Insert into M_CmmBackupInfo (")
                            stbValues.Append(" VALUES(")
                        Else
                            stbColumns.Append(" ,")
                            stbValues.Append(" ,")
                        End If
                        stbColumns.Append(QuoteIdentifier(strColumnName))
                        ' Parameter names come from the column ordinal, not the column name. For
                        ' example, the column at ordinal 3 is bound as @p3, so column names with
                        ' spaces or symbols need no escaping in parameter names.
                        stbValues.Append("@p" & dc.Ordinal.ToString())
                        params.Add("@p" & dc.Ordinal.ToString())
                End Select
            Next
            ' Example: with columns JimushoID (0), BackupDrive (1) and LastUpdateTime (2), this
            ' gives "Insert into M_CmmBackupInfo ([JimushoID] ,[BackupDrive] ,LastUpdateTime)
            ' VALUES(@p0 ,@p1 ,getdate())".
            sql = stbColumns.ToString & ") " & stbValues.ToString & ")"

            ' The delete runs after the INSERT text is built but before any row is inserted. It is
            ' keyed on the JimushoID in each data row, not on the user's office, so the table must
            ' contain a JimushoID column.
            DeleteCmmBackupInfo(User, BackupInfoData, con, trans)

            'レコード行
            For Each dr In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows
                'パラメタ設定
                For Each dc In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Columns
                    ' The same three columns excluded when building the INSERT are skipped here,
                    ' because no @p parameter exists for them. Each remaining parameter is
                    ' overwritten with the current row's value before each insert.
                    strColumnName = dc.ColumnName.Trim
                    If strColumnName.ToUpper.Equals("ROWVERSION") = False AndAlso _
                       strColumnName.ToUpper.Equals("LASTUPDATEUSERID") = False AndAlso _
                       strColumnName.ToUpper.Equals("LASTUPDATETIME") = False Then
                        '   SQL文のパラメタ置換え情報作成
                        params("@p" & dc.Ordinal.ToString()).Value = dr(strColumnName)
                    End If
                Next

                '登録実行
                insertCnt += Me.ExecInsert(con, trans, sql, params, DataVersion)

            Next
            ' Commit happens only after every row has been inserted. An exception anywhere earlier
            ' leaves the transaction open for the rollback below.
            trans.Commit()

        Catch ex As Exception
            ' ロールバック
            If Not trans Is Nothing Then
                ' Undoes the delete and any inserts already made. The error is then written
                ' through CmmErrLogDac and rethrown, so the caller still sees the failure.
                trans.Rollback()
            End If
            Dim cel As New CmmErrLogDac
            cel.WriteErrLog(ex, "")
            cel = Nothing

            Throw ex
        Finally
            ' Runs on success and on failure, releasing the transaction and then the connection
            ' opened at the start.
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
            If Not con Is Nothing Then
                con.Dispose()
            End If
        End Try
        Return insertCnt

    End Function

    ''' <summary>
    ''' Wraps a column name in square brackets and doubles any closing bracket inside it. For
    ''' example, a]b becomes [a]]b], so the name cannot end the bracketed identifier early.
    ''' </summary>
    Private Shared Function QuoteIdentifier(ByVal name As String) As String
        Return "[" & name.Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Issues one DELETE per data row, each for that row's JimushoID. An empty table deletes
    ''' nothing and returns 0. Rows repeating the same JimushoID repeat the same delete, and those
    ''' delete counts are added to the total.
    ''' </summary>
    Public Function DeleteCmmBackupInfo(ByVal User As UserContextData, ByVal BackupInfoData As CmmBackupInfoData, Optional ByVal Connection As SqlClient.SqlConnection = Nothing, Optional ByVal Trans As SqlClient.SqlTransaction = Nothing, Optional ByVal DataVersion As Integer = 0) As Integer
        '検索パラメーター作成 
        Dim params As New DacBase.ParameterCollection
        '削除文
        Dim sql As String = SQL_DATELE_BACKUPINFO
        ' Created once and re-valued for each row, so one parameter collection serves every
        ' DELETE.
        params.Add("@JimushoID")

        Dim deleteCnt As Integer = 0

        Try

            For Each dr As DataRow In BackupInfoData.CmmBackupInfoDataDs.Tables(0).Rows
                params("@JimushoID").Value = dr("JimushoID")
                ' The caller's connection is used only when a transaction is also given. Otherwise
                ' ExecDelete runs in its own form, outside any caller transaction, as when this
                ' method is called directly.
                If Not Connection Is Nothing AndAlso Not Trans Is Nothing Then
                    deleteCnt += Me.ExecDelete(Connection, Trans, sql, params, DataVersion)
                Else

                    deleteCnt += Me.ExecDelete(sql, params, DataVersion)
                End If
            Next
            Return deleteCnt
        Catch ex As SqlClient.SqlException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' バックアップで書き込みを行うドライブ名を取得する
    ''' </summary>
    ''' <param name="User">ログインユーザコンテキスト</param>
    ''' <param name="DataVersion">バージョン</param>
    ''' <returns>バックアップドライブを格納したデータ</returns>
    ''' <remarks></remarks>
    Public Function GetCmmBackupInfoBackupDrive(ByVal User As UserContextData, Optional ByVal DataVersion As Integer = 0) As CmmBackupInfoData
        Dim backupDrive As String '取得したバックアップドライブ名
        Dim results As New CmmBackupInfoData
        Dim params As New DacBase.ParameterCollection

        ' Fetches only the backupDrive column for the user's office. The result therefore does not
        ' have the full column set that SetCmmBackupInfo expects.
        Dim sql As String = _
          "select backupDrive" & _
        " from M_CmmBackupInfo" & _
        " where JimushoID = @jimushoid"

        params.Add("@jimushoid", User.JimushoID)

        ' There is no error handling here, so database exceptions from ExecSelect reach the caller
        ' unchanged.
        results.CmmBackupInfoDataDs = ExecSelect(sql, params, AddressOf CmmBackupInfoBackupDriveRowConverter, DataVersion)
        Return results

    End Function
    ''' <summary>
    ''' データセットを作成する
    ''' </summary>
    ''' <returns>データセット</returns>
    ''' <remarks></remarks>
    Private Function CmmBackupInfoBackupDriveRowConverter() As DataSet
        Dim ds As New DataSet
        ' Table name used for the drive-only result returned by GetCmmBackupInfoBackupDrive.
        ds.Tables.Add("CmmBackupInfoDs")

        Return ds

    End Function

    ''' <summary>
    ''' バックアップ情報を更新します
    ''' </summary>
    ''' <param name="UserContext">ログインユーザコンテキスト</param>
    ''' <param name="CmmBackupInfoData">CmmBackupInfo</param>
    ''' <returns>更新結果</returns>
    ''' <remarks></remarks>
    Public Function UpCmmBackupInfoIDPassword(ByVal UserContext As UserContextData, ByVal CmmBackupInfoData As DataSet) As String()
        ' Sets IDPasswordKbn, FolderID and Password for the user's office from the first row of
        ' the given DataSet. It uses a command built directly on a new Pap05DB connection, run in
        ' a ReadCommitted transaction.
        Dim upCmdUpCmmBackupInfoIDPassword As SqlClient.SqlCommand = Nothing
        Dim UpCmmBackupInfoIDPasswordCon As SqlClient.SqlConnection = Nothing
        ' Taken once at the start, so LastUpdateTime records the application server's clock when
        ' the call began, not the database clock.
        Dim nowDateTime As DateTime = Now
        Try

            UpCmmBackupInfoIDPasswordCon = Connection.Create("Pap05DB")
            upCmdUpCmmBackupInfoIDPassword = UpCmmBackupInfoIDPasswordCon.CreateCommand()
            upCmdUpCmmBackupInfoIDPassword.CommandType = CommandType.Text
            ' The timeout comes from the server configuration for Pap05DB, the same database name
            ' the connection was created with.
            upCmdUpCmmBackupInfoIDPassword.CommandTimeout = ServerConfiguration.Instance.CommandTimeout("Pap05DB")

            upCmdUpCmmBackupInfoIDPassword.CommandText = "UPDATE M_CmmBackupInfo SET "
            With upCmdUpCmmBackupInfoIDPassword
                .CommandText &= " IDPasswordKbn = @IDPasswordKbn "
                .CommandText &= ",FolderID = @FolderID "
                .CommandText &= ",Password = @Password "
                .CommandText &= ",LastUpdateUserID = @LastUpdateUserID "
                .CommandText &= ",LastUpdateTime = @LastUpdateTime "
                .CommandText &= "WHERE "
                .CommandText &= "(JimushoID = @JimushoID)"
            End With

            ' Only row 0 is used. An empty table raises an error here, before the connection is
            ' opened, and the Finally block still disposes the command and connection.
            Dim rowCmmBackupInfo As DataRow = CmmBackupInfoData.Tables(0).Rows(0)
            Dim par As SqlClient.SqlParameter

            ' Parameters are typed explicitly: IDPasswordKbn as NChar, the text fields as
            ' NVarChar, and the timestamp as DateTime.
            par = upCmdUpCmmBackupInfoIDPassword.Parameters.Add("@IDPasswordKbn", SqlDbType.NChar)
            par.Value = rowCmmBackupInfo("IDPasswordKbn")

            par = upCmdUpCmmBackupInfoIDPassword.Parameters.Add("@FolderID", SqlDbType.NVarChar)
            par.Value = rowCmmBackupInfo("FolderID")

            par = upCmdUpCmmBackupInfoIDPassword.Parameters.Add("@Password", SqlDbType.NVarChar)
            par.Value = rowCmmBackupInfo("Password")

            par = upCmdUpCmmBackupInfoIDPassword.Parameters.Add("@LastUpdateUserID", SqlDbType.NVarChar)
            par.Value = UserContext.User.UserID

            par = upCmdUpCmmBackupInfoIDPassword.Parameters.Add("@LastUpdateTime", SqlDbType.DateTime)
            par.Value = nowDateTime

            par = upCmdUpCmmBackupInfoIDPassword.Parameters.Add("@JimushoID", SqlDbType.NVarChar)
            ' The WHERE clause uses the logged-in user's JimushoID, so any JimushoID value in the
            ' supplied row is ignored.
            par.Value = UserContext.JimushoID

            '----------
            'Tran開始
            '----------
            UpCmmBackupInfoIDPasswordCon.Open()

            'トランザクション開始
            Dim UpCmmBackupInfoIDPasswordTrans As SqlClient.SqlTransaction = _
                    UpCmmBackupInfoIDPasswordCon.BeginTransaction(IsolationLevel.ReadCommitted)

            ' A SqlException from the update rolls back the transaction and is rethrown to the
            ' caller. Disposal is left to the outer Finally block.
            Try

                'コマンドにトランザクションを関連付け 
                upCmdUpCmmBackupInfoIDPassword.Transaction = UpCmmBackupInfoIDPasswordTrans

                '更新実行 
                upCmdUpCmmBackupInfoIDPassword.ExecuteNonQuery()

                'コミット 
                UpCmmBackupInfoIDPasswordTrans.Commit()

            Catch exUpdate_UpCmmBackupInfoIDPassword As SqlClient.SqlException
                'DBエラーもろもろはWEBサービス側へ返す 
                UpCmmBackupInfoIDPasswordTrans.Rollback()
                Throw exUpdate_UpCmmBackupInfoIDPassword
            Finally
                'ここでは後始末しない(後続処理があるので)
            End Try

        Catch exAll_UpCmmBackupInfoIDPassword As SqlClient.SqlException
            Throw exAll_UpCmmBackupInfoIDPassword
        Finally
            If Not upCmdUpCmmBackupInfoIDPassword Is Nothing Then upCmdUpCmmBackupInfoIDPassword.Dispose()
            If Not upCmdUpCmmBackupInfoIDPassword Is Nothing Then upCmdUpCmmBackupInfoIDPassword.Dispose()
            ' Disposing the connection last releases it after the command, whether the update
            ' committed or failed.
            If Not UpCmmBackupInfoIDPasswordCon Is Nothing Then UpCmmBackupInfoIDPasswordCon.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' バックアップ1回における移送用ファイルサイズの総合計を更新する
    ''' </summary>
    ''' <param name="user">ログインユーザコンテキスト</param>
    ''' <param name="capacity">バックアップ1回における移送用ファイルサイズの総合計</param>
    ''' <returns>DBに対する操作件数
    ''' </returns>
    ''' <remarks></remarks>
    Public Function UpBackupInfoYuriCapacity(ByVal user As Framework.Data.UserContextData, ByVal capacity As Long) As Integer
        ' Writes the total transfer-file size of one backup run into YurBackupCapacity for the
        ' user's office. It returns the count from ExecUpdate, which is 0 when the office has no
        ' row.
        Dim paramsCapacity As New DacBase.ParameterCollection
        Try
            Dim sql As String = ""
            sql &= "UPDATE M_CmmBackupInfo SET "
            sql &= "     YurBackupCapacity = @YurBackupCapacity "
            sql &= "    ,LastUpdateUserID = @LastUpdateUserID "
            sql &= "    ,LastUpdateTime = @LastUpdateTime "
            sql &= "WHERE"
            sql &= "    JimushoID = @JimushoID"

            paramsCapacity.Add("@JimushoID")
            paramsCapacity.Add("@YurBackupCapacity")
            paramsCapacity.Add("@LastUpdateUserID")
            paramsCapacity.Add("@LastUpdateTime")

            Try
                paramsCapacity("@JimushoID").Value = user.JimushoID
                paramsCapacity("@YurBackupCapacity").Value = capacity
                paramsCapacity("@LastUpdateUserID").Value = user.User.UserID
                ' DateTime.Now reads the application server's clock. In contrast,
                ' UpBackupInfoBackupsakiKbn and SetCmmBackupInfo stamp LastUpdateTime with the
                ' database server's getdate().
                paramsCapacity("@LastUpdateTime").Value = DateTime.Now
                Return ExecUpdate(sql, paramsCapacity)
            Catch ex As SqlClient.SqlException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' バックアップ先区分情報を更新する
    ''' </summary>
    ''' <param name="user">ログインユーザコンテキスト</param>
    ''' <param name="backupsakikbn">パス区分</param>
    ''' <returns>True:更新成功　False:更新失敗</returns>
    ''' <remarks></remarks>
    Public Function UpBackupInfoBackupsakiKbn(ByVal user As Framework.Data.UserContextData, ByVal backupsakikbn As Integer) As Boolean
        ' Sets BackupSakiKbn for the user's office and reports whether any row changed. Database
        ' errors are rethrown rather than turned into False.
        Dim paramsBackupKbn As New DacBase.ParameterCollection
        Dim sqlupdate As String
        Dim updateCount As Integer
        Try
            sqlupdate = ""
            sqlupdate &= "UPDATE M_CmmBackupInfo SET "
            sqlupdate &= "     BackupSakiKbn = @BackupSakiKbn "
            sqlupdate &= "    ,LastUpdateUserID = @LastUpdateUserID "
            ' The timestamp comes from the database server, so no @LastUpdateTime parameter is
            ' added below.
            sqlupdate &= "    ,LastUpdateTime = getdate() "
            sqlupdate &= "WHERE"
            sqlupdate &= "    JimushoID = @JimushoID"

            paramsBackupKbn.Add("@JimushoID")
            paramsBackupKbn.Add("@BackupSakiKbn")
            paramsBackupKbn.Add("@LastUpdateUserID")

            Try
                paramsBackupKbn("@JimushoID").Value = user.JimushoID
                paramsBackupKbn("@BackupSakiKbn").Value = backupsakikbn
                paramsBackupKbn("@LastUpdateUserID").Value = user.User.UserID
                updateCount = Me.ExecUpdate(sqlupdate, paramsBackupKbn)

            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try

        ' Any positive count is success, for example 1 for the office's single row. A count of 0
        ' means no row exists for the office and gives False.
        If updateCount > 0 Then
            Return True
        End If
        Return False
    End Function

End Class
